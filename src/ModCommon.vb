''' <summary>
''' The host program's common module: the globals it sets before it opens a form, data access on the
''' company database and the M/R No. lookup. The report window is ShowHTMLRpt.
''' </summary>
Public Module ModCommon
    Public sComponentPath As String = ""
    Public sStartupPath As String = ""
    Public sCompName As String = ""
    Public sMenudesc As String = ""
    Public sUserId As String = ""
    Public sAccess As String = ""
    Public sFormpara As String = ""
    Public dsnCompType As String = ""
    Public dsnCompStr As String = ""
    Public sDtQuery As String = "yyyy-MM-dd"
    Public sDtFormatMMM As String = "dd/MMM/yyyy"
    ' A date picker refuses Date's default 0001-01-01, so the period starts on today.
    Public mdatefm As Date = Today
    Public mdateto As Date = Today

    ''' <summary>
    ''' Runs a query on the company database and returns its rows. The one kind of company database
    ''' served here is PostgreSQL, so dsnType is not consulted.
    ''' </summary>
    Public Function getdata(ByVal dsnType As String, ByVal dsnStr As String, ByVal sQuery As String) As DataTable
        Dim dTable As New DataTable
        Using conn As New Npgsql.NpgsqlConnection(dsnStr)
            Dim adapter As New Npgsql.NpgsqlDataAdapter(sQuery, conn)
            adapter.Fill(dTable)
        End Using
        Return dTable
    End Function

    ''' <summary>
    ''' The same as getdata, with a leading integer column "rowid" numbering the rows 1, 2, 3...
    ''' </summary>
    Public Function getdataseq(ByVal dsnType As String, ByVal dsnStr As String, ByVal sQuery As String) As DataTable
        Dim dTable As DataTable = getdata(dsnType, dsnStr, sQuery)
        dTable.Columns.Add("rowid", GetType(Integer)).SetOrdinal(0)
        For i As Integer = 0 To dTable.Rows.Count - 1
            dTable.Rows(i).Item("rowid") = i + 1
        Next
        Return dTable
    End Function

    ''' <summary>
    ''' Opens the lookup for sHelpKey with the row of sCurrText selected. Enter or a double-click
    ''' returns the chosen row's sRetField value; Esc or closing returns sCurrText unchanged.
    ''' </summary>
    Public Function HelpShow(ByVal sHelpKey As String, ByVal sFormName As String, ByVal sCurrText As String, _
                             ByVal sRetField As String, ByVal sCondition As String) As String
        Dim sQuery As String = ""
        Select Case LCase(sHelpKey)
            Case "mrno"
                sQuery = "select distinct mrno, patientname from HMRecMast order by mrno"
        End Select
        If sQuery = "" Then Return sCurrText

        Dim frmHelp As New HMHelp
        frmHelp.DataGridView1.DataSource = getdata(dsnCompType, dsnCompStr, sQuery)
        For Each dRow As DataGridViewRow In frmHelp.DataGridView1.Rows
            If dRow.Cells(sRetField).Value.ToString() = Trim(sCurrText) Then
                frmHelp.DataGridView1.CurrentCell = dRow.Cells(0)
            End If
        Next
        If frmHelp.ShowDialog() = DialogResult.OK AndAlso frmHelp.DataGridView1.CurrentRow IsNot Nothing Then
            sCurrText = frmHelp.DataGridView1.CurrentRow.Cells(sRetField).Value.ToString()
        End If
        frmHelp.Dispose()
        Return sCurrText
    End Function
End Module
