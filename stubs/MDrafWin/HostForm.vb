' Stand-in for the host CAD's main window: titled Caption, it lists the files opened and draws the entities.
Imports System.Drawing
Imports System.Windows.Forms

Public Class HostForm
    Inherits Form
    Private ReadOnly List As New ListBox With {.Dock = DockStyle.Left, .Width = 300}
    Private ReadOnly Sheet As New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.White}

    Public Sub New()
        Text = Host.Caption
        Size = New Size(800, 500)
        Controls.Add(Sheet)
        Controls.Add(List)
        AddHandler Sheet.Paint, Sub(s, e) Draw(e.Graphics, Sheet.ClientSize)
        ShowOpened()
    End Sub

    Public Sub ShowOpened()
        List.Items.Clear()
        List.Items.AddRange(Opened.Select(Function(f) If(f = "", "(new drawing)", f)).ToArray())
        Sheet.Invalidate()
    End Sub

    ''' <summary>Draws the entities (y up, 1 unit = 1 pixel, origin at the lower left).</summary>
    Friend Shared Sub Draw(g As Graphics, size As Size)
        g.TranslateTransform(0, size.Height) : g.ScaleTransform(1, -1)
        For Each e In Entities
            Dim p = e.P
            Select Case e.Kind
                Case "line" : g.DrawLine(Pens.Black, CSng(p(0)), CSng(p(1)), CSng(p(2)), CSng(p(3)))
                Case "circle" : g.DrawEllipse(Pens.Black, CSng(p(0) - p(2)), CSng(p(1) - p(2)), CSng(2 * p(2)), CSng(2 * p(2)))
                Case "arc" : g.DrawArc(Pens.Black, CSng(p(0) - p(2)), CSng(p(1) - p(2)), CSng(2 * p(2)), CSng(2 * p(2)), CSng(p(3)), CSng(((p(4) - p(3)) Mod 360 + 360) Mod 360))
            End Select
        Next
        g.ResetTransform()
        For Each e In Entities.Where(Function(t) t.Kind = "text")
            g.DrawString(e.Text, SystemFonts.DefaultFont, Brushes.Black, CSng(e.P(0)), CSng(size.Height - e.P(1)))
        Next
    End Sub
End Class
