' Shows a Windows Forms report of non-cancelled receipts in a date range, which can be narrowed by
' MR number, consultant text and staff shift, with one amount column for each active service. Show
' builds a SQL union with one branch for the receipt-master amounts and one branch for each
' service's TESTS transactions. An outer query groups by receipt and sums, so each receipt ends up
' as one grid row. The filter values are copied into form fields at Show time, and the HTML
' preview reuses them for its grand-total row, so the preview follows the last Show rather than
' any later edits to the boxes. The date range is written to two text files under parameters on
' Show and read back on load.
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Public Class HMViewRecD
    ''' <summary>
    ''' Load guard: zero until the first Load runs, then 1, so the initialization in the Load
    ''' handler happens once.
    ''' </summary>
    Dim ActiInit As Integer = 0
    Private misErrors As VariantType

    ''' <summary>
    ''' Holds the inner union query; cmdShowReport_Click and ConvertToHtml each rebuild it from
    ''' scratch before use.
    ''' </summary>
    Dim mQuery As String
    Dim sErrMessage As String
    Dim AlowAdd As Boolean
    Dim AlowEdt As Boolean
    Dim AlowDel As Boolean
    Dim AlowPrnt As Boolean
    ''' <summary>
    ''' Grouped per-receipt result, bound to the grid and used for the three footer totals.
    ''' </summary>
    Dim dtTable As DataTable
    ''' <summary>
    ''' Filter text captured when Show is clicked; ConvertToHtml builds its totals from these rather
    ''' than the live boxes, so the total row matches the rows shown in the grid.
    ''' </summary>
    Dim mmrno, mdrname, mstaffshift As String

    ''' <summary>
    ''' Turns Enter into Tab when a TextBox, ComboBox or DateTimePicker has focus, so Enter moves to
    ''' the next field; other controls and keys get default handling.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' The key comes from the message's WParam, which is the bare key code without modifiers,
        ' so Shift+Enter or Ctrl+Enter also match Keys.Enter here.
        Dim keyPressed As Keys = CType(msg.WParam.ToInt32(), Keys)
        Select Case keyPressed
            Case Keys.Enter
                ' Matching is by exact upper-cased type name, so a control whose type is derived
                ' from one of these with a different name falls through to default handling.
                Dim ControlName As String = Me.ActiveControl.GetType().Name.Trim().ToUpper()
                If ControlName = "TextBox".ToUpper() Then
                    SendKeys.Send("{tab}") : Return True
                ElseIf ControlName = "ComboBox".ToUpper Then
                    SendKeys.Send("{tab}") : Return True
                ElseIf ControlName = "DateTimePicker".ToUpper Then
                    SendKeys.Send("{tab}") : Return True
                Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
                End If
            Case Else
                Return MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function

    Private Sub HMViewRecD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ActiInit > 0 Then Exit Sub
        ActiInit = 1

        Dim sVersion As String = ""
        Dim fieVersionInfo As Object
        Dim FileN As String
        ' Version text is read from a file named after this assembly plus ".dll" in
        ' sComponentPath; if that file is absent, sVersion stays empty and the title ends with
        ' "Ver. ".
        FileN = Me.GetType.Assembly.GetName.Name
        FileN += ".dll"
        If IO.File.Exists(sComponentPath & "\" & FileN) Then
            fieVersionInfo = FileVersionInfo.GetVersionInfo(sComponentPath & "\" & FileN)
            sVersion = fieVersionInfo.FileVersion.ToString
        End If

        Me.Text = sMenudesc & " @ " & sCompName & " (" & sUserId & ") Ver. " & sVersion

        ' Characters 1 to 4 of sAccess grant add, edit, delete and print when they are "1"; for
        ' example "1101" grants all but delete. Mid returns an empty string past the end, so a
        ' shorter string denies the missing positions.
        AlowAdd = IIf(Mid(sAccess, 1, 1) = "1", True, False)
        AlowEdt = IIf(Mid(sAccess, 2, 1) = "1", True, False)
        AlowDel = IIf(Mid(sAccess, 3, 1) = "1", True, False)
        AlowPrnt = IIf(Mid(sAccess, 4, 1) = "1", True, False)
        Me.Tag = sFormpara

        BindConsultants()

        ' Errors reading either saved date file are ignored, and the pickers then get whatever
        ' mdatefm and mdateto already hold.
        On Error Resume Next
        If IO.File.Exists(sStartupPath + "\parameters\datefm.txt") Then
            mdatefm = IO.File.ReadAllText(sStartupPath + "\parameters\datefm.txt")
        End If
        If IO.File.Exists(sStartupPath + "\parameters\dateto.txt") Then
            mdateto = IO.File.ReadAllText(sStartupPath + "\parameters\dateto.txt")
        End If
        On Error GoTo 0
        datefm.Value = mdatefm
        dateto.Value = mdateto
    End Sub

    ''' <summary>
    ''' Fills the consultant combo from hmconsultants sorted by name, showing consname and keeping
    ''' consid as the value.
    ''' </summary>
    Private Sub BindConsultants()
        Dim dTable As DataTable
        dTable = getdataseq(dsnCompType, dsnCompStr, "select * from hmconsultants order by consname")
        drname.DisplayMember = "consname"
        drname.ValueMember = "consid"
        drname.DataSource = dTable.DefaultView
        ' Selecting the first row and then clearing Text leaves the list filled but the box blank,
        ' so by default no consultant filter is applied.
        If dTable.Rows.Count >= 1 Then
            drname.SelectedIndex = 0
        End If
        drname.Text = ""
    End Sub

    Private Sub cmdShowReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowReport.Click
        ' Snapshot of the dates and filters that ConvertToHtml reads later.
        mdatefm = datefm.Value
        mdateto = dateto.Value
        mmrno = mrno.Text
        mdrname = drname.Text
        mstaffshift = staffshift.Text

        On Error Resume Next
        ' Dates are saved in the same sDtQuery format the query uses; write failures are ignored
        ' so the report still runs.
        IO.File.WriteAllText(sStartupPath + "\parameters\datefm.txt", Format(mdatefm, sDtQuery))
        IO.File.WriteAllText(sStartupPath + "\parameters\dateto.txt", Format(mdateto, sDtQuery))
        On Error GoTo 0

        misErrors = VariantType.Empty
        If misErrors > 0 Then Exit Sub

        Dim dTable As DataTable
        ' Active services ordered by servcode; each one adds a column named by its trimmed
        ' servbrief, so these values must be distinct and usable as SQL column aliases.
        dTable = getdata(dsnCompType, dsnCompStr, "select * from hmservices where " & _
                         "(iscancel is null or iscancel<=0) order by servcode")
        mQuery = ""
        ' First branch: one row per receipt with the master amounts, and a two-decimal zero
        ' placeholder in every service column so its shape matches the per-service branches.
        mQuery += "select a.EntryDate as VisitDate,"
        mQuery += "a.ReceiptNo,a.MRNo,a.PatientName,a.DrName as Consultant,"
        mQuery += "(isnull(a.consultation,0)) as Consultation,"
        For i As Integer = 0 To dTable.Rows.Count - 1
            mQuery += "0000000000.00 as " & Trim(dTable.Rows(i).Item("servbrief")) & ", "
        Next
        mQuery += "(isnull(a.testcharges,0)) as Test_Charges,"
        mQuery += "(isnull(a.daycare,0)) as Surgery_Charges,"
        mQuery += "(isnull(a.Total,0)) as DueAmount, "
        mQuery += "(isnull(a.Discount,0)) as Discount, "
        ' Net due is total minus discount; for example 1500 with 200 discount gives 1300.
        mQuery += "(isnull(a.total,0)-isnull(a.Discount,0)) as DueAfterDiscount,"
        mQuery += "(isnull(a.InsAmount,0)) as Insurance, "
        mQuery += "(isnull(a.collcash,0)) as CashAmount,"
        mQuery += "(isnull(a.collcheq,0)) as ChequeAmount,"
        mQuery += "(isnull(a.collcard,0)) as CreditCard,"
        mQuery += "(isnull(a.PaidAmount,0)) as TotalCollection,"
        mQuery += "(isnull(a.Remainingamount,0)) as Balance  "
        mQuery += "from HMRecMast a "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and "
        ' BETWEEN includes both end dates.
        mQuery += "a.entrydate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        ' Len used as a condition is True for any nonzero length, so a blank box adds no filter.
        ' Val keeps the leading number, so "00123abc" filters on 123.
        If Len(Trim(mrno.Text)) Then
            mQuery += "and a.mrno=" & Val(mrno.Text) & " "
        End If
        If Len(Trim(drname.Text)) Then
            ' Substring match: "Ali" matches any consultant name that contains it. Apostrophes are
            ' doubled so the quoted literal stays intact.
            mQuery += "and a.drname like '%" & Replace(Trim(drname.Text), "'", "''") & "%' "
        End If
        ' The empty Then branch means only a non-blank shift adds a condition.
        If Len(Trim(staffshift.Text)) <= 0 Then
        Else
            mQuery += "and a.staffshift like '%" & Replace(Trim(staffshift.Text), "'", "''") & "%' "
        End If
        ' One extra branch per service i. Its amount goes only in column i, and every master
        ' amount is zero, so the outer SUM adds service amounts without counting the receipt
        ' totals again. For example, with three services, the branch for i = 1 yields 0, tranamnt,
        ' 0.
        For i As Integer = 0 To dTable.Rows.Count - 1
            mQuery += "union all "
            mQuery += "select a.EntryDate as VisitDate,"
            mQuery += "a.ReceiptNo,a.MRNo,a.PatientName,a.DrName as Consultant,"
            mQuery += "0 as Consultation,"
            For j As Integer = 0 To dTable.Rows.Count - 1
                If j = i Then
                    mQuery += "isnull(b.tranamnt,0) as " & Trim(dTable.Rows(j).Item("servbrief")) & ", "
                Else
                    mQuery += "0000000000.00 as " & Trim(dTable.Rows(j).Item("servbrief")) & ", "
                End If
            Next
            mQuery += "0 as Test_Charges,"
            mQuery += "0 as Surgery_Charges,"
            mQuery += "0 as DueAmount, "
            mQuery += "0 as Discount, "
            mQuery += "0 as DueAfterDiscount,"
            mQuery += "0 as Insurance, "
            mQuery += "0 as CashAmount,"
            mQuery += "0 as ChequeAmount,"
            mQuery += "0 as CreditCard,"
            mQuery += "0 as TotalCollection,"
            mQuery += "0 as Balance  "
            ' The later conditions on b make this left join behave as an inner join, so a receipt
            ' appears in this branch only when it has a matching TESTS line.
            mQuery += "from HMRecMast a left join hmrectran b on b.receiptno=a.receiptno "
            mQuery += "where (a.iscancel is null or a.iscancel<=0) and "
            mQuery += "a.entrydate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
            If Len(Trim(mrno.Text)) Then
                mQuery += "and a.mrno=" & Val(mrno.Text) & " "
            End If
            If Len(Trim(drname.Text)) Then
                mQuery += "and a.drname like '%" & Replace(Trim(drname.Text), "'", "''") & "%' "
            End If
            If Len(Trim(staffshift.Text)) <= 0 Then
            Else
                mQuery += "and a.staffshift like '%" & Replace(Trim(staffshift.Text), "'", "''") & "%' "
            End If
            ' trancode is compared with the numeric value of servcode.
            mQuery += "and b.trantype='TESTS' and b.trancode=" & Val(dTable.Rows(i).Item("servcode")) & " "
        Next
        ' The outer query collapses the branches to one row per receipt by summing every amount;
        ' two lines for the same service on one receipt are added together. ORDER BY 1,2 sorts by
        ' visit date and then receipt number.
        Dim mQuery2 As String = ""
        mQuery2 += "select dt.VisitDate,dt.ReceiptNo,dt.MRNo,dt.PatientName,dt.Consultant,"
        mQuery2 += "sum(isnull(dt.consultation,0)) as Consultation,"
        For i As Integer = 0 To dTable.Rows.Count - 1
            mQuery2 += "sum(isnull(dt." & Trim(dTable.Rows(i).Item("servbrief")) & ",0)) as " & Trim(dTable.Rows(i).Item("servbrief")) & ", "
        Next
        mQuery2 += "sum(isnull(dt.Test_Charges,0)) as Test_Charges,"
        mQuery2 += "sum(isnull(dt.Surgery_Charges,0)) as Surgery_Charges,"
        mQuery2 += "sum(isnull(dt.DueAmount,0)) as DueAmount, "
        mQuery2 += "sum(isnull(dt.Discount,0)) as Discount, "
        ' Recomputed from the summed columns; because the service branches contribute zero to
        ' both, it equals the master row's value.
        mQuery2 += "sum(isnull(dt.DueAmount,0)-isnull(dt.Discount,0)) as DueAfterDiscount,"
        mQuery2 += "sum(isnull(dt.Insurance,0)) as Insurance, "
        mQuery2 += "sum(isnull(dt.CashAmount,0)) as CashAmount,"
        mQuery2 += "sum(isnull(dt.ChequeAmount,0)) as ChequeAmount,"
        mQuery2 += "sum(isnull(dt.CreditCard,0)) as CreditCard,"
        mQuery2 += "sum(isnull(dt.TotalCollection,0)) as TotalCollection,"
        mQuery2 += "sum(isnull(dt.Balance,0)) as Balance  "
        mQuery2 += "from (" & mQuery & ") dt "
        mQuery2 += "group by dt.VisitDate,dt.ReceiptNo,dt.MRNo,dt.PatientName,dt.Consultant order by 1,2 "
        dtTable = getdataseq(dsnCompType, dsnCompStr, mQuery2)

        DataGridView1.DataSource = dtTable.DefaultView
        DataGridView1.ReadOnly = True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.CellSelect

        On Error Resume Next
        ' Totals come from the grouped rows. On an empty result the sum is DBNull, the error is
        ' skipped, and the box is left empty.
        tdues.Text = "" : tcoll.Text = "" : tbalance.Text = ""
        tdues.Text = dtTable.Compute("sum(DueAfterDiscount)", "")
        tcoll.Text = dtTable.Compute("sum(TotalCollection)", "")
        tbalance.Text = dtTable.Compute("sum(balance)", "")
        On Error GoTo 0

        ' The first six columns are sized by name. Columns from index 6 on are treated as amounts:
        ' right-aligned, 70 wide and shown as whole numbers, so 1234.4 displays as 1,234.
        With DataGridView1
            .ReadOnly = True
            .Columns("rowid").Width = 40
            .Columns("visitdate").Width = 80
            .Columns("receiptno").Width = 100
            .Columns("mrno").Width = 100
            .Columns("patientname").Width = 100
            .Columns("consultant").Width = 100
            For i As Integer = 6 To DataGridView1.Columns.Count - 1
                .Columns(i).Width = 70
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(i).DefaultCellStyle.Format = "#,##0"
            Next
            .SelectionMode = DataGridViewSelectionMode.CellSelect
        End With

        ' Preview is allowed only when the grid has rows.
        If DataGridView1.RowCount > 0 Then
            cmdPrvw.Enabled = True
        Else
            cmdPrvw.Enabled = False
        End If
    End Sub

    Private Sub cmdPrvw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrvw.Click
        RefrPrnt(1)
    End Sub

    Private Sub cmdPrnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RefrPrnt(2)
    End Sub

    ''' <summary>
    ''' Warns when the grid is empty; otherwise renders the grid to HTML and shows it in a modal
    ''' ShowHTMLRpt browser.
    ''' </summary>
    Private Sub RefrPrnt(ByVal destout As Integer)
        misErrors = VariantType.Empty
        If misErrors > 0 Then
        Else

            If DataGridView1.Rows.Count <= 0 Then
                Me.Cursor = Cursors.Default
                MsgBox("Data not exist for selected criteria", MsgBoxStyle.OkOnly)
            Else
                Me.Cursor = Cursors.Default
                Dim strHtml As String = ""
                strHtml = ConvertToHtml()
                'Show the HTML report
                Me.Cursor = Cursors.Default
                Dim newFrmIE As New ShowHTMLRpt
                With newFrmIE
                    .WebBrowser1.DocumentText = strHtml
                    .ShowDialog()
                End With
            End If
        End If

    End Sub

    Private Sub HMViewRecD_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub DataGridView1_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DrNameClr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrNameClr.Click
        drname.Text = ""
    End Sub


    Private Sub staffshiftclr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles staffshiftclr.Click
        staffshift.Text = ""
    End Sub

    ''' <summary>
    ''' The lookup result replaces the MR number text, and focus returns to the box.
    ''' </summary>
    Private Sub h_mrno_Click(ByVal sender As Object, ByVal e As EventArgs) Handles h_mrno.Click
        mrno.Text = HelpShow("mrno", Me.Name, mrno.Text, "mrno", "")
        mrno.Focus()
    End Sub

    ''' <summary>
    ''' F2 in the MR number box opens the same lookup as the help button; every other key is ignored
    ''' here.
    ''' </summary>
    Private Sub mrno_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mrno.KeyDown
        If e.KeyCode <> Keys.F2 Then Exit Sub
        mrno.Text = HelpShow("mrno", Me.Name, mrno.Text, "mrno", "")
        mrno.Focus()
    End Sub

    ''' <summary>
    ''' Builds the preview page from the grid's current headers and cells, then appends a
    ''' grand-total row from a fresh database query.
    ''' </summary>
    Private Function ConvertToHtml() As String
        Dim dTable As DataTable
        Dim dtTran As DataTable

        Dim html As New System.Text.StringBuilder()
        'HTML Header
        html.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        html.Append("<head>")
        html.Append("<title>")
        html.Append("</title>")
        html.Append("<style>")
        html.Append("p.ex1 {")
        html.Append("padding-bottom: 25px;")
        html.Append("}")
        html.Append("</style>")
        html.Append("</head>")

        html.Append("<body>")
        html.Append("<br />")
        'heading
        html.Append("<center><h1>" & sCompName & "</center></h1>")
        html.Append("<center><h3>" & Me.Text & "</center></h3>")
        html.Append("<center><h3>" & "For the period : " & Format(mdatefm, sDtFormatMMM) & " - " & Format(mdateto, sDtFormatMMM) & "</center></h3>")
        html.Append("<br />")
        html.Append("<p class='ex1'>")
        html.Append("<table width='100%' align='center' border='1px' cellpadding='5' cellspacing='0' ")
        html.Append("style='border: solid 1px blue; font-size: x-small;'>")
        html.Append("<tr align='center' valign='top'>")

        ' Header cells use each grid column's HeaderText in grid order.
        For j As Integer = 0 To DataGridView1.Columns.Count - 1
            html.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
            html.Append(DataGridView1.Columns(j).HeaderText)
            html.Append("</td>")
        Next
        html.Append("</tr>")

        ' Each grid row becomes a table row: the six leading cells are read by column name, and
        ' the remaining cells by index.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            html.Append("<tr align='left' valign='top'>")
            html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            html.Append(DataGridView1.Rows(i).Cells("rowid").Value)
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            ' Only the first 10 characters of the visit date's text form are kept, which drops any
            ' time part after them.
            html.Append(Mid(DataGridView1.Rows(i).Cells("visitdate").Value, 1, 10))
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            html.Append(DataGridView1.Rows(i).Cells("receiptno").Value)
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            html.Append(DataGridView1.Rows(i).Cells("mrno").Value)
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            html.Append(DataGridView1.Rows(i).Cells("patientname").Value)
            html.Append("</td>")
            html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            html.Append(DataGridView1.Rows(i).Cells("consultant").Value)
            html.Append("</td>")
            For j As Integer = 6 To DataGridView1.Columns.Count - 1
                html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                ' Null or blank amounts become a non-breaking space so the cell borders still
                ' draw.
                If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Then
                    html.Append("&nbsp")
                ElseIf Len(Trim(DataGridView1.Rows(i).Cells(j).Value)) <= 0 Then
                    html.Append("&nbsp")
                ElseIf DataGridView1.Columns(j).Name.ToUpper = "ROWID" Then
                    html.Append(Format(Val(DataGridView1.Rows(i).Cells(j).Value), ""))
                Else
                    ' "#,#00.00" always shows at least two integer digits, so 5 becomes 05.00, 0
                    ' becomes 00.00 and 1234.5 becomes 1,234.50.
                    html.Append(Format(Val(DataGridView1.Rows(i).Cells(j).Value), "#,#00.00"))
                End If
                html.Append("</td>")
            Next
            html.Append("</tr>")
        Next

        ' Rebuilds the same union as Show, but takes its filters from the snapshot fields.
        dTable = getdata(dsnCompType, dsnCompStr, "select * from hmservices where " & _
                         "(iscancel is null or iscancel<=0) order by servcode")
        mQuery = ""
        mQuery += "select a.EntryDate as VisitDate,"
        mQuery += "a.ReceiptNo,a.MRNo,a.PatientName,a.DrName as Consultant,"
        mQuery += "(isnull(a.consultation,0)) as Consultation,"
        For i As Integer = 0 To dTable.Rows.Count - 1
            mQuery += "0000000000.00 as " & Trim(dTable.Rows(i).Item("servbrief")) & ", "
        Next
        mQuery += "(isnull(a.testcharges,0)) as Test_Charges,"
        mQuery += "(isnull(a.daycare,0)) as Surgery_Charges,"
        mQuery += "(isnull(a.Total,0)) as DueAmount, "
        mQuery += "(isnull(a.Discount,0)) as Discount, "
        mQuery += "(isnull(a.total,0)-isnull(a.Discount,0)) as DueAfterDiscount,"
        mQuery += "(isnull(a.InsAmount,0)) as Insurance, "
        mQuery += "(isnull(a.collcash,0)) as CashAmount,"
        mQuery += "(isnull(a.collcheq,0)) as ChequeAmount,"
        mQuery += "(isnull(a.collcard,0)) as CreditCard,"
        mQuery += "(isnull(a.PaidAmount,0)) as TotalCollection,"
        mQuery += "(isnull(a.Remainingamount,0)) as Balance  "
        mQuery += "from HMRecMast a "
        mQuery += "where (a.iscancel is null or a.iscancel<=0) and "
        ' The totals filter on the dates and filter boxes as they stood at the last Show.
        mQuery += "a.entrydate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
        If Len(Trim(mmrno)) Then
            mQuery += "and a.mrno=" & Val(mmrno) & " "
        End If
        If Len(Trim(mdrname)) Then
            mQuery += "and a.drname like '%" & Replace(Trim(mdrname), "'", "''") & "%' "

        End If
        If Len(Trim(mstaffshift)) <= 0 Then
        Else
            mQuery += "and a.staffshift like '%" & Replace(Trim(mstaffshift), "'", "''") & "%' "
        End If
        For i As Integer = 0 To dTable.Rows.Count - 1
            mQuery += "union all "
            mQuery += "select a.EntryDate as VisitDate,"
            mQuery += "a.ReceiptNo,a.MRNo,a.PatientName,a.DrName as Consultant,"
            mQuery += "0 as Consultation,"
            For j As Integer = 0 To dTable.Rows.Count - 1
                If j = i Then
                    mQuery += "isnull(b.tranamnt,0) as " & Trim(dTable.Rows(j).Item("servbrief")) & ", "
                Else
                    mQuery += "0000000000.00 as " & Trim(dTable.Rows(j).Item("servbrief")) & ", "
                End If
            Next
            mQuery += "0 as Test_Charges,"
            mQuery += "0 as Surgery_Charges,"
            mQuery += "0 as DueAmount, "
            mQuery += "0 as Discount, "
            mQuery += "0 as DueAfterDiscount,"
            mQuery += "0 as Insurance, "
            mQuery += "0 as CashAmount,"
            mQuery += "0 as ChequeAmount,"
            mQuery += "0 as CreditCard,"
            mQuery += "0 as TotalCollection,"
            mQuery += "0 as Balance  "
            mQuery += "from HMRecMast a left join hmrectran b on b.receiptno=a.receiptno "
            mQuery += "where (a.iscancel is null or a.iscancel<=0) and "
            mQuery += "a.entrydate between '" & Format(mdatefm, sDtQuery) & "' and '" & Format(mdateto, sDtQuery) & "' "
            If Len(Trim(mmrno)) Then
                mQuery += "and a.mrno=" & Val(mmrno) & " "
            End If
            If Len(Trim(mdrname)) Then
                mQuery += "and a.drname like '%" & Replace(Trim(mdrname), "'", "''") & "%' "
            End If
            If Len(Trim(mstaffshift)) <= 0 Then
            Else
                mQuery += "and a.staffshift like '%" & Replace(Trim(mstaffshift), "'", "''") & "%' "
            End If

            mQuery += "and b.trantype='TESTS' and b.trancode=" & Val(dTable.Rows(i).Item("servcode")) & " "

        Next

        ' No GROUP BY, so this aggregate returns exactly one row of grand totals over every
        ' matching receipt.
        Dim mQuery2 As String = ""
        mQuery2 += "select "
        mQuery2 += "sum(isnull(dt.consultation,0)) as Consultation,"
        For i As Integer = 0 To dTable.Rows.Count - 1
            mQuery2 += "sum(isnull(dt." & Trim(dTable.Rows(i).Item("servbrief")) & ",0)) as " & Trim(dTable.Rows(i).Item("servbrief")) & ", "
        Next
        mQuery2 += "sum(isnull(dt.Test_Charges,0)) as Test_Charges,"
        mQuery2 += "sum(isnull(dt.Surgery_Charges,0)) as Surgery_Charges,"
        mQuery2 += "sum(isnull(dt.DueAmount,0)) as DueAmount, "
        mQuery2 += "sum(isnull(dt.Discount,0)) as Discount, "
        mQuery2 += "sum(isnull(dt.DueAmount,0)-isnull(dt.Discount,0)) as DueAfterDiscount,"
        mQuery2 += "sum(isnull(dt.Insurance,0)) as Insurance, "
        mQuery2 += "sum(isnull(dt.CashAmount,0)) as CashAmount,"
        mQuery2 += "sum(isnull(dt.ChequeAmount,0)) as ChequeAmount,"
        mQuery2 += "sum(isnull(dt.CreditCard,0)) as CreditCard,"
        mQuery2 += "sum(isnull(dt.TotalCollection,0)) as TotalCollection,"
        mQuery2 += "sum(isnull(dt.Balance,0)) as Balance  "
        mQuery2 += "from (" & mQuery & ") dt "

        ' Footer row: five empty cells and a "Grand Total : " label fill the grid's leading text
        ' columns before the totals.
        html.Append("<tr align='left' valign='top' style='background-color:lightgrey;' >")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("")
        html.Append("</td>")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("")
        html.Append("</td>")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("")
        html.Append("</td>")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("")
        html.Append("</td>")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("")
        html.Append("</td>")
        html.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        html.Append("Grand Total : ")
        html.Append("</td>")
        dtTran = getdataseq(dsnCompType, dsnCompStr, mQuery2)
        ' Total cells start at the second column of the total row, and each is formatted with the
        ' same "#,#00.00" pattern as the body rows.
        For i As Integer = 1 To dtTran.Columns.Count - 1
            html.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            html.Append(Format(Val(dtTran.Rows(0).Item(i)), "#,#00.00"))
            html.Append("</td>")
        Next
        html.Append("</tr>")

        html.Append("</table>")
        html.Append("</p>")
        html.Append("</body>")
        html.Append("</html>")
        ' The string goes straight into the browser control's DocumentText in RefrPrnt.
        Return html.ToString()
    End Function

    Private Sub datefm_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles datefm.ValueChanged

    End Sub

    Private Sub dateto_ValueChanged(sender As Object, e As EventArgs) Handles dateto.ValueChanged

    End Sub
End Class
