Namespace StorURL.net
''' <summary>
''' The wait dialog of imports and exports. It stays open until the worker sets iamsafetoclose
''' and closes it with OK, or the user cancels.
''' </summary>
Public Class PleaseWait
    Inherits System.Windows.Forms.Form

    Friend WithEvents lCaption As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pbWait As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' Stays False while a worker runs; ImportWorkerDone sets it to True just before it sets
    ''' DialogResult, which is what lets FormClosing let the dialog close.
    ''' </summary>
    Public iamsafetoclose As Boolean = False

    Public Sub New()
        MyBase.New()
        Me.lCaption = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.pbWait = New System.Windows.Forms.ProgressBar
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lCaption.SetBounds(12, 12, 320, 20)
        Me.Label2.SetBounds(12, 36, 320, 20)
        Me.pbWait.SetBounds(12, 60, 320, 16)
        Me.pbWait.Style = ProgressBarStyle.Marquee
        Me.cmdCancel.SetBounds(257, 84, 75, 23)
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ClientSize = New System.Drawing.Size(344, 116)
        Me.Controls.AddRange(New Control() {Me.lCaption, Me.Label2, Me.pbWait, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        ' With no control box there is no title-bar close button, so the dialog ends only through
        ' cmdCancel or through the worker's completion handler.
        Me.ControlBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Please wait..."
    End Sub

    Private Sub PleaseWait_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' A close is refused unless iamsafetoclose is set or the result is Cancel from cmdCancel.
        ' For example, ImportWorkerDone sets Abort after a failed import, and the close still goes
        ' through only because the flag was set first.
        If Not iamsafetoclose And Me.DialogResult <> System.Windows.Forms.DialogResult.Cancel Then e.Cancel = True
    End Sub
End Class
End Namespace
