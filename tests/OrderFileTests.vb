Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' The order file for head office and its sending by FTP, through the main window as the start
''' joins it. Head office is the local vsftpd that tests/run.sh starts (tests/vsftpd.conf).
''' </summary>
Public Class OrderFileTests
    Inherits UITest

    ''' <summary>The file of order psOrderNo in folder psDir.</summary>
    Private Shared Function OrderFile(psDir As String, psOrderNo As String) As String
        Return Path.Combine(psDir, "PO" & psOrderNo & "_" & gStoreID & ".txt")
    End Function

    <Fact>
    Public Sub SavedOrderFileHoldsHeaderAndLinesAndIsBackedUp()
        Dim lsName As String = Tag("File")
        Dim lsFile As String = OrderFile(MainForm().textSendDir.Text, AddOrder(lsName))
        Dim lsLines() As String = File.ReadAllLines(lsFile)
        Assert.Equal(5, lsLines.Length)
        Assert.Equal({"TABLECSV_PO_H", "TABLECSV_PO_I"}, {lsLines(0), lsLines(2)})
        Assert.Contains("""" & lsName & """", lsLines(1))
        Assert.Equal(File.ReadAllText(lsFile), File.ReadAllText(Path.Combine("..\BAK\PO", Path.GetFileName(lsFile))))
    End Sub

    ''' <summary>A send folder that isn't there: the order file fails and is not logged as written.</summary>
    <Fact>
    Public Sub OrderFileThatCannotBeWrittenIsNotLoggedAsDone()
        Dim lForm As fmAP601 = MainForm()
        Dim lsDir As String = lForm.textSendDir.Text, lsNo As String
        lForm.textSendDir.Text = Path.Combine(lsDir, Tag("none"))
        Try
            lsNo = AddOrder(Tag("File"))
        Finally
            lForm.textSendDir.Text = lsDir
        End Try
        Assert.Equal("0", goFC.ExecuteParam("Select Count(*) From APLog Where Action = 'GenPOFile' And Detail Like ?", "%PO" & lsNo & "%")(0))
    End Sub

    ''' <summary>With 自動傳送訂單 ticked, a save lists the send folder and sends it as 傳送 does.</summary>
    <Fact>
    Public Sub AutoSendPutsSavedOrderOnFtpServerAndMovesItIntoLog()
        Dim lForm As fmAP601 = MainForm()
        Dim lsOrderNo As String
        SaveSetting("BKSENDBHQ", "FTP", "FtpHostIP", "127.0.0.1:2121")
        SaveSetting("BKSENDBHQ", "FTP", "FtpUserName", "anonymous")
        SaveSetting("BKSENDBHQ", "FTP", "SendDir", "in")
        Messages.Clear()
        lForm.chkAutoSendPO.Checked = True
        Try
            lsOrderNo = AddOrder(Tag("Send"))
        Finally
            lForm.chkAutoSendPO.Checked = False
        End Try
        Assert.Contains("PO檔傳送完成", Messages)
        Assert.False(File.Exists(OrderFile(lForm.textSendDir.Text, lsOrderNo)))
        Assert.Equal(File.ReadAllText(OrderFile("/tmp/ap601ftp/in", lsOrderNo)), File.ReadAllText(OrderFile(lForm.textSendDir.Text & "\..\LOG", lsOrderNo)))
    End Sub

    ''' <summary>
    ''' With 自動傳送訂單 off, 傳送 sends what is in the send folder when it is pressed (an order saved since the
    ''' folder was listed among it) and a second 傳送 has nothing left to fail on; with no host set it is refused.
    ''' </summary>
    <Fact>
    Public Sub SendSendsTheFolderAsItIsAndWithNoHostSetIsRefused()
        Dim lForm As fmAP601 = MainForm()
        Dim lsOrderNo As String = AddOrder(Tag("Send"))
        SaveSetting("BKSENDBHQ", "FTP", "FtpHostIP", "127.0.0.1:2121")
        SaveSetting("BKSENDBHQ", "FTP", "FtpUserName", "anonymous")
        SaveSetting("BKSENDBHQ", "FTP", "SendDir", "in")
        Messages.Clear()
        lForm.TabPage.SelectedTab = lForm.pag3
        lForm.cmdSendOrder.PerformClick()
        lForm.cmdSendOrder.PerformClick()
        Assert.True(File.Exists(OrderFile("/tmp/ap601ftp/in", lsOrderNo)))
        Assert.Equal({"PO檔傳送完成", "PO檔傳送完成"}, Messages)
        SaveSetting("BKSENDBHQ", "FTP", "FtpHostIP", "")
        Messages.Clear()
        lForm.cmdSendOrder.PerformClick()
        Assert.Equal({"沒有設定訂單上傳主機"}, Messages)
    End Sub
End Class
