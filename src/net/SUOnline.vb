' Draws a black line along lblDoIt's bottom pixel row, stretching across the whole form width.
Namespace StorURL.net
Public Class SUOnline
    Private Sub lblDoIt_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblDoIt.Paint
        e.Graphics.DrawLine(Pens.Black, 0, Me.lblDoIt.Height - 1, Me.Width, Me.lblDoIt.Height - 1)
    End Sub
End Class
End Namespace
