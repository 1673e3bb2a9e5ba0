Namespace StorURL.net
Partial Class BadLinkMsg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents lblMain As System.Windows.Forms.Label
    Friend WithEvents lblBadIcon As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BadLinkMsg))
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.lblMain = New System.Windows.Forms.Label()
        Me.lblBadIcon = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOk.Location = New System.Drawing.Point(174, 120)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(102, 23)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "&OK"
        '
        'lblMain
        '
        Me.lblMain.Location = New System.Drawing.Point(77, 14)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(342, 70)
        Me.lblMain.TabIndex = 1
        Me.lblMain.Text = "The category of sites has been scanned. %n %e, which %w not available when requs" & _
    "ted by StorURL, %f been marked with the bad link icon. %i been marked for easy d" & _
    "eletion if you choose to do so."
        '
        'lblBadIcon
        '
        Me.lblBadIcon.Image = CType(resources.GetObject("lblBadIcon.Image"), System.Drawing.Image)
        Me.lblBadIcon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBadIcon.Location = New System.Drawing.Point(77, 88)
        Me.lblBadIcon.Name = "lblBadIcon"
        Me.lblBadIcon.Size = New System.Drawing.Size(92, 16)
        Me.lblBadIcon.TabIndex = 2
        Me.lblBadIcon.Text = "= Bad Link"
        Me.lblBadIcon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Image = CType(resources.GetObject("Label1.Image"), System.Drawing.Image)
        Me.Label1.Location = New System.Drawing.Point(21, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 32)
        Me.Label1.TabIndex = 3
        '
        'BadLinkMsg
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(440, 156)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblBadIcon)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.lblMain)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "BadLinkMsg"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bad Link Information"
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
