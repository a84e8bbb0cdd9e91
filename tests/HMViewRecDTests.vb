''' <summary>
''' Drives HMViewRecD as the host program does: the globals set, the form run with Application.Run,
''' and a timer taking one step a tick (a step may open a modal window that the next step handles).
''' Each test puts its own rows into the throwaway database of stubs/.
''' </summary>
Public Class HMViewRecDTests
    ''' <summary>
    ''' Tests the receipt-details form by running it in a real message loop against the PostgreSQL
    ''' database named by HMDSN or the local default. Each test gets a fresh instance: the
    ''' constructor sets the globals the host would set, empties the four tables and builds the
    ''' form, and the test then inserts its rows with Exec. RunForm hands the test's steps to a
    ''' timer that posts them one at a time to the form's thread, so a step can open a modal window
    ''' (lookup, message box, report) and the next step can find it with OpenForm and answer it.
    ''' Ctl, Tool, ClickTool and SetPeriod reach controls by name, while ColumnNames and CellsOf
    ''' read the grid back as text.
    ''' </summary>
    Private ReadOnly frm As HMViewRecD

    Public Sub New()
        sCompName = "City Hospital"
        sUserId = "tester"
        sMenudesc = "Receipt Details"
        sAccess = "1111"
        ' The component path is the directory of the assembly that holds HMViewRecD.
        sComponentPath = IO.Path.GetDirectoryName(GetType(HMViewRecD).Assembly.Location)
        ' A random temporary folder gives each test its own parameters folder, so the datefm.txt
        ' and dateto.txt files one test writes never reach another.
        sStartupPath = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(IO.Path.Combine(sStartupPath, "parameters"))
        dsnCompType = "PostgreSQL"
        dsnCompStr = Environ("HMDSN")
        If dsnCompStr = "" Then dsnCompStr = "Host=127.0.0.1;Port=55432;Username=postgres;Database=postgres"
        ' The tables are emptied before the form is built, so a test starts with only the rows it
        ' inserts itself.
        Exec("truncate hmconsultants, hmservices, HMRecMast, hmrectran")
        frm = New HMViewRecD
    End Sub

    <Fact>
    Public Sub Open_SetsCaptionDoctorListAndSavedPeriod()
        Exec("insert into hmconsultants values (1, 'Dr. Anil Mehta'), (2, 'Dr. Sara Khan')")
        ' The saved period is written in the yyyy-MM-dd form of sDtQuery; the test expects the
        ' pickers to open on these dates rather than on today.
        IO.File.WriteAllText(IO.Path.Combine(sStartupPath, "parameters", "datefm.txt"), "2026-11-03")
        IO.File.WriteAllText(IO.Path.Combine(sStartupPath, "parameters", "dateto.txt"), "2026-11-20")
        ' The expected caption is built from the menu text, company, user and the assembly's file
        ' version, as in "Receipt Details @ City Hospital (tester) Ver. " followed by that
        ' version.
        Dim sVersion As String = FileVersionInfo.GetVersionInfo(GetType(HMViewRecD).Assembly.Location).FileVersion
        RunForm(Sub()
                    Assert.Equal("Receipt Details @ City Hospital (tester) Ver. " & sVersion, frm.Text)
                    Assert.Equal(2, Ctl(Of ComboBox)("drname").Items.Count)
                    Assert.Equal("", Ctl(Of ComboBox)("drname").Text)
                    Assert.Equal(#11/3/2026#, Ctl(Of DateTimePicker)("datefm").Value.Date)
                    Assert.Equal(#11/20/2026#, Ctl(Of DateTimePicker)("dateto").Value.Date)
                End Sub)
    End Sub

    <Fact>
    Public Sub Show_SpreadsServiceLinesIntoColumnsWithTotalsAndSavesPeriod()
        ' In hmservices the third column is 0 for XRay and null for Blood, and both still get a
        ' column in the grid. The HMRecMast values are positional, ending with the cancel flag,
        ' which is null for R2 and still shown.
        Exec("insert into hmservices values (10, 'XRay', 0), (20, 'Blood', null);" & _
             "insert into HMRecMast values " & _
             "('R1', '2026-12-01', 1001, 'Ravi', 'Dr. Anil Mehta', 'MORNING', 500, 50, 0, 1250, 100, 0, 1000, 0, 100, 1100, 50, 0)," & _
             "('R2', '2026-12-02', 1002, 'Lina', 'Dr. Sara Khan', 'EVENING', 400, 0, 2000, 2400, 0, 200, 0, 2200, 0, 2200, 0, null);" & _
             "insert into hmrectran values ('R1', 'TESTS', 10, 400), ('R1', 'TESTS', 20, 200), ('R1', 'TESTS', 20, 100)")
        RunForm(Sub() SetPeriod(#12/1/2026#, #12/2/2026#),
                Sub() ClickTool("cmdShowReport"),
                Sub()
                    Dim grid As DataGridView = Ctl(Of DataGridView)("DataGridView1")
                    Assert.Equal("rowid visitdate receiptno mrno patientname consultant consultation xray blood test_charges " & _
                                 "surgery_charges dueamount discount dueafterdiscount insurance cashamount chequeamount " & _
                                 "creditcard totalcollection balance", String.Join(" ", ColumnNames(grid)))
                    Assert.Equal(2, grid.Rows.Count)
                    ' Worked numbers for R1: blood is 200 + 100 = 300, so two lines of one service
                    ' add into one column; dueafterdiscount is 1250 − 100 = 1150, a value that is
                    ' not stored in HMRecMast.
                    Assert.Equal({"1", "R1", "500", "400", "300", "50", "1250", "100", "1150", "1100", "50"}, _
                                 CellsOf(grid.Rows(0), "rowid receiptno consultation xray blood test_charges dueamount discount dueafterdiscount totalcollection balance"))
                    Assert.Equal({"2", "R2", "0", "0", "2000", "2200"}, CellsOf(grid.Rows(1), "rowid receiptno xray blood surgery_charges chequeamount"))
                    ' The dues total adds the due-after-discount values: 1150 for R1 plus 2400 for
                    ' R2 gives 3550. Collection is 1100 + 2200 = 3300 and balance is 50 + 0 = 50.
                    Assert.Equal(3550D, CDec(Ctl(Of TextBox)("tdues").Text))
                    Assert.Equal(3300D, CDec(Ctl(Of TextBox)("tcoll").Text))
                    Assert.Equal(50D, CDec(Ctl(Of TextBox)("tbalance").Text))
                    Assert.True(Tool("cmdPrvw").Enabled)
                    ' Showing the report saves the chosen period back to the parameters files that
                    ' the first test reads on open.
                    Assert.Equal("2026-12-01", IO.File.ReadAllText(IO.Path.Combine(sStartupPath, "parameters", "datefm.txt")))
                    Assert.Equal("2026-12-02", IO.File.ReadAllText(IO.Path.Combine(sStartupPath, "parameters", "dateto.txt")))
                    ' A period with no receipts leaves the dues total empty rather than zero.
                    SetPeriod(#12/3/2026#, #12/3/2026#)
                    ClickTool("cmdShowReport")
                    Assert.Equal("", Ctl(Of TextBox)("tdues").Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub Show_LeavesOutCancelledReceiptsCancelledServicesOtherLinesAndOtherDates()
        ' ECG has flag 1, so the test expects it to have no column. R2 is cancelled and R3 falls
        ' after the period.
        Exec("insert into hmservices values (10, 'XRay', 0), (30, 'ECG', 1);" & _
             "insert into HMRecMast (ReceiptNo, EntryDate, MRNo, DrName, Total, iscancel) values " & _
             "('R1', '2026-12-01', 1, 'Dr. A', 700, 0), ('R2', '2026-12-01', 2, 'Dr. A', 900, 1), ('R3', '2026-12-05', 3, 'Dr. A', 800, 0);" & _
             "insert into hmrectran values ('R1', 'TESTS', 10, 400), ('R1', 'TESTS', 30, 300), ('R1', 'OTHER', 10, 50), ('R2', 'TESTS', 10, 900)")
        RunForm(Sub() SetPeriod(#12/1/2026#, #12/2/2026#),
                Sub() ClickTool("cmdShowReport"),
                Sub()
                    Dim grid As DataGridView = Ctl(Of DataGridView)("DataGridView1")
                    Assert.DoesNotContain("ecg", ColumnNames(grid))
                    Assert.Equal(1, grid.Rows.Count)
                    ' XRay shows only R1's TESTS line of 400. The OTHER line of 50 and cancelled
                    ' R2's 900 are left out, and dueamount comes from the Total column.
                    Assert.Equal({"R1", "400", "700"}, CellsOf(grid.Rows(0), "receiptno xray dueamount"))
                    Assert.Equal(700D, CDec(Ctl(Of TextBox)("tdues").Text))
                End Sub)
    End Sub

    <Fact>
    Public Sub Show_FiltersByMrNoDoctorPartAndShiftPart()
        ' The doubled quote is SQL escaping; the stored name is Dr. Sara O'Neil.
        Exec("insert into HMRecMast (ReceiptNo, EntryDate, MRNo, DrName, staffshift) values " & _
             "('R1', '2026-12-01', 1001, 'Dr. Anil Mehta', 'MORNING'), ('R2', '2026-12-01', 1002, 'Dr. Sara O''Neil', 'EVENING')," & _
             "('R3', '2026-12-01', 1001, 'Dr. Sara O''Neil', 'MORNING')")
        Dim shown As New List(Of String)
        ' Sets all three filters, shows the report and records the receipt numbers it lists,
        ' joined with commas.
        Dim ShowWith = Sub(sMrNo As String, sDoctor As String, sShift As String)
                           Ctl(Of TextBox)("mrno").Text = sMrNo
                           Ctl(Of ComboBox)("drname").Text = sDoctor
                           Ctl(Of ComboBox)("staffshift").Text = sShift
                           ClickTool("cmdShowReport")
                           shown.Add(String.Join(",", From r As DataGridViewRow In Ctl(Of DataGridView)("DataGridView1").Rows Select CStr(r.Cells("receiptno").Value)))
                       End Sub
        RunForm(Sub() SetPeriod(#12/1/2026#, #12/1/2026#),
                Sub() ShowWith("1001", "", ""),
                Sub() ShowWith("", "O'Ne", ""),
                Sub() ShowWith("", "", "MORN"),
                Sub() ShowWith("1001", "Sara", "MORN"))
        ' An MR No. of 1001 gives R1 and R3. The fragment "O'Ne", which holds a quote, matches
        ' both O'Neil rows, and "MORN" matches part of the shift. All three filters together leave
        ' only R3.
        Assert.Equal({"R1,R3", "R2,R3", "R1,R3", "R3"}, shown)
    End Sub

    <Fact>
    Public Sub Preview_HandsReportWithRowsAndGrandTotalToReportWindow()
        Exec("insert into hmservices values (10, 'XRay', 0);" & _
             "insert into HMRecMast values " & _
             "('R1', '2026-12-01', 1001, 'Ravi', 'Dr. Sara Khan', 'MORNING', 500, 0, 0, 900, 100, 0, 800, 0, 0, 800, 0, 0)," & _
             "('R2', '2026-12-02', 1002, 'Lina', 'Dr. Sara Khan', 'EVENING', 400, 150, 0, 1750, 0, 0, 1000, 0, 0, 1000, 750, 0)," & _
             "('R3', '2026-12-02', 1003, 'Omar', 'Dr. Anil Mehta', 'EVENING', 300, 0, 0, 300, 0, 0, 300, 0, 0, 300, 0, 0);" & _
             "insert into hmrectran values ('R1', 'TESTS', 10, 400), ('R2', 'TESTS', 10, 1200), ('R3', 'TESTS', 10, 5000)")
        Dim sHtml As String = ""
        Dim reportShown As Boolean = False
        ' The doctor filter is cleared after Show but before the HTML is made, so R3 missing from
        ' the page shows the report follows the shown grid, not the current filter boxes.
        RunForm(Sub() SetPeriod(#12/1/2026#, #12/2/2026#),
                Sub() Ctl(Of ComboBox)("drname").Text = "Sara",
                Sub() ClickTool("cmdShowReport"),
                Sub() Ctl(Of ComboBox)("drname").Text = "",
                Sub() sHtml = GetType(HMViewRecD).GetMethod("ConvertToHtml", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, Nothing),
                Sub() ClickTool("cmdPrvw"),
                Sub()
                    ' The report window must be open and modal; closing it lets the preview click
                    ' return.
                    Dim rpt As Form = OpenForm(GetType(ShowHTMLRpt))
                    reportShown = rpt IsNot Nothing AndAlso rpt.Modal
                    rpt.Close()
                End Sub)
        Assert.True(reportShown)
        Assert.Contains("<h1>City Hospital", sHtml)
        Assert.Contains("<h3>Receipt Details @ City Hospital (tester)", sHtml)
        Assert.Contains("For the period : 01/Dec/2026 - 02/Dec/2026", sHtml)
        Assert.Contains(">R1</td>", sHtml)
        Assert.Contains(">R2</td>", sHtml)
        Assert.DoesNotContain(">R3</td>", sHtml)
        ' Collects the text of every cell that follows the "Grand Total : " label, in order.
        Dim grandTotal As String() = (From m As Text.RegularExpressions.Match In _
            Text.RegularExpressions.Regex.Matches(sHtml.Substring(sHtml.IndexOf("Grand Total : ")), ">([^<]*)</td>") Select m.Groups(1).Value).ToArray()
        ' Consultation 900, XRay 1600, test 150, surgery 0, dues 2650, discount 100, after discount 2550,
        ' insurance 0, cash 1800, cheque 0, card 0, collection 1800, balance 750.
        Assert.Equal({"900.00", "1,600.00", "150.00", "00.00", "2,650.00", "100.00", "2,550.00", _
                      "00.00", "1,800.00", "00.00", "00.00", "1,800.00", "750.00"}, grandTotal)
    End Sub

    <Fact>
    Public Sub Preview_WithNoRowsSaysDataNotExist_AndShowWithNoRowsDisablesIt()
        Dim sMessage As String = ""
        ' Preview is clicked before any Show, so the grid has no rows yet.
        RunForm(Sub() ClickTool("cmdPrvw"),
                Sub()
                    ' MessageBoxForm is a nested non-public type of MessageBox, and its text field
                    ' is read through reflection because the box is modal.
                    Dim msgForm As Form = OpenForm(GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic))
                    sMessage = msgForm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(msgForm)
                    msgForm.Close()
                End Sub,
                Sub() ClickTool("cmdShowReport"),
                Sub() Assert.False(Tool("cmdPrvw").Enabled))
        Assert.Equal("Data not exist for selected criteria", sMessage)
    End Sub

    <Fact>
    Public Sub Lookup_ButtonOrF2OpensIt_EnterPicksTheRow_EscKeepsTheText()
        ' The lookup query lists distinct MR numbers in order, so rows 0, 1 and 2 hold 1001, 1002
        ' and 1003.
        Exec("insert into HMRecMast (ReceiptNo, EntryDate, MRNo, PatientName) values " & _
             "('R1', '2026-12-01', 1001, 'Ravi'), ('R2', '2026-12-01', 1002, 'Lina'), ('R3', '2026-12-02', 1003, 'Omar')")
        Dim results As New List(Of String)
        RunForm(Sub() Ctl(Of TextBox)("mrno").Text = "1002",
                Sub() Ctl(Of Button)("h_mrno").PerformClick(),
                Sub()
                    Dim helpGrid As DataGridView = OpenForm(GetType(HMHelp)).Controls("DataGridView1")
                    ' HelpShow makes the row matching the current text (1002) the current row
                    ' before the window opens.
                    results.Add(helpGrid.CurrentRow.Cells("mrno").Value.ToString())
                    ' Moves to 1003, so Enter should write 1003 back into the text box.
                    helpGrid.CurrentCell = helpGrid.Rows(2).Cells(0)
                    PressKey(helpGrid, Keys.Enter)
                End Sub,
                Sub() results.Add(Ctl(Of TextBox)("mrno").Text),
                Sub() PressKey(Ctl(Of TextBox)("mrno"), Keys.F2),
                Sub() results.Add(OpenForm(GetType(HMHelp)).Text),
                Sub() PressKey(OpenForm(GetType(HMHelp)).Controls("DataGridView1"), Keys.Escape),
                Sub() results.Add(Ctl(Of TextBox)("mrno").Text))
        Assert.Equal({"1002", "1003", "Help", "1003"}, results)
    End Sub

    <Fact>
    Public Sub ClearButtonsEmptyTheFilters_EnterMovesOn_CloseClosesTheForm()
        Dim moved As New List(Of String)
        RunForm(Sub()
                    Ctl(Of ComboBox)("drname").Text = "Sara"
                    Ctl(Of ComboBox)("staffshift").Text = "MORNING"
                    Ctl(Of Button)("DrNameClr").PerformClick()
                    Ctl(Of Button)("staffshiftclr").PerformClick()
                    Assert.Equal("", Ctl(Of ComboBox)("drname").Text)
                    Assert.Equal("", Ctl(Of ComboBox)("staffshift").Text)
                    Ctl(Of ComboBox)("staffshift").Focus()
                End Sub,
                Sub() PressKey(frm.ActiveControl, Keys.Enter),
                Sub()
                    moved.Add(frm.ActiveControl.Name)
                    Ctl(Of DateTimePicker)("datefm").Focus()
                End Sub,
                Sub() PressKey(frm.ActiveControl, Keys.Enter),
                Sub()
                    moved.Add(frm.ActiveControl.Name)
                    ' Closing the main form ends Application.Run in RunForm, and the test then
                    ' expects the form disposed.
                    ClickTool("cmdExt")
                End Sub)
        Assert.Equal({"mrno", "dateto"}, moved)
        Assert.True(frm.IsDisposed)
    End Sub

    Private Sub RunForm(ByVal ParamArray steps() As Action)
        Dim failure As Exception = Nothing
        Dim stepNo As Integer = 0
        ' With a 250 ms interval, a posted step runs well before the next tick posts the one after
        ' it.
        Dim tmr As New Timer With {.Interval = 250}
        Dim closeAll As Action = Sub()
                                     tmr.Stop()
                                     ' The list is copied first because closing changes OpenForms.
                                     ' Reverse order closes the newest windows, such as modal
                                     ' ones, before the main form.
                                     For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                                         f.Close()
                                     Next
                                 End Sub
        ' A step is posted rather than run in the tick, so that the ticks go on while it waits on a
        ' modal window.
        AddHandler tmr.Tick, Sub()
                                 ' One tick after the last step, every window is closed, which
                                 ' ends the message loop.
                                 If stepNo >= steps.Length Then closeAll() : Return
                                 Dim current As Action = steps(stepNo)
                                 stepNo += 1
                                 frm.BeginInvoke(Sub()
                                                     Try
                                                         current()
                                                     Catch ex As Exception
                                                         ' A failed step stops the timer so no later step
                                                         ' runs; the exception is kept for rethrowing after
                                                         ' the loop ends.
                                                         failure = ex
                                                         closeAll()
                                                     End Try
                                                 End Sub)
                             End Sub
        tmr.Start()
        ' Blocks this thread in the form's message loop until the form closes.
        Application.Run(frm)
        tmr.Dispose()
        ' Capture and Throw rethrow the step's exception with its original stack trace, so the
        ' test fails at the failing assertion.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' A key as it reaches a control: PreProcessMessage, then KeyDown. (Mono's SendKeys sends F2 as
    ''' another key and can crash its X input method on Esc.)
    ''' </summary>
    Private Shared Sub PressKey(ByVal target As Control, ByVal key As Keys)
        ' &H100 is the Windows WM_KEYDOWN message for the target's handle.
        Dim msg As Message = Message.Create(target.Handle, &H100, New IntPtr(key), IntPtr.Zero)
        ' PreProcessMessage returns True when ProcessCmdKey handles the key, as HMHelp does for
        ' Enter and Esc. Only otherwise does the key go to the protected OnKeyDown, called through
        ' reflection.
        If Not target.PreProcessMessage(msg) Then
            GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {New KeyEventArgs(key)})
        End If
    End Sub

    Private Function Ctl(Of T As Control)(ByVal sName As String) As T
        ' Searches all nested containers and takes the first match; a missing name throws because
        ' the result array is empty.
        Return frm.Controls.Find(sName, True)(0)
    End Function

    Private Function Tool(ByVal sName As String) As ToolStripItem
        Return Ctl(Of ToolStrip)("ToolStrip").Items(sName)
    End Function

    Private Sub ClickTool(ByVal sName As String)
        Tool(sName).PerformClick()
    End Sub

    Private Sub SetPeriod(ByVal dFrom As Date, ByVal dTo As Date)
        Ctl(Of DateTimePicker)("datefm").Value = dFrom
        Ctl(Of DateTimePicker)("dateto").Value = dTo
    End Sub

    Private Shared Function OpenForm(ByVal formType As Type) As Form
        ' Returns the first open form of exactly that type, or Nothing when none is open.
        Return Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType() Is formType)
    End Function

    Private Shared Function ColumnNames(ByVal grid As DataGridView) As String()
        Return (From c As DataGridViewColumn In grid.Columns Select c.Name).ToArray()
    End Function

    Private Shared Function CellsOf(ByVal row As DataGridViewRow, ByVal sNames As String) As String()
        ' Invariant culture keeps '.' as the decimal mark. Removing ".00" lets 500.00 compare as
        ' "500".
        Return (From sName In sNames.Split(" "c) Select Convert.ToString(row.Cells(sName).Value, Globalization.CultureInfo.InvariantCulture).Replace(".00", "")).ToArray()
    End Function

    Private Sub Exec(ByVal sQuery As String)
        ' Each call opens its own connection, and one command may hold several statements
        ' separated by semicolons.
        Using conn As New Npgsql.NpgsqlConnection(dsnCompStr)
            conn.Open()
            Dim cmd As New Npgsql.NpgsqlCommand(sQuery, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Class
