Option Strict Off
Option Explicit On

''' <summary>
''' The store build's settings: which customer build runs, this store, and the option check boxes of
''' a settings tab, kept in the registry (VB SaveSetting/GetSetting under App.EXEName).
''' </summary>
Public Module bmBK3
    ''' <summary>The customer build ("STL", "IXLATO", "MILK", "SP", …; anything else the generic one).</summary>
    Public gvCustApp As String
    ''' <summary>This store's ID.</summary>
    Public gStoreID As String

    ''' <summary>
    ''' Keeps a settings check box as "Y"/"N" under its name, in section psSection ("" the name of
    ''' its form), where initRegistryPanel finds it at the next start.
    ''' </summary>
    Public Sub SetChkSetting(ByVal pChk As CheckBox, ByVal psSection As String)
        SaveSetting(App.EXEName, If(psSection = "", pChk.FindForm().Name, psSection), pChk.Name, If(pChk.Checked, "Y", "N"))
    End Sub

    ''' <summary>Sets each check box of a settings panel as SetChkSetting kept it (unchanged when never kept).</summary>
    Public Sub initRegistryPanel(ByVal pPanel As Control)
        For Each lc As Control In pPanel.Controls
            If TypeOf lc Is CheckBox Then
                CType(lc, CheckBox).Checked = GetSetting(App.EXEName, pPanel.FindForm().Name, lc.Name, If(CType(lc, CheckBox).Checked, "Y", "N")) = "Y"
            End If
        Next
    End Sub
End Module
