''' <summary>
''' Does the hospital program's part before it opens a module form: sets the globals that the menu
''' sets after login and company choice, then opens the receipt-details form. The company database
''' is the first argument, or the environment variable HMDSN, or the throwaway one of stubs/.
''' </summary>
Module Start
    Sub Main(ByVal args() As String)
        sStartupPath = Application.StartupPath
        sComponentPath = Application.StartupPath
        sCompName = "City Hospital"
        sUserId = "admin"
        sAccess = "1111"
        sMenudesc = "Receipt Details"
        dsnCompType = "PostgreSQL"
        dsnCompStr = Environ("HMDSN")
        If args.Length > 0 Then dsnCompStr = args(0)
        If dsnCompStr = "" Then dsnCompStr = "Host=127.0.0.1;Port=55432;Username=postgres;Database=postgres"
        IO.Directory.CreateDirectory(IO.Path.Combine(sStartupPath, "parameters"))
        Application.Run(New HMViewRecD)
    End Sub
End Module
