' Stand-in for the ComponentOne light sizer component (C1.Win.C1Sizer.C1SizerLight), written from the
' forms' calls: it keeps a form's controls in proportion to the form's size.
Imports System.ComponentModel

Namespace C1.Win.C1Sizer
    ''' <summary>
    ''' When the form's client area changes size while Enabled, every control is scaled by the same
    ''' factors (docked ones along their free side); turning Enabled back on catches up with a change
    ''' made while it was off, so layout done by hand while off is scaled along.
    ''' </summary>
    Public Class C1SizerLight
        Inherits Component
        Implements ISupportInitialize

        Private mForm As Form, mSize As Size, mEnabled As Boolean = True
        Public Property ResizeFonts As Boolean

        Public Sub New(pContainer As IContainer)
            pContainer.Add(Me)
        End Sub

        ''' <summary>Sizes pForm's controls with it; pbFill also makes the form fill its screen when shown.</summary>
        Public Sub SetAutoResize(pForm As Form, pbFill As Boolean)
            mForm = pForm
            AddHandler pForm.HandleCreated, Sub() mSize = pForm.ClientSize
            AddHandler pForm.Resize, Sub() Apply()
            If pbFill Then AddHandler pForm.Shown, Sub() pForm.Bounds = Screen.FromControl(pForm).WorkingArea
        End Sub

        Public Property Enabled As Boolean
            Get
                Return mEnabled
            End Get
            Set(value As Boolean)
                mEnabled = value
                Apply()
            End Set
        End Property

        Private Sub Apply()
            If Not mEnabled OrElse mForm Is Nothing OrElse mSize.IsEmpty OrElse mForm.WindowState = FormWindowState.Minimized Then Exit Sub
            Dim lsNew = mForm.ClientSize
            If lsNew = mSize OrElse lsNew.Width = 0 OrElse lsNew.Height = 0 Then Exit Sub
            Dim lx = lsNew.Width / mSize.Width, ly = lsNew.Height / mSize.Height
            mSize = lsNew
            mForm.SuspendLayout()
            ScaleChildren(mForm.Controls, lx, ly)
            mForm.ResumeLayout()
        End Sub

        Private Shared Sub ScaleChildren(pControls As IEnumerable, px As Double, py As Double)
            For Each lc As Control In pControls
                Select Case If(TypeOf lc Is TabPage, DockStyle.Fill, lc.Dock)
                    Case DockStyle.None
                        lc.SetBounds(CInt(lc.Left * px), CInt(lc.Top * py), CInt(lc.Width * px), CInt(lc.Height * py))
                    Case DockStyle.Top, DockStyle.Bottom
                        lc.Height = CInt(lc.Height * py)
                    Case DockStyle.Left, DockStyle.Right
                        lc.Width = CInt(lc.Width * px)
                End Select
                If TypeOf lc Is C1Command.C1DockingTab Then
                    ScaleChildren(DirectCast(lc, C1Command.C1DockingTab).mPages, px, py)
                ElseIf TypeOf lc Is Panel OrElse TypeOf lc Is GroupBox Then
                    ScaleChildren(lc.Controls, px, py)
                End If
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            mSize = Size.Empty
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If mForm IsNot Nothing AndAlso mForm.IsHandleCreated Then mSize = mForm.ClientSize
        End Sub
    End Class
End Namespace
