Imports System.IO

Namespace StorURL.net
''' <summary>
''' Shows the link scan log (scanlog.txt) of the profile.
''' </summary>
Public Class LogViewer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' txtLog is added to Controls before cmdClose on purpose: docking is laid out from the last
    ''' control added back to the first, so cmdClose claims its strip at the bottom first and the
    ''' filled text box takes only the space left above it.
    ''' </summary>
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        Me.txtLog = New System.Windows.Forms.TextBox
        Me.cmdClose = New System.Windows.Forms.Button
        Me.txtLog.Multiline = True
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = ScrollBars.Both
        Me.txtLog.WordWrap = False
        Me.txtLog.Dock = DockStyle.Fill
        Me.cmdClose.Text = "Close"
        Me.cmdClose.Dock = DockStyle.Bottom
        ' Together with CancelButton below, this lets Escape close the viewer as well as the
        ' button.
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.cmdClose)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(560, 320)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "Scan Log Viewer"
    End Sub

    Private Sub LogViewer_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The log is read from the same profile folder under asp that the other forms use for
        ' UserName.
        Dim logPath As String = asp & "\Profiles\" & UserName & "\scanlog.txt"
        If File.Exists(logPath) Then
            txtLog.Text = File.ReadAllText(logPath)
        Else
            txtLog.Text = "No links have been logged yet."
        End If
        ' Select(0, 0) puts the caret at the start, so the box opens at the top of the log with no
        ' text selected.
        txtLog.Select(0, 0)
    End Sub
End Class
End Namespace
