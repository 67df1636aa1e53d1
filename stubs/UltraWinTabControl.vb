' Stand-in for the vendor's tab control, written from Form1's calls: it paints a strip with each
' tab's Text across its top and shows the page of the selected tab under it.
Imports System.ComponentModel

Namespace Infragistics.Win.UltraWinTabControl

    Public Class UltraTab
        Public Property Text As String
        Public Property TabPage As UltraTabPageControl
    End Class

    Public Class UltraTabPageControl
        Inherits Panel
    End Class

    Public Class UltraTabSharedControlsPage
        Inherits Panel
    End Class

    Public Class UltraTabControl
        Inherits Control
        Implements ISupportInitialize

        Private Const StripHeight = 22, TabWidth = 60
        Private selected As UltraTab
        Public Property SharedControlsPage As UltraTabSharedControlsPage
        Public ReadOnly Property Tabs As New List(Of UltraTab)

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ' The Designer adds the tabs before EndInit; the first one is selected at start.
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            SelectTab(Tabs(0))
        End Sub

        Private Sub SelectTab(tab As UltraTab)
            selected = tab
            For Each t In Tabs
                t.TabPage.Visible = t Is tab
            Next
            tab.TabPage.SetBounds(1, StripHeight + 1, Width - 4, Height - StripHeight - 4)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, StripHeight, Width - 1, Height - StripHeight - 1)
            For i = 0 To Tabs.Count - 1
                Dim strip As New Rectangle(i * TabWidth + 2, 2, TabWidth - 2, StripHeight - 2)
                e.Graphics.FillRectangle(If(Tabs(i) Is selected, SystemBrushes.Window, SystemBrushes.Control), strip)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, strip)
                TextRenderer.DrawText(e.Graphics, Tabs(i).Text, Font, strip, ForeColor)
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim i = (e.X - 2) \ TabWidth
            If e.Y < StripHeight AndAlso i < Tabs.Count Then SelectTab(Tabs(i))
        End Sub

    End Class

End Namespace
