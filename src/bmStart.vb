Option Strict Off
Option Explicit On

Imports System.Configuration
Imports System.IO

''' <summary>
''' The start of the program: reads its settings (AP601.exe.config beside the program), opens the
''' store database on FitsDB.goFC and sets the globals the screens read. The sign-in of the larger
''' program is not rebuilt: the user and the rights flags come from the settings.
''' </summary>
Public Module bmStart
    Public Function InitApp() As Boolean
        Dim loSet As KeyValueConfigurationCollection
        Dim lsLogDir As String

        loSet = ConfigurationManager.OpenExeConfiguration(GetType(bmStart).Assembly.Location).AppSettings.Settings
        lsLogDir = Path.GetFullPath(Path.Combine(App.Path, "..", "LOG"))
        Directory.CreateDirectory(lsLogDir)
        Directory.CreateDirectory(Path.Combine(App.Path, "..", "DAT"))
        gLOGFile = Path.Combine(lsLogDir, "AP601_" & Format(Now, "yyyyMMdd") & ".log")
        gERRFile = Path.Combine(lsLogDir, "AP601_" & Format(Now, "yyyyMMdd") & ".err")

        gStoreID = loSet("StoreID").Value
        gPOSID = loSet("POSID").Value
        gCustName = loSet("CustName").Value
        gvCustApp = loSet("CustApp").Value
        gAPID = loSet("APID").Value
        LLID = loSet("LLID").Value
        gCalendar = loSet("Calendar").Value
        gAmtFmt = loSet("AmtFmt").Value
        gUserID = loSet("UserID").Value
        gGrpID = loSet("GrpID").Value
        gAFlag = loSet("AFlag").Value
        gDFlag = loSet("DFlag").Value
        gUFlag = loSet("UFlag").Value
        gOPDate = Format(Today, "yyyy/MM/dd")

        FitsDB.goFC = New FitsConnection(loSet("ConnectString").Value)
        If FitsDB.goFC.IsOpen = False Then
            MsgBox(_T("無法連線資料庫", ""), MsgBoxStyle.Critical)
            Return False
        End If
        Return True
    End Function
End Module
