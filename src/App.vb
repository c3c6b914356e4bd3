Option Strict Off
Option Explicit On

''' <summary>
''' The VB6 App object the code reads: the program's name (EXEName), its folder (Path; Path\..\DAT
''' and Path\..\LOG are the send and log folders) and the date of its build (UpdateDate). A class,
''' not a module, so that Path does not hide System.IO.Path.
''' </summary>
Public NotInheritable Class App
    Private Shared ReadOnly msFile As String = GetType(App).Assembly.Location
    Public Shared ReadOnly EXEName As String = System.IO.Path.GetFileNameWithoutExtension(msFile)
    Public Shared ReadOnly Path As String = System.IO.Path.GetDirectoryName(msFile)
    Public Shared ReadOnly UpdateDate As String = Format(System.IO.File.GetLastWriteTime(msFile), "yyyy/MM/dd HH:mm")
End Class
