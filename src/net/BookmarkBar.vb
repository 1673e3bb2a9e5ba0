' A small floating toolbar: right-dragging its button moves the window, any other button press
' drops the main form's favourites menu beneath it, and the close button hides it. Mouse-down
' stores the grab point in grabX and grabY, and each later move reads it.
Namespace StorURL.net
Public Class BookmarkBar
    Dim grabX, grabY As Integer
    Dim tt As ToolTip

    Private Sub BookmarkBar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tt = New ToolTip
        tt.ToolTipTitle = "StorURL Floating Toolbar Applet"
        tt.BackColor = Color.White
        tt.IsBalloon = True
        tt.ToolTipIcon = ToolTipIcon.Info
        tt.SetToolTip(cmdBtn, "Right click and drag to move toolbar, left click to open menu.")
        tt.SetToolTip(cmdClose, "Hide this applet.")
        Me.Height = 20
    End Sub

    Private Sub cmdBtn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBtn.MouseDown


        If e.Button = Windows.Forms.MouseButtons.Right Then
            grabX = e.X
            grabY = e.Y
            cmdBtn.Cursor = Cursors.SizeAll
        Else
            ' The menu opens at y = Me.Height, the 20 pixels set on load, so it appears just below
            ' the toolbar.
            PublicStuff.mainForm.favmenu.Show(cmdBtn, 0, Me.Height)
        End If

    End Sub

    Private Sub cmdBtn_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBtn.MouseMove

        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' Shifts the form by the pointer's offset from the grab point (grabX 10, e.X 15 moves
            ' it 5 pixels right); the button moves too, keeping the grabbed spot under the cursor.
            Me.Left -= (grabX - e.X)
            Me.Top -= (grabY - e.Y)
        End If
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Visible = False
        PublicStuff.mainForm.mnuFloatingToolbar.Checked = False
    End Sub

    Private Sub cmdBtn_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdBtn.MouseUp
        cmdBtn.Cursor = Cursors.Default
    End Sub
End Class
End Namespace
