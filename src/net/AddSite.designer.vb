Namespace StorURL.net
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddSite
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lblCaption00 As System.Windows.Forms.Label
    Friend WithEvents lblCaption01 As System.Windows.Forms.Label
    Friend WithEvents lblCaption02 As System.Windows.Forms.Label
    Friend WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents cmdGetData As System.Windows.Forms.Button
    Friend WithEvents tt As System.Windows.Forms.ToolTip

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.lblCaption00 = New System.Windows.Forms.Label
        Me.lblCaption01 = New System.Windows.Forms.Label
        Me.lblCaption02 = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.cmdGetData = New System.Windows.Forms.Button
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Enabled = False
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(258, 162)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&Save"
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(166, 162)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "&Cancel"
        '
        'lblCaption00
        '
        Me.lblCaption00.Location = New System.Drawing.Point(8, 8)
        Me.lblCaption00.Name = "lblCaption00"
        Me.lblCaption00.Size = New System.Drawing.Size(64, 16)
        Me.lblCaption00.TabIndex = 2
        Me.lblCaption00.Text = "Site Title:"
        '
        'lblCaption01
        '
        Me.lblCaption01.Location = New System.Drawing.Point(8, 34)
        Me.lblCaption01.Name = "lblCaption01"
        Me.lblCaption01.Size = New System.Drawing.Size(64, 16)
        Me.lblCaption01.TabIndex = 3
        Me.lblCaption01.Text = "Site URL:"
        '
        'lblCaption02
        '
        Me.lblCaption02.Location = New System.Drawing.Point(8, 60)
        Me.lblCaption02.Name = "lblCaption02"
        Me.lblCaption02.Size = New System.Drawing.Size(108, 16)
        Me.lblCaption02.TabIndex = 4
        Me.lblCaption02.Text = "Site Description:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(76, 4)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(254, 22)
        Me.txtTitle.TabIndex = 0
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(76, 30)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(254, 22)
        Me.txtURL.TabIndex = 1
        Me.txtURL.Text = "http://"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(8, 80)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(324, 76)
        Me.txtDescription.TabIndex = 2
        '
        'cmdGetData
        '
        Me.cmdGetData.Enabled = False
        Me.cmdGetData.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdGetData.Location = New System.Drawing.Point(8, 162)
        Me.cmdGetData.Name = "cmdGetData"
        Me.cmdGetData.Size = New System.Drawing.Size(118, 23)
        Me.cmdGetData.TabIndex = 5
        Me.cmdGetData.Text = "Download..."
        Me.tt.SetToolTip(Me.cmdGetData, "Attempt to download the site's title, description and keywords automatically")
        '
        'AddSite
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(340, 192)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdGetData)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.txtTitle)
        Me.Controls.Add(Me.lblCaption02)
        Me.Controls.Add(Me.lblCaption01)
        Me.Controls.Add(Me.lblCaption00)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "AddSite"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add a Website"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
