' Stand-in for the ComponentOne docking tab control (C1.Win.C1Command.C1DockingTab, C1DockingTabPage)
' and the enums its designers set, written from the forms' calls; built on TabControl/TabPage.
Imports System.ComponentModel

Namespace C1.Win.C1Command
    Public Enum TabStyleEnum
        Office
    End Enum

    Public Enum VisualStyle
        Office2010Blue
    End Enum

    ''' <summary>
    ''' Tabs. TabPages holds every page added, shown or not, in the order added; SelectedIndex counts
    ''' the pages whose tab is shown.
    ''' </summary>
    Public Class C1DockingTab
        Inherits TabControl
        Implements ISupportInitialize

        Friend ReadOnly mPages As New List(Of C1DockingTabPage)

        ' Accepted from the designers.
        Public Property TabsCanFocus As Boolean
        Public Property TabsSpacing As Integer
        Public Property TabStyle As TabStyleEnum
        Public Property VisualStyleBase As VisualStyle

        Public Shadows ReadOnly Property TabPages As New C1DockingTabPages(Me)

        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim lp = TryCast(e.Control, C1DockingTabPage)
            If lp IsNot Nothing AndAlso Not mPages.Contains(lp) Then mPages.Add(lp) : lp.mOwner = Me
        End Sub

        ''' <summary>Takes a page's tab out, or puts it back in its place among the shown tabs.</summary>
        Friend Sub ShowTab(pPage As C1DockingTabPage, pbShow As Boolean)
            If Not pbShow Then
                MyBase.TabPages.Remove(pPage)
            ElseIf Not MyBase.TabPages.Contains(pPage) Then
                Dim liAt = 0
                For Each lp In mPages
                    If lp Is pPage Then Exit For
                    If MyBase.TabPages.Contains(lp) Then liAt += 1
                Next
                MyBase.TabPages.Insert(liAt, pPage)
            End If
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub
    End Class

    ''' <summary>Every page of a C1DockingTab, shown or not.</summary>
    Public Class C1DockingTabPages
        Private ReadOnly mTab As C1DockingTab
        Friend Sub New(pTab As C1DockingTab)
            mTab = pTab
        End Sub
        Default Public ReadOnly Property Item(pIndex As Integer) As C1DockingTabPage
            Get
                Return mTab.mPages(pIndex)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return mTab.mPages.Count
            End Get
        End Property
    End Class

    ''' <summary>A tab page; CaptionText is its tab text, TabVisible shows or hides its tab.</summary>
    Public Class C1DockingTabPage
        Inherits TabPage
        Friend mOwner As C1DockingTab
        Private mTabVisible As Boolean = True

        Public Property CaptionText As String
            Get
                Return Text
            End Get
            Set(value As String)
                Text = value
            End Set
        End Property

        Public Property TabVisible As Boolean
            Get
                Return mTabVisible
            End Get
            Set(value As Boolean)
                mTabVisible = value
                If mOwner IsNot Nothing Then mOwner.ShowTab(Me, value)
            End Set
        End Property
    End Class
End Namespace
