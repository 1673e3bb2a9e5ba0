Namespace StorURL.net
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Import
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
        Me.cmdImport = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.optIE = New System.Windows.Forms.RadioButton
        Me.optFirefox = New System.Windows.Forms.RadioButton
        Me.optOpera = New System.Windows.Forms.RadioButton
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.optStorURL = New System.Windows.Forms.RadioButton
        Me.optSUOnline = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'cmdImport
        '
        Me.cmdImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdImport.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdImport.Location = New System.Drawing.Point(278, 195)
        Me.cmdImport.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdImport.Name = "cmdImport"
        Me.cmdImport.Size = New System.Drawing.Size(87, 28)
        Me.cmdImport.TabIndex = 10
        Me.cmdImport.Text = "&Import"
        Me.cmdImport.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(373, 41)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Import Bookmarks From"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'optIE
        '
        Me.optIE.AutoSize = True
        Me.optIE.Checked = True
        Me.optIE.Location = New System.Drawing.Point(40, 53)
        Me.optIE.Name = "optIE"
        Me.optIE.Size = New System.Drawing.Size(178, 20)
        Me.optIE.TabIndex = 12
        Me.optIE.TabStop = True
        Me.optIE.Text = "Microsoft Internet Explorer"
        Me.optIE.UseVisualStyleBackColor = True
        '
        'optFirefox
        '
        Me.optFirefox.AutoSize = True
        Me.optFirefox.Location = New System.Drawing.Point(40, 79)
        Me.optFirefox.Name = "optFirefox"
        Me.optFirefox.Size = New System.Drawing.Size(110, 20)
        Me.optFirefox.TabIndex = 13
        Me.optFirefox.Text = "Mozilla Firefox"
        Me.optFirefox.UseVisualStyleBackColor = True
        '
        'optOpera
        '
        Me.optOpera.AutoSize = True
        Me.optOpera.Location = New System.Drawing.Point(40, 105)
        Me.optOpera.Name = "optOpera"
        Me.optOpera.Size = New System.Drawing.Size(80, 20)
        Me.optOpera.TabIndex = 14
        Me.optOpera.Text = "Opera 6+"
        Me.optOpera.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(185, 195)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(87, 28)
        Me.cmdCancel.TabIndex = 15
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'optStorURL
        '
        Me.optStorURL.AutoSize = True
        Me.optStorURL.Location = New System.Drawing.Point(40, 131)
        Me.optStorURL.Name = "optStorURL"
        Me.optStorURL.Size = New System.Drawing.Size(212, 20)
        Me.optStorURL.TabIndex = 16
        Me.optStorURL.Text = "StorURL version 2.49 and earlier"
        Me.optStorURL.UseVisualStyleBackColor = True
        '
        'optSUOnline
        '
        Me.optSUOnline.AutoSize = True
        Me.optSUOnline.Location = New System.Drawing.Point(40, 157)
        Me.optSUOnline.Name = "optSUOnline"
        Me.optSUOnline.Size = New System.Drawing.Size(116, 20)
        Me.optSUOnline.TabIndex = 17
        Me.optSUOnline.Text = "StorURL Online"
        Me.optSUOnline.UseVisualStyleBackColor = True
        '
        'Import
        '
        Me.AcceptButton = Me.cmdImport
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(373, 232)
        Me.Controls.Add(Me.optSUOnline)
        Me.Controls.Add(Me.optStorURL)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.optOpera)
        Me.Controls.Add(Me.optFirefox)
        Me.Controls.Add(Me.optIE)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdImport)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Import"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import Bookmarks"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdImport As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optIE As System.Windows.Forms.RadioButton
    Friend WithEvents optFirefox As System.Windows.Forms.RadioButton
    Friend WithEvents optOpera As System.Windows.Forms.RadioButton
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents optStorURL As System.Windows.Forms.RadioButton
    Friend WithEvents optSUOnline As System.Windows.Forms.RadioButton
End Class
End Namespace
