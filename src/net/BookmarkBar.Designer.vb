Namespace StorURL.net
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BookmarkBar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdBtn = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdBtn
        '
        Me.cmdBtn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdBtn.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.cmdBtn.FlatAppearance.BorderSize = 0
        Me.cmdBtn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdBtn.Location = New System.Drawing.Point(0, 0)
        Me.cmdBtn.Name = "cmdBtn"
        Me.cmdBtn.Size = New System.Drawing.Size(115, 20)
        Me.cmdBtn.TabIndex = 0
        Me.cmdBtn.Text = "StorURL Menu"
        Me.cmdBtn.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdClose.FlatAppearance.BorderSize = 0
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdClose.Image = My.Resources.Resources.x2
        Me.cmdClose.Location = New System.Drawing.Point(115, 0)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(25, 20)
        Me.cmdClose.TabIndex = 1
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'BookmarkBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(140, 20)
        Me.Controls.Add(Me.cmdBtn)
        Me.Controls.Add(Me.cmdClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "BookmarkBar"
        Me.ShowInTaskbar = False
        Me.Text = "StorURL Bookmark Bar"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdBtn As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
End Namespace
