''' <summary>
''' The keypad for letters and digits (phone numbers, reasons, codes, passwords), used through its
''' default instance: frmANumKey.ShowInput(ByRef value, "") and ShowInput2(ByRef value, prompt,
''' ""). The keyboard types anything, Chinese included.
''' </summary>
Public Class frmANumKey
    Inherits frmNumKey

    Public Sub New()
        MyBase.New("1234567890QWERTYUIOPASDFGHJKL-ZXCVBNM", 10, "")
    End Sub

    ''' <summary>
    ''' ShowInput2 without a prompt.
    ''' </summary>
    Public Overloads Function ShowInput(ByRef psValue As String, psTitle As String) As Boolean
        Return ShowInput(psValue, "", psTitle)
    End Function

    ''' <summary>
    ''' Shows the keypad with psValue typed in and psPrompt above it; True only when the user
    ''' confirmed, psValue then holding what was typed (see frmNumKey.ShowInput).
    ''' </summary>
    Public Function ShowInput2(ByRef psValue As String, psPrompt As String, psTitle As String) As Boolean
        Return ShowInput(psValue, psPrompt, psTitle)
    End Function
End Class
