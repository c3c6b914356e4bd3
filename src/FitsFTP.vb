Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Net

Namespace Global.FITS.DataAccess

    ''' <summary>
    ''' Uploads files to an FTP server on System.Net.FtpWebRequest. Each call is its own request on
    ''' its own connection, closed when it ends: Open logs in once to see that the server answers,
    ''' ChDir sets the folder the uploads go to.
    ''' </summary>
    Public Class FitsFTP
        Private msHost As String
        Private msDir As String = ""
        Private mCredential As NetworkCredential

        ''' <summary>psAccount is not used by FTP here; an empty psPort is the usual 21.</summary>
        Public Sub New(ByVal psHost As String, ByVal psUser As String, ByVal psPassword As String, ByVal psAccount As String, ByVal psPort As String)
            msHost = psHost & If(psPort = "", "", ":" & psPort)
            mCredential = New NetworkCredential(psUser, psPassword)
        End Sub

        Private Function Request(ByVal psName As String, ByVal psMethod As String) As FtpWebRequest
            Request = CType(WebRequest.Create("ftp://" & msHost & "/" & If(msDir = "", "", msDir & "/") & psName), FtpWebRequest)
            Request.Method = psMethod
            Request.Credentials = mCredential
            Request.KeepAlive = False
        End Function

        ''' <summary>Logs in; raises an error when the server does not answer or refuses the user.</summary>
        Public Sub Open()
            msDir = ""
            Request("", WebRequestMethods.Ftp.PrintWorkingDirectory).GetResponse().Close()
        End Sub

        ''' <summary>The server folder the next uploads go to (relative to the login folder).</summary>
        Public Sub ChDir(ByVal psDir As String)
            msDir = Replace(psDir, "\", "/").Trim("/"c)
        End Sub

        ''' <summary>
        ''' Uploads psLocalFile as psRemoteName into the current folder. False, with the reason in
        ''' psMsg, when the upload fails.
        ''' </summary>
        Public Function PutFile(ByVal psLocalFile As String, ByVal psRemoteName As String, ByRef psMsg As String) As Boolean
            Dim lRequest As FtpWebRequest
            Dim lbData() As Byte
            Try
                lbData = File.ReadAllBytes(psLocalFile)
                lRequest = Request(psRemoteName, WebRequestMethods.Ftp.UploadFile)
                Using lStream As Stream = lRequest.GetRequestStream()
                    lStream.Write(lbData, 0, lbData.Length)
                End Using
                lRequest.GetResponse().Close()
                psMsg = ""
                Return True
            Catch ex As Exception
                psMsg = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>No connection stays open between calls, so this only forgets the folder.</summary>
        Public Sub Close()
            msDir = ""
        End Sub

    End Class

End Namespace
