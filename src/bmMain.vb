''' <summary>
''' The start: reads App.config, opens the database and runs the main window.
''' </summary>
Module bmMain
    Sub Main()
        On Error GoTo ErrHand
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim loSettings As Specialized.NameValueCollection = System.Configuration.ConfigurationManager.AppSettings
        gvCustApp = loSettings("CustApp") & ""
        gAPID = loSettings("APID") & ""
        gvProdAPP = loSettings("ProdAPP") & ""
        gIDMENUTitle = loSettings("MenuTitle") & ""
        gUserID = loSettings("UserID") & ""
        gPOSID = loSettings("POSID") & ""
        gCustName = loSettings("CustName") & ""
        gCalendar = loSettings("Calendar") & ""
        If gCalendar = "" Then gCalendar = "yyyy/MM/dd"

        FitsDB.goFC.Open(loSettings("ConnectionString") & "")

        ' fmAP103 is not shown through ShowForm, so its Exit button ends the program.
        Application.Run(New fmAP103)
        Exit Sub
ErrHand:
        ErrorProc("bmMain_Main")
    End Sub
End Module
