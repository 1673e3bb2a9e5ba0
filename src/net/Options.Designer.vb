Namespace StorURL.net
Partial Class Options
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

    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents panGeneral As System.Windows.Forms.Panel
    Friend WithEvents lblTitle00 As System.Windows.Forms.Label
    Friend WithEvents chkMinToTray As System.Windows.Forms.CheckBox
    Friend WithEvents panBrowser As System.Windows.Forms.Panel
    Friend WithEvents lblTitle01 As System.Windows.Forms.Label
    Friend WithEvents lblCaption00 As System.Windows.Forms.Label
    Friend WithEvents lblCaption01 As System.Windows.Forms.Label
    Friend WithEvents lblCaption02 As System.Windows.Forms.Label
    Friend WithEvents lblCaption03 As System.Windows.Forms.Label
    Friend WithEvents lblCaption04 As System.Windows.Forms.Label
    Friend WithEvents txtIEPath As System.Windows.Forms.TextBox
    Friend WithEvents txtFFPath As System.Windows.Forms.TextBox
    Friend WithEvents txtOpPath As System.Windows.Forms.TextBox
    Friend WithEvents txtMozPath As System.Windows.Forms.TextBox
    Friend WithEvents txtOtherPath As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseIE As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseFF As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseMoz As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseOp As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseOth As System.Windows.Forms.Button
    Friend WithEvents lblTitle02 As System.Windows.Forms.Label
    Friend WithEvents txtCSS As System.Windows.Forms.TextBox
    Friend WithEvents panHTML As System.Windows.Forms.Panel
    Friend WithEvents lblCaption06 As System.Windows.Forms.Label
    Friend WithEvents panPrivacy As System.Windows.Forms.Panel
    Friend WithEvents lblTitle03 As System.Windows.Forms.Label
    Friend WithEvents chkPassword As System.Windows.Forms.CheckBox
    Friend WithEvents lblCaption07 As System.Windows.Forms.Label
    Friend WithEvents lblCaption08 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtVerify As System.Windows.Forms.TextBox
    Friend WithEvents lblCheckBox As System.Windows.Forms.Label
    Friend WithEvents lstIndex As System.Windows.Forms.ListBox
    Friend WithEvents lblCaption09 As System.Windows.Forms.Label
    Friend WithEvents cboTransparency As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAutoDetect As System.Windows.Forms.Button
    Friend WithEvents gbQSResults As System.Windows.Forms.GroupBox
    Friend WithEvents lblQSResFG As System.Windows.Forms.Label
    Friend WithEvents lblQSBG As System.Windows.Forms.Label
    Friend WithEvents lblQSFC As System.Windows.Forms.Label
    Friend WithEvents lblQSResBG As System.Windows.Forms.Label
    Friend WithEvents btnChangeLang As System.Windows.Forms.Button
    Friend WithEvents lblLanguage As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents panOnline As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOnlinePassword As System.Windows.Forms.TextBox
    Friend WithEvents txtOnlineUser As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents chkSyncOnline As System.Windows.Forms.CheckBox
    Friend WithEvents gbSyncOnline As System.Windows.Forms.GroupBox
    Friend WithEvents cmdExternalEditor As System.Windows.Forms.Button
    Friend WithEvents cmdClassHelp As System.Windows.Forms.Button
    Friend WithEvents panLinkScanning As System.Windows.Forms.Panel
    Friend WithEvents numScanTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkRescanLinks As System.Windows.Forms.CheckBox
    Friend WithEvents chkLogLinkScans As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents tbUserAgent As System.Windows.Forms.ComboBox
    Friend WithEvents chkHideSuccess As System.Windows.Forms.CheckBox
    Friend WithEvents chkLargeFonts As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Options))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lstIndex = New System.Windows.Forms.ListBox
        Me.panGeneral = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnChangeLang = New System.Windows.Forms.Button
        Me.lblLanguage = New System.Windows.Forms.Label
        Me.gbQSResults = New System.Windows.Forms.GroupBox
        Me.lblQSResBG = New System.Windows.Forms.Label
        Me.lblQSResFG = New System.Windows.Forms.Label
        Me.lblQSBG = New System.Windows.Forms.Label
        Me.lblQSFC = New System.Windows.Forms.Label
        Me.chkLargeFonts = New System.Windows.Forms.CheckBox
        Me.cboTransparency = New System.Windows.Forms.ComboBox
        Me.lblCaption09 = New System.Windows.Forms.Label
        Me.chkMinToTray = New System.Windows.Forms.CheckBox
        Me.lblTitle00 = New System.Windows.Forms.Label
        Me.panBrowser = New System.Windows.Forms.Panel
        Me.cmdAutoDetect = New System.Windows.Forms.Button
        Me.cmdBrowseOth = New System.Windows.Forms.Button
        Me.cmdBrowseOp = New System.Windows.Forms.Button
        Me.cmdBrowseMoz = New System.Windows.Forms.Button
        Me.cmdBrowseFF = New System.Windows.Forms.Button
        Me.cmdBrowseIE = New System.Windows.Forms.Button
        Me.txtOtherPath = New System.Windows.Forms.TextBox
        Me.txtOpPath = New System.Windows.Forms.TextBox
        Me.txtMozPath = New System.Windows.Forms.TextBox
        Me.txtFFPath = New System.Windows.Forms.TextBox
        Me.txtIEPath = New System.Windows.Forms.TextBox
        Me.lblCaption04 = New System.Windows.Forms.Label
        Me.lblCaption03 = New System.Windows.Forms.Label
        Me.lblCaption02 = New System.Windows.Forms.Label
        Me.lblCaption01 = New System.Windows.Forms.Label
        Me.lblCaption00 = New System.Windows.Forms.Label
        Me.lblTitle01 = New System.Windows.Forms.Label
        Me.panHTML = New System.Windows.Forms.Panel
        Me.cmdClassHelp = New System.Windows.Forms.Button
        Me.cmdExternalEditor = New System.Windows.Forms.Button
        Me.lblCaption06 = New System.Windows.Forms.Label
        Me.txtCSS = New System.Windows.Forms.TextBox
        Me.lblTitle02 = New System.Windows.Forms.Label
        Me.panPrivacy = New System.Windows.Forms.Panel
        Me.lblCheckBox = New System.Windows.Forms.Label
        Me.txtVerify = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblCaption08 = New System.Windows.Forms.Label
        Me.lblCaption07 = New System.Windows.Forms.Label
        Me.chkPassword = New System.Windows.Forms.CheckBox
        Me.lblTitle03 = New System.Windows.Forms.Label
        Me.panOnline = New System.Windows.Forms.Panel
        Me.chkSyncOnline = New System.Windows.Forms.CheckBox
        Me.gbSyncOnline = New System.Windows.Forms.GroupBox
        Me.txtOnlinePassword = New System.Windows.Forms.TextBox
        Me.txtOnlineUser = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.lblUsername = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.panLinkScanning = New System.Windows.Forms.Panel
        Me.tbUserAgent = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkRescanLinks = New System.Windows.Forms.CheckBox
        Me.numScanTimeout = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkLogLinkScans = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkHideSuccess = New System.Windows.Forms.CheckBox
        Me.panGeneral.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.gbQSResults.SuspendLayout()
        Me.panBrowser.SuspendLayout()
        Me.panHTML.SuspendLayout()
        Me.panPrivacy.SuspendLayout()
        Me.panOnline.SuspendLayout()
        Me.gbSyncOnline.SuspendLayout()
        Me.panLinkScanning.SuspendLayout()
        CType(Me.numScanTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(292, 238)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(90, 26)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(388, 238)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(90, 26)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        '
        'lstIndex
        '
        Me.lstIndex.ItemHeight = 16
        Me.lstIndex.Items.AddRange(New Object() {"General", "Browser", "HTML Generation", "Privacy", "Link Scanning"})
        Me.lstIndex.Location = New System.Drawing.Point(4, 4)
        Me.lstIndex.Name = "lstIndex"
        Me.lstIndex.Size = New System.Drawing.Size(114, 228)
        Me.lstIndex.TabIndex = 2
        '
        'panGeneral
        '
        Me.panGeneral.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panGeneral.Controls.Add(Me.GroupBox1)
        Me.panGeneral.Controls.Add(Me.gbQSResults)
        Me.panGeneral.Controls.Add(Me.chkLargeFonts)
        Me.panGeneral.Controls.Add(Me.cboTransparency)
        Me.panGeneral.Controls.Add(Me.lblCaption09)
        Me.panGeneral.Controls.Add(Me.chkMinToTray)
        Me.panGeneral.Controls.Add(Me.lblTitle00)
        Me.panGeneral.Location = New System.Drawing.Point(126, 6)
        Me.panGeneral.Name = "panGeneral"
        Me.panGeneral.Size = New System.Drawing.Size(354, 226)
        Me.panGeneral.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnChangeLang)
        Me.GroupBox1.Controls.Add(Me.lblLanguage)
        Me.GroupBox1.Location = New System.Drawing.Point(184, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(161, 52)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Language"
        '
        'btnChangeLang
        '
        Me.btnChangeLang.Location = New System.Drawing.Point(78, 17)
        Me.btnChangeLang.Name = "btnChangeLang"
        Me.btnChangeLang.Size = New System.Drawing.Size(62, 24)
        Me.btnChangeLang.TabIndex = 16
        Me.btnChangeLang.Text = "Change"
        Me.btnChangeLang.UseVisualStyleBackColor = True
        '
        'lblLanguage
        '
        Me.lblLanguage.AutoSize = True
        Me.lblLanguage.Location = New System.Drawing.Point(6, 21)
        Me.lblLanguage.Name = "lblLanguage"
        Me.lblLanguage.Size = New System.Drawing.Size(51, 16)
        Me.lblLanguage.TabIndex = 15
        Me.lblLanguage.Text = "English"
        Me.lblLanguage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbQSResults
        '
        Me.gbQSResults.Controls.Add(Me.lblQSResBG)
        Me.gbQSResults.Controls.Add(Me.lblQSResFG)
        Me.gbQSResults.Controls.Add(Me.lblQSBG)
        Me.gbQSResults.Controls.Add(Me.lblQSFC)
        Me.gbQSResults.Location = New System.Drawing.Point(184, 92)
        Me.gbQSResults.Name = "gbQSResults"
        Me.gbQSResults.Size = New System.Drawing.Size(160, 67)
        Me.gbQSResults.TabIndex = 13
        Me.gbQSResults.TabStop = False
        Me.gbQSResults.Text = "Quick Search Results"
        '
        'lblQSResBG
        '
        Me.lblQSResBG.BackColor = System.Drawing.Color.LightSeaGreen
        Me.lblQSResBG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblQSResBG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblQSResBG.Location = New System.Drawing.Point(87, 39)
        Me.lblQSResBG.Name = "lblQSResBG"
        Me.lblQSResBG.Size = New System.Drawing.Size(43, 16)
        Me.lblQSResBG.TabIndex = 14
        '
        'lblQSResFG
        '
        Me.lblQSResFG.BackColor = System.Drawing.Color.White
        Me.lblQSResFG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblQSResFG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblQSResFG.ForeColor = System.Drawing.Color.White
        Me.lblQSResFG.Location = New System.Drawing.Point(87, 21)
        Me.lblQSResFG.Name = "lblQSResFG"
        Me.lblQSResFG.Size = New System.Drawing.Size(43, 16)
        Me.lblQSResFG.TabIndex = 13
        '
        'lblQSBG
        '
        Me.lblQSBG.AutoSize = True
        Me.lblQSBG.Location = New System.Drawing.Point(6, 41)
        Me.lblQSBG.Name = "lblQSBG"
        Me.lblQSBG.Size = New System.Drawing.Size(81, 16)
        Me.lblQSBG.TabIndex = 12
        Me.lblQSBG.Text = "Background:"
        '
        'lblQSFC
        '
        Me.lblQSFC.AutoSize = True
        Me.lblQSFC.Location = New System.Drawing.Point(6, 21)
        Me.lblQSFC.Name = "lblQSFC"
        Me.lblQSFC.Size = New System.Drawing.Size(77, 16)
        Me.lblQSFC.TabIndex = 11
        Me.lblQSFC.Text = "Foreground:"
        '
        'chkLargeFonts
        '
        Me.chkLargeFonts.Location = New System.Drawing.Point(4, 50)
        Me.chkLargeFonts.Name = "chkLargeFonts"
        Me.chkLargeFonts.Size = New System.Drawing.Size(174, 20)
        Me.chkLargeFonts.TabIndex = 10
        Me.chkLargeFonts.Text = "Use Large Fonts"
        '
        'cboTransparency
        '
        Me.cboTransparency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTransparency.Items.AddRange(New Object() {"100%", "80%", "60%", "40%", "20%"})
        Me.cboTransparency.Location = New System.Drawing.Point(25, 95)
        Me.cboTransparency.Name = "cboTransparency"
        Me.cboTransparency.Size = New System.Drawing.Size(75, 24)
        Me.cboTransparency.TabIndex = 8
        '
        'lblCaption09
        '
        Me.lblCaption09.Location = New System.Drawing.Point(12, 76)
        Me.lblCaption09.Name = "lblCaption09"
        Me.lblCaption09.Size = New System.Drawing.Size(140, 16)
        Me.lblCaption09.TabIndex = 7
        Me.lblCaption09.Text = "Startup Transparency:"
        '
        'chkMinToTray
        '
        Me.chkMinToTray.Location = New System.Drawing.Point(4, 28)
        Me.chkMinToTray.Name = "chkMinToTray"
        Me.chkMinToTray.Size = New System.Drawing.Size(174, 22)
        Me.chkMinToTray.TabIndex = 2
        Me.chkMinToTray.Text = "Minimize to System Tray"
        '
        'lblTitle00
        '
        Me.lblTitle00.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle00.BackColor = System.Drawing.Color.Gray
        Me.lblTitle00.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle00.ForeColor = System.Drawing.Color.White
        Me.lblTitle00.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle00.Name = "lblTitle00"
        Me.lblTitle00.Size = New System.Drawing.Size(350, 22)
        Me.lblTitle00.TabIndex = 1
        Me.lblTitle00.Text = "General Options"
        '
        'panBrowser
        '
        Me.panBrowser.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panBrowser.Controls.Add(Me.cmdAutoDetect)
        Me.panBrowser.Controls.Add(Me.cmdBrowseOth)
        Me.panBrowser.Controls.Add(Me.cmdBrowseOp)
        Me.panBrowser.Controls.Add(Me.cmdBrowseMoz)
        Me.panBrowser.Controls.Add(Me.cmdBrowseFF)
        Me.panBrowser.Controls.Add(Me.cmdBrowseIE)
        Me.panBrowser.Controls.Add(Me.txtOtherPath)
        Me.panBrowser.Controls.Add(Me.txtOpPath)
        Me.panBrowser.Controls.Add(Me.txtMozPath)
        Me.panBrowser.Controls.Add(Me.txtFFPath)
        Me.panBrowser.Controls.Add(Me.txtIEPath)
        Me.panBrowser.Controls.Add(Me.lblCaption04)
        Me.panBrowser.Controls.Add(Me.lblCaption03)
        Me.panBrowser.Controls.Add(Me.lblCaption02)
        Me.panBrowser.Controls.Add(Me.lblCaption01)
        Me.panBrowser.Controls.Add(Me.lblCaption00)
        Me.panBrowser.Controls.Add(Me.lblTitle01)
        Me.panBrowser.Location = New System.Drawing.Point(126, 6)
        Me.panBrowser.Name = "panBrowser"
        Me.panBrowser.Size = New System.Drawing.Size(354, 226)
        Me.panBrowser.TabIndex = 4
        Me.panBrowser.Visible = False
        '
        'cmdAutoDetect
        '
        Me.cmdAutoDetect.Location = New System.Drawing.Point(7, 193)
        Me.cmdAutoDetect.Name = "cmdAutoDetect"
        Me.cmdAutoDetect.Size = New System.Drawing.Size(111, 25)
        Me.cmdAutoDetect.TabIndex = 17
        Me.cmdAutoDetect.Text = "Auto Detect..."
        Me.cmdAutoDetect.UseVisualStyleBackColor = True
        '
        'cmdBrowseOth
        '
        Me.cmdBrowseOth.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseOth.Location = New System.Drawing.Point(320, 132)
        Me.cmdBrowseOth.Name = "cmdBrowseOth"
        Me.cmdBrowseOth.Size = New System.Drawing.Size(24, 22)
        Me.cmdBrowseOth.TabIndex = 16
        Me.cmdBrowseOth.Tag = "Other"
        Me.cmdBrowseOth.Text = "..."
        '
        'cmdBrowseOp
        '
        Me.cmdBrowseOp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseOp.Location = New System.Drawing.Point(320, 106)
        Me.cmdBrowseOp.Name = "cmdBrowseOp"
        Me.cmdBrowseOp.Size = New System.Drawing.Size(24, 22)
        Me.cmdBrowseOp.TabIndex = 15
        Me.cmdBrowseOp.Tag = "Opera"
        Me.cmdBrowseOp.Text = "..."
        '
        'cmdBrowseMoz
        '
        Me.cmdBrowseMoz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseMoz.Location = New System.Drawing.Point(320, 80)
        Me.cmdBrowseMoz.Name = "cmdBrowseMoz"
        Me.cmdBrowseMoz.Size = New System.Drawing.Size(24, 22)
        Me.cmdBrowseMoz.TabIndex = 14
        Me.cmdBrowseMoz.Tag = "Mozilla"
        Me.cmdBrowseMoz.Text = "..."
        '
        'cmdBrowseFF
        '
        Me.cmdBrowseFF.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseFF.Location = New System.Drawing.Point(320, 54)
        Me.cmdBrowseFF.Name = "cmdBrowseFF"
        Me.cmdBrowseFF.Size = New System.Drawing.Size(24, 22)
        Me.cmdBrowseFF.TabIndex = 13
        Me.cmdBrowseFF.Tag = "Firefox"
        Me.cmdBrowseFF.Text = "..."
        '
        'cmdBrowseIE
        '
        Me.cmdBrowseIE.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBrowseIE.Location = New System.Drawing.Point(320, 28)
        Me.cmdBrowseIE.Name = "cmdBrowseIE"
        Me.cmdBrowseIE.Size = New System.Drawing.Size(24, 22)
        Me.cmdBrowseIE.TabIndex = 12
        Me.cmdBrowseIE.Tag = "IE"
        Me.cmdBrowseIE.Text = "..."
        '
        'txtOtherPath
        '
        Me.txtOtherPath.BackColor = System.Drawing.Color.White
        Me.txtOtherPath.Location = New System.Drawing.Point(122, 132)
        Me.txtOtherPath.Name = "txtOtherPath"
        Me.txtOtherPath.ReadOnly = True
        Me.txtOtherPath.Size = New System.Drawing.Size(194, 22)
        Me.txtOtherPath.TabIndex = 11
        '
        'txtOpPath
        '
        Me.txtOpPath.BackColor = System.Drawing.Color.White
        Me.txtOpPath.Location = New System.Drawing.Point(122, 106)
        Me.txtOpPath.Name = "txtOpPath"
        Me.txtOpPath.ReadOnly = True
        Me.txtOpPath.Size = New System.Drawing.Size(194, 22)
        Me.txtOpPath.TabIndex = 10
        '
        'txtMozPath
        '
        Me.txtMozPath.BackColor = System.Drawing.Color.White
        Me.txtMozPath.Location = New System.Drawing.Point(122, 80)
        Me.txtMozPath.Name = "txtMozPath"
        Me.txtMozPath.ReadOnly = True
        Me.txtMozPath.Size = New System.Drawing.Size(194, 22)
        Me.txtMozPath.TabIndex = 9
        '
        'txtFFPath
        '
        Me.txtFFPath.BackColor = System.Drawing.Color.White
        Me.txtFFPath.Location = New System.Drawing.Point(122, 54)
        Me.txtFFPath.Name = "txtFFPath"
        Me.txtFFPath.ReadOnly = True
        Me.txtFFPath.Size = New System.Drawing.Size(194, 22)
        Me.txtFFPath.TabIndex = 8
        '
        'txtIEPath
        '
        Me.txtIEPath.BackColor = System.Drawing.Color.White
        Me.txtIEPath.Location = New System.Drawing.Point(122, 28)
        Me.txtIEPath.Name = "txtIEPath"
        Me.txtIEPath.ReadOnly = True
        Me.txtIEPath.Size = New System.Drawing.Size(194, 22)
        Me.txtIEPath.TabIndex = 7
        '
        'lblCaption04
        '
        Me.lblCaption04.Location = New System.Drawing.Point(6, 138)
        Me.lblCaption04.Name = "lblCaption04"
        Me.lblCaption04.Size = New System.Drawing.Size(112, 16)
        Me.lblCaption04.TabIndex = 6
        Me.lblCaption04.Text = "Other:"
        '
        'lblCaption03
        '
        Me.lblCaption03.Location = New System.Drawing.Point(6, 112)
        Me.lblCaption03.Name = "lblCaption03"
        Me.lblCaption03.Size = New System.Drawing.Size(112, 16)
        Me.lblCaption03.TabIndex = 5
        Me.lblCaption03.Text = "Opera:"
        '
        'lblCaption02
        '
        Me.lblCaption02.Location = New System.Drawing.Point(6, 86)
        Me.lblCaption02.Name = "lblCaption02"
        Me.lblCaption02.Size = New System.Drawing.Size(112, 16)
        Me.lblCaption02.TabIndex = 4
        Me.lblCaption02.Text = "Mozilla:"
        '
        'lblCaption01
        '
        Me.lblCaption01.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCaption01.Location = New System.Drawing.Point(6, 60)
        Me.lblCaption01.Name = "lblCaption01"
        Me.lblCaption01.Size = New System.Drawing.Size(112, 16)
        Me.lblCaption01.TabIndex = 3
        Me.lblCaption01.Text = "Firefox:"
        '
        'lblCaption00
        '
        Me.lblCaption00.Location = New System.Drawing.Point(6, 34)
        Me.lblCaption00.Name = "lblCaption00"
        Me.lblCaption00.Size = New System.Drawing.Size(112, 16)
        Me.lblCaption00.TabIndex = 2
        Me.lblCaption00.Text = "Internet Explorer:"
        '
        'lblTitle01
        '
        Me.lblTitle01.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle01.BackColor = System.Drawing.Color.Gray
        Me.lblTitle01.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle01.ForeColor = System.Drawing.Color.White
        Me.lblTitle01.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle01.Name = "lblTitle01"
        Me.lblTitle01.Size = New System.Drawing.Size(350, 22)
        Me.lblTitle01.TabIndex = 1
        Me.lblTitle01.Text = "Browser Options"
        '
        'panHTML
        '
        Me.panHTML.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panHTML.Controls.Add(Me.cmdClassHelp)
        Me.panHTML.Controls.Add(Me.cmdExternalEditor)
        Me.panHTML.Controls.Add(Me.lblCaption06)
        Me.panHTML.Controls.Add(Me.txtCSS)
        Me.panHTML.Controls.Add(Me.lblTitle02)
        Me.panHTML.Location = New System.Drawing.Point(126, 6)
        Me.panHTML.Name = "panHTML"
        Me.panHTML.Size = New System.Drawing.Size(354, 226)
        Me.panHTML.TabIndex = 5
        Me.panHTML.Visible = False
        '
        'cmdClassHelp
        '
        Me.cmdClassHelp.Location = New System.Drawing.Point(321, 193)
        Me.cmdClassHelp.Name = "cmdClassHelp"
        Me.cmdClassHelp.Size = New System.Drawing.Size(25, 23)
        Me.cmdClassHelp.TabIndex = 5
        Me.cmdClassHelp.Text = "?"
        Me.cmdClassHelp.UseVisualStyleBackColor = True
        '
        'cmdExternalEditor
        '
        Me.cmdExternalEditor.Location = New System.Drawing.Point(3, 193)
        Me.cmdExternalEditor.Name = "cmdExternalEditor"
        Me.cmdExternalEditor.Size = New System.Drawing.Size(114, 23)
        Me.cmdExternalEditor.TabIndex = 4
        Me.cmdExternalEditor.Text = "External Editor..."
        Me.cmdExternalEditor.UseVisualStyleBackColor = True
        '
        'lblCaption06
        '
        Me.lblCaption06.Location = New System.Drawing.Point(6, 26)
        Me.lblCaption06.Name = "lblCaption06"
        Me.lblCaption06.Size = New System.Drawing.Size(112, 16)
        Me.lblCaption06.TabIndex = 3
        Me.lblCaption06.Text = "Style Sheet:"
        '
        'txtCSS
        '
        Me.txtCSS.Location = New System.Drawing.Point(4, 44)
        Me.txtCSS.Multiline = True
        Me.txtCSS.Name = "txtCSS"
        Me.txtCSS.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCSS.Size = New System.Drawing.Size(342, 143)
        Me.txtCSS.TabIndex = 2
        '
        'lblTitle02
        '
        Me.lblTitle02.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle02.BackColor = System.Drawing.Color.Gray
        Me.lblTitle02.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle02.ForeColor = System.Drawing.Color.White
        Me.lblTitle02.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle02.Name = "lblTitle02"
        Me.lblTitle02.Size = New System.Drawing.Size(350, 22)
        Me.lblTitle02.TabIndex = 1
        Me.lblTitle02.Text = "HTML Generation"
        '
        'panPrivacy
        '
        Me.panPrivacy.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panPrivacy.Controls.Add(Me.lblCheckBox)
        Me.panPrivacy.Controls.Add(Me.txtVerify)
        Me.panPrivacy.Controls.Add(Me.txtPassword)
        Me.panPrivacy.Controls.Add(Me.lblCaption08)
        Me.panPrivacy.Controls.Add(Me.lblCaption07)
        Me.panPrivacy.Controls.Add(Me.chkPassword)
        Me.panPrivacy.Controls.Add(Me.lblTitle03)
        Me.panPrivacy.Location = New System.Drawing.Point(126, 6)
        Me.panPrivacy.Name = "panPrivacy"
        Me.panPrivacy.Size = New System.Drawing.Size(354, 226)
        Me.panPrivacy.TabIndex = 6
        Me.panPrivacy.Visible = False
        '
        'lblCheckBox
        '
        Me.lblCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.lblCheckBox.Image = CType(resources.GetObject("lblCheckBox.Image"), System.Drawing.Image)
        Me.lblCheckBox.Location = New System.Drawing.Point(264, 48)
        Me.lblCheckBox.Name = "lblCheckBox"
        Me.lblCheckBox.Size = New System.Drawing.Size(64, 64)
        Me.lblCheckBox.TabIndex = 8
        Me.lblCheckBox.Visible = False
        '
        'txtVerify
        '
        Me.txtVerify.Enabled = False
        Me.txtVerify.Location = New System.Drawing.Point(102, 90)
        Me.txtVerify.Name = "txtVerify"
        Me.txtVerify.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtVerify.Size = New System.Drawing.Size(146, 22)
        Me.txtVerify.TabIndex = 7
        '
        'txtPassword
        '
        Me.txtPassword.Enabled = False
        Me.txtPassword.Location = New System.Drawing.Point(102, 64)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(146, 22)
        Me.txtPassword.TabIndex = 6
        '
        'lblCaption08
        '
        Me.lblCaption08.Enabled = False
        Me.lblCaption08.Location = New System.Drawing.Point(18, 92)
        Me.lblCaption08.Name = "lblCaption08"
        Me.lblCaption08.Size = New System.Drawing.Size(78, 18)
        Me.lblCaption08.TabIndex = 5
        Me.lblCaption08.Text = "Verify:"
        '
        'lblCaption07
        '
        Me.lblCaption07.Enabled = False
        Me.lblCaption07.Location = New System.Drawing.Point(18, 66)
        Me.lblCaption07.Name = "lblCaption07"
        Me.lblCaption07.Size = New System.Drawing.Size(78, 18)
        Me.lblCaption07.TabIndex = 4
        Me.lblCaption07.Text = "Password:"
        '
        'chkPassword
        '
        Me.chkPassword.Location = New System.Drawing.Point(6, 28)
        Me.chkPassword.Name = "chkPassword"
        Me.chkPassword.Size = New System.Drawing.Size(202, 22)
        Me.chkPassword.TabIndex = 3
        Me.chkPassword.Text = "Password Protect Application"
        '
        'lblTitle03
        '
        Me.lblTitle03.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle03.BackColor = System.Drawing.Color.Gray
        Me.lblTitle03.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle03.ForeColor = System.Drawing.Color.White
        Me.lblTitle03.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle03.Name = "lblTitle03"
        Me.lblTitle03.Size = New System.Drawing.Size(350, 22)
        Me.lblTitle03.TabIndex = 1
        Me.lblTitle03.Text = "Privacy Options"
        '
        'panOnline
        '
        Me.panOnline.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panOnline.Controls.Add(Me.chkSyncOnline)
        Me.panOnline.Controls.Add(Me.gbSyncOnline)
        Me.panOnline.Controls.Add(Me.Label2)
        Me.panOnline.Location = New System.Drawing.Point(126, 6)
        Me.panOnline.Name = "panOnline"
        Me.panOnline.Size = New System.Drawing.Size(354, 226)
        Me.panOnline.TabIndex = 7
        Me.panOnline.Visible = False
        '
        'chkSyncOnline
        '
        Me.chkSyncOnline.AutoSize = True
        Me.chkSyncOnline.Location = New System.Drawing.Point(18, 27)
        Me.chkSyncOnline.Name = "chkSyncOnline"
        Me.chkSyncOnline.Size = New System.Drawing.Size(15, 14)
        Me.chkSyncOnline.TabIndex = 6
        Me.chkSyncOnline.UseVisualStyleBackColor = True
        '
        'gbSyncOnline
        '
        Me.gbSyncOnline.Controls.Add(Me.txtOnlinePassword)
        Me.gbSyncOnline.Controls.Add(Me.txtOnlineUser)
        Me.gbSyncOnline.Controls.Add(Me.lblPassword)
        Me.gbSyncOnline.Controls.Add(Me.lblUsername)
        Me.gbSyncOnline.Enabled = False
        Me.gbSyncOnline.Location = New System.Drawing.Point(6, 26)
        Me.gbSyncOnline.Name = "gbSyncOnline"
        Me.gbSyncOnline.Size = New System.Drawing.Size(338, 77)
        Me.gbSyncOnline.TabIndex = 6
        Me.gbSyncOnline.TabStop = False
        Me.gbSyncOnline.Text = "     Synchronize with StorURL Online"
        '
        'txtOnlinePassword
        '
        Me.txtOnlinePassword.Location = New System.Drawing.Point(86, 46)
        Me.txtOnlinePassword.Name = "txtOnlinePassword"
        Me.txtOnlinePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOnlinePassword.Size = New System.Drawing.Size(168, 22)
        Me.txtOnlinePassword.TabIndex = 5
        '
        'txtOnlineUser
        '
        Me.txtOnlineUser.Location = New System.Drawing.Point(86, 20)
        Me.txtOnlineUser.Name = "txtOnlineUser"
        Me.txtOnlineUser.Size = New System.Drawing.Size(168, 22)
        Me.txtOnlineUser.TabIndex = 4
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(9, 51)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(69, 16)
        Me.lblPassword.TabIndex = 3
        Me.lblPassword.Text = "Password:"
        '
        'lblUsername
        '
        Me.lblUsername.AutoSize = True
        Me.lblUsername.Location = New System.Drawing.Point(9, 25)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(71, 16)
        Me.lblUsername.TabIndex = 2
        Me.lblUsername.Text = "Username:"
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.BackColor = System.Drawing.Color.Gray
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(350, 22)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "StorURL Online Settings"
        '
        'panLinkScanning
        '
        Me.panLinkScanning.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panLinkScanning.Controls.Add(Me.chkHideSuccess)
        Me.panLinkScanning.Controls.Add(Me.tbUserAgent)
        Me.panLinkScanning.Controls.Add(Me.Label4)
        Me.panLinkScanning.Controls.Add(Me.chkRescanLinks)
        Me.panLinkScanning.Controls.Add(Me.numScanTimeout)
        Me.panLinkScanning.Controls.Add(Me.Label1)
        Me.panLinkScanning.Controls.Add(Me.chkLogLinkScans)
        Me.panLinkScanning.Controls.Add(Me.Label3)
        Me.panLinkScanning.Location = New System.Drawing.Point(126, 6)
        Me.panLinkScanning.Name = "panLinkScanning"
        Me.panLinkScanning.Size = New System.Drawing.Size(354, 226)
        Me.panLinkScanning.TabIndex = 8
        '
        'tbUserAgent
        '
        Me.tbUserAgent.DropDownWidth = 450
        Me.tbUserAgent.FormattingEnabled = True
        Me.tbUserAgent.Items.AddRange(New Object() {"StorURL Link Checking Utility %v (www.lantavia-software.com)", "Mozilla/5.0 (Windows; U; Windows NT 5.1) Gecko/20081217 Firefox/2.0.0.20", "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1)", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1)", "Opera/9.62 (Windows NT 5.1; U; en) Presto/2.1.1"})
        Me.tbUserAgent.Location = New System.Drawing.Point(9, 98)
        Me.tbUserAgent.Name = "tbUserAgent"
        Me.tbUserAgent.Size = New System.Drawing.Size(335, 24)
        Me.tbUserAgent.TabIndex = 28
        Me.tbUserAgent.Text = "StorURL Link Checking Utility %v (www.lantavia-software.com)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(206, 16)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "User Agent (%v = current version):"
        '
        'chkRescanLinks
        '
        Me.chkRescanLinks.AutoSize = True
        Me.chkRescanLinks.Location = New System.Drawing.Point(9, 53)
        Me.chkRescanLinks.Name = "chkRescanLinks"
        Me.chkRescanLinks.Size = New System.Drawing.Size(134, 20)
        Me.chkRescanLinks.TabIndex = 24
        Me.chkRescanLinks.Text = "Rescan good links"
        Me.chkRescanLinks.UseVisualStyleBackColor = True
        '
        'numScanTimeout
        '
        Me.numScanTimeout.Location = New System.Drawing.Point(190, 48)
        Me.numScanTimeout.Maximum = New Decimal(New Integer() {90000, 0, 0, 0})
        Me.numScanTimeout.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numScanTimeout.Name = "numScanTimeout"
        Me.numScanTimeout.Size = New System.Drawing.Size(134, 22)
        Me.numScanTimeout.TabIndex = 23
        Me.numScanTimeout.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(187, 30)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(141, 16)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Link scan timeout (ms)"
        '
        'chkLogLinkScans
        '
        Me.chkLogLinkScans.Location = New System.Drawing.Point(9, 30)
        Me.chkLogLinkScans.Name = "chkLogLinkScans"
        Me.chkLogLinkScans.Size = New System.Drawing.Size(174, 20)
        Me.chkLogLinkScans.TabIndex = 21
        Me.chkLogLinkScans.Text = "Log Link Scans"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Gray
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(350, 22)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Link Scanning Options"
        '
        'chkHideSuccess
        '
        Me.chkHideSuccess.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkHideSuccess.Location = New System.Drawing.Point(9, 131)
        Me.chkHideSuccess.Name = "chkHideSuccess"
        Me.chkHideSuccess.Size = New System.Drawing.Size(329, 36)
        Me.chkHideSuccess.TabIndex = 29
        Me.chkHideSuccess.Text = "If scan is successful, remove item temporarily from the list (until refreshing th" & _
            "e folder)"
        Me.chkHideSuccess.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkHideSuccess.UseVisualStyleBackColor = True
        '
        'Options
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(488, 274)
        Me.ControlBox = False
        Me.Controls.Add(Me.panLinkScanning)
        Me.Controls.Add(Me.lstIndex)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.panBrowser)
        Me.Controls.Add(Me.panPrivacy)
        Me.Controls.Add(Me.panOnline)
        Me.Controls.Add(Me.panHTML)
        Me.Controls.Add(Me.panGeneral)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "StorURL Options"
        Me.panGeneral.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbQSResults.ResumeLayout(False)
        Me.gbQSResults.PerformLayout()
        Me.panBrowser.ResumeLayout(False)
        Me.panBrowser.PerformLayout()
        Me.panHTML.ResumeLayout(False)
        Me.panHTML.PerformLayout()
        Me.panPrivacy.ResumeLayout(False)
        Me.panPrivacy.PerformLayout()
        Me.panOnline.ResumeLayout(False)
        Me.panOnline.PerformLayout()
        Me.gbSyncOnline.ResumeLayout(False)
        Me.gbSyncOnline.PerformLayout()
        Me.panLinkScanning.ResumeLayout(False)
        Me.panLinkScanning.PerformLayout()
        CType(Me.numScanTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
