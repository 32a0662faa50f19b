' Stand-in for DevComponents AdvTree (commercial, not to be had here): the Display namespace, here
' just the painter of the expand buttons and check boxes the tree draws.
Imports System.Drawing.Drawing2D

Namespace DevComponents.AdvTree.Display

    ''' <summary>
    ''' Draws tree glyphs with GDI+: a white, gray-outlined expand button whose vertical bar is left
    ''' out when expanded, and a check mark drawn only when checked.
    ''' </summary>
    Public NotInheritable Class NodePainter

        Private Sub New()
        End Sub

        ' A +/- button; "-" when expanded.
        Public Shared Sub DrawExpandButton(g As Graphics, r As Rectangle, expanded As Boolean, ellipse As Boolean)
            Dim oldMode = g.SmoothingMode
            g.SmoothingMode = SmoothingMode.AntiAlias
            If ellipse Then
                g.FillEllipse(Brushes.White, r)
                g.DrawEllipse(Pens.Gray, r)
            Else
                g.FillRectangle(Brushes.White, r)
                g.DrawRectangle(Pens.Gray, r)
            End If
            g.SmoothingMode = oldMode
            Dim cx = r.X + r.Width \ 2, cy = r.Y + r.Height \ 2
            g.DrawLine(Pens.Black, r.X + 3, cy, r.Right - 3, cy)
            If Not expanded Then g.DrawLine(Pens.Black, cx, r.Y + 3, cx, r.Bottom - 3)
        End Sub

        Public Shared Sub DrawCheckBox(g As Graphics, r As Rectangle, checked As Boolean, enabled As Boolean)
            g.FillRectangle(If(enabled, Brushes.White, SystemBrushes.Control), r)
            g.DrawRectangle(Pens.DimGray, r.X, r.Y, r.Width - 1, r.Height - 1)
            If Not checked Then Return
            Dim oldMode = g.SmoothingMode
            g.SmoothingMode = SmoothingMode.AntiAlias
            Using p As New Pen(If(enabled, Color.FromArgb(30, 30, 30), Color.Gray), 2)
                g.DrawLines(p, {New Point(r.X + 3, r.Y + r.Height \ 2), New Point(r.X + 5, r.Bottom - 4), New Point(r.Right - 3, r.Y + 3)})
            End Using
            g.SmoothingMode = oldMode
        End Sub

    End Class

End Namespace
