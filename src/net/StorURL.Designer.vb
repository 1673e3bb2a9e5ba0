Imports System.Windows.Forms
#Region "Imports"
Imports System
#End Region
#Region "Form Design"
Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StorURL))
        Me.tvwMain = New System.Windows.Forms.TreeView
        Me.ilMain = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuSystem = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuNew = New System.Windows.Forms.MenuItem
        Me.mnuNewSite = New System.Windows.Forms.MenuItem
        Me.sep03 = New System.Windows.Forms.MenuItem
        Me.mnuNewMain = New System.Windows.Forms.MenuItem
        Me.mnuNewSub = New System.Windows.Forms.MenuItem
        Me.mnuImport = New System.Windows.Forms.MenuItem
        Me.mnuImportWizard = New System.Windows.Forms.MenuItem
        Me.mnuImportSingle = New System.Windows.Forms.MenuItem
        Me.mnuImpExp = New System.Windows.Forms.MenuItem
        Me.mnuExportIE = New System.Windows.Forms.MenuItem
        Me.mnuExportDB = New System.Windows.Forms.MenuItem
        Me.mnuExportSUOnline = New System.Windows.Forms.MenuItem
        Me.sep01 = New System.Windows.Forms.MenuItem
        Me.mnuGenHTML = New System.Windows.Forms.MenuItem
        Me.mnuGenHTMLCur = New System.Windows.Forms.MenuItem
        Me.mnuGenHTMLAll = New System.Windows.Forms.MenuItem
        Me.mnuBackupRestore = New System.Windows.Forms.MenuItem
        Me.mnuBackup = New System.Windows.Forms.MenuItem
        Me.mnuRestore = New System.Windows.Forms.MenuItem
        Me.sep02 = New System.Windows.Forms.MenuItem
        Me.mnuQuit = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuProperties = New System.Windows.Forms.MenuItem
        Me.sep05 = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.mnuCopy = New System.Windows.Forms.MenuItem
        Me.mnuPaste = New System.Windows.Forms.MenuItem
        Me.sep06 = New System.Windows.Forms.MenuItem
        Me.mnuRenameCategory = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.mnuFind = New System.Windows.Forms.MenuItem
        Me.mnuScan = New System.Windows.Forms.MenuItem
        Me.mnuScanSelected = New System.Windows.Forms.MenuItem
        Me.mnuScanAll = New System.Windows.Forms.MenuItem
        Me.mnuLogViewer = New System.Windows.Forms.MenuItem
        Me.sep07 = New System.Windows.Forms.MenuItem
        Me.mnuOptions = New System.Windows.Forms.MenuItem
        Me.mnuLanguage = New System.Windows.Forms.MenuItem
        Me.mnuEnglish = New System.Windows.Forms.MenuItem
        Me.mnuFrench = New System.Windows.Forms.MenuItem
        Me.mnuGerman = New System.Windows.Forms.MenuItem
        Me.mnuSpanish = New System.Windows.Forms.MenuItem
        Me.mnuEmail = New System.Windows.Forms.MenuItem
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuViewPreview = New System.Windows.Forms.MenuItem
        Me.mnuFloatingToolbar = New System.Windows.Forms.MenuItem
        Me.sep15 = New System.Windows.Forms.MenuItem
        Me.mnuOnTop = New System.Windows.Forms.MenuItem
        Me.mnuTransparency = New System.Windows.Forms.MenuItem
        Me.mnuTrans100 = New System.Windows.Forms.MenuItem
        Me.mnuTrans80 = New System.Windows.Forms.MenuItem
        Me.mnuTrans60 = New System.Windows.Forms.MenuItem
        Me.mnuTrans40 = New System.Windows.Forms.MenuItem
        Me.mnuTrans20 = New System.Windows.Forms.MenuItem
        Me.sep08 = New System.Windows.Forms.MenuItem
        Me.mnuRefreshCat = New System.Windows.Forms.MenuItem
        Me.mnuExpandAll = New System.Windows.Forms.MenuItem
        Me.mnuCollapseAll = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuContents = New System.Windows.Forms.MenuItem
        Me.sep09 = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.mnuRegister = New System.Windows.Forms.MenuItem
        Me.sep10 = New System.Windows.Forms.MenuItem
        Me.mnuUpdates = New System.Windows.Forms.MenuItem
        Me.mnuPopUp = New System.Windows.Forms.ContextMenu
        Me.mnuURLTitle = New System.Windows.Forms.MenuItem
        Me.mnuOpenDefault = New System.Windows.Forms.MenuItem
        Me.mnuPreviewWindow = New System.Windows.Forms.MenuItem
        Me.sep11 = New System.Windows.Forms.MenuItem
        Me.mnuIE = New System.Windows.Forms.MenuItem
        Me.mnuFF = New System.Windows.Forms.MenuItem
        Me.mnuMoz = New System.Windows.Forms.MenuItem
        Me.mnuOpera = New System.Windows.Forms.MenuItem
        Me.mnuOther = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuCopyURL = New System.Windows.Forms.MenuItem
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.btnNew = New System.Windows.Forms.ToolBarButton
        Me.mnuNewPopup = New System.Windows.Forms.ContextMenu
        Me.mnuPNewsite = New System.Windows.Forms.MenuItem
        Me.sep14 = New System.Windows.Forms.MenuItem
        Me.mnuPNewCat = New System.Windows.Forms.MenuItem
        Me.mnuPNewSub = New System.Windows.Forms.MenuItem
        Me.btnProperties = New System.Windows.Forms.ToolBarButton
        Me.btnOpenSite = New System.Windows.Forms.ToolBarButton
        Me.btnExport = New System.Windows.Forms.ToolBarButton
        Me.btnFind = New System.Windows.Forms.ToolBarButton
        Me.btnSEP1 = New System.Windows.Forms.ToolBarButton
        Me.btnDelete = New System.Windows.Forms.ToolBarButton
        Me.btnCopy = New System.Windows.Forms.ToolBarButton
        Me.btnPaste = New System.Windows.Forms.ToolBarButton
        Me.btnBrowser = New System.Windows.Forms.ToolBarButton
        Me.btnAbortScan = New System.Windows.Forms.ToolBarButton
        Me.ilToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.tvwPopup = New System.Windows.Forms.ContextMenu
        Me.tvwPopUpNew = New System.Windows.Forms.MenuItem
        Me.tvwPopupSite = New System.Windows.Forms.MenuItem
        Me.tvwPopUpSub = New System.Windows.Forms.MenuItem
        Me.tvwPopUpMain = New System.Windows.Forms.MenuItem
        Me.tvwPopUpRename = New System.Windows.Forms.MenuItem
        Me.tvwPopUpDel = New System.Windows.Forms.MenuItem
        Me.mnuRefresh = New System.Windows.Forms.MenuItem
        Me.sep12 = New System.Windows.Forms.MenuItem
        Me.tvwPopUpGenHTML = New System.Windows.Forms.MenuItem
        Me.mnuSitePopup = New System.Windows.Forms.ContextMenu
        Me.mnuOpenIn = New System.Windows.Forms.MenuItem
        Me.mnuPreviewWindow2 = New System.Windows.Forms.MenuItem
        Me.mnuIE2 = New System.Windows.Forms.MenuItem
        Me.mnuFF2 = New System.Windows.Forms.MenuItem
        Me.mnuMoz2 = New System.Windows.Forms.MenuItem
        Me.mnuOpera2 = New System.Windows.Forms.MenuItem
        Me.mnuOther2 = New System.Windows.Forms.MenuItem
        Me.mnuEditSite = New System.Windows.Forms.MenuItem
        Me.sep13 = New System.Windows.Forms.MenuItem
        Me.mnuCopySite = New System.Windows.Forms.MenuItem
        Me.mnuDeleteSite = New System.Windows.Forms.MenuItem
        Me.panCategories = New System.Windows.Forms.Panel
        Me.panData = New System.Windows.Forms.Panel
        Me.panBrowser = New System.Windows.Forms.Panel
        Me.wbPreview = New System.Windows.Forms.WebBrowser
        Me.cboGoBox = New System.Windows.Forms.ComboBox
        Me.cmdWBGo = New System.Windows.Forms.Button
        Me.cmdWBStop = New System.Windows.Forms.Button
        Me.cmdWBRefresh = New System.Windows.Forms.Button
        Me.cmdWBNext = New System.Windows.Forms.Button
        Me.cmdWBBack = New System.Windows.Forms.Button
        Me.lblSitePreview = New System.Windows.Forms.Label
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.panInfo = New System.Windows.Forms.Panel
        Me.lblInfoDescription = New System.Windows.Forms.TextBox
        Me.lblInfoURL = New System.Windows.Forms.LinkLabel
        Me.lblInfoTitle = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.panLstMain = New System.Windows.Forms.Panel
        Me.lstMain = New System.Windows.Forms.ListView
        Me.chName = New System.Windows.Forms.ColumnHeader
        Me.chURL = New System.Windows.Forms.ColumnHeader
        Me.chError = New System.Windows.Forms.ColumnHeader
        Me.panQuickSearch = New System.Windows.Forms.Panel
        Me.txtQuickSearch = New System.Windows.Forms.TextBox
        Me.lSearchResultsStatus = New System.Windows.Forms.Label
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.panMain = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.tray = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ss1 = New System.Windows.Forms.StatusStrip
        Me.statusMainLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.statusProgBar = New System.Windows.Forms.ToolStripProgressBar
        Me.statusPercentage = New System.Windows.Forms.ToolStripStatusLabel
        Me.ilFavMenu = New System.Windows.Forms.ImageList(Me.components)
        Me.btnQSClear = New System.Windows.Forms.Label
        Me.cmdQSGo = New System.Windows.Forms.Label
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuSetDefaultCat = New System.Windows.Forms.MenuItem
        Me.mnuMoveTo = New System.Windows.Forms.MenuItem
        Me.mnuMoveToEdit = New System.Windows.Forms.MenuItem
        Me.panCategories.SuspendLayout()
        Me.panData.SuspendLayout()
        Me.panBrowser.SuspendLayout()
        Me.panInfo.SuspendLayout()
        Me.panLstMain.SuspendLayout()
        Me.panQuickSearch.SuspendLayout()
        Me.panMain.SuspendLayout()
        Me.ss1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvwMain
        '
        Me.tvwMain.AllowDrop = True
        Me.tvwMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvwMain.HideSelection = False
        Me.tvwMain.ImageIndex = 0
        Me.tvwMain.ImageList = Me.ilMain
        Me.tvwMain.Location = New System.Drawing.Point(0, 0)
        Me.tvwMain.Name = "tvwMain"
        Me.tvwMain.SelectedImageIndex = 0
        Me.tvwMain.Size = New System.Drawing.Size(172, 443)
        Me.tvwMain.TabIndex = 0
        '
        'ilMain
        '
        Me.ilMain.ImageStream = CType(resources.GetObject("ilMain.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilMain.TransparentColor = System.Drawing.Color.Transparent
        Me.ilMain.Images.SetKeyName(0, "")
        Me.ilMain.Images.SetKeyName(1, "")
        Me.ilMain.Images.SetKeyName(2, "")
        Me.ilMain.Images.SetKeyName(3, "")
        '
        'MenuSystem
        '
        Me.MenuSystem.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuTools, Me.mnuView, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNew, Me.mnuImport, Me.mnuImpExp, Me.sep01, Me.mnuGenHTML, Me.mnuBackupRestore, Me.sep02, Me.mnuQuit})
        Me.mnuFile.Text = "File"
        '
        'mnuNew
        '
        Me.mnuNew.Index = 0
        Me.mnuNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNewSite, Me.sep03, Me.mnuNewMain, Me.mnuNewSub})
        Me.mnuNew.Text = "New"
        '
        'mnuNewSite
        '
        Me.mnuNewSite.Index = 0
        Me.mnuNewSite.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.mnuNewSite.Text = "Site"
        '
        'sep03
        '
        Me.sep03.Index = 1
        Me.sep03.Text = "-"
        '
        'mnuNewMain
        '
        Me.mnuNewMain.Index = 2
        Me.mnuNewMain.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftM
        Me.mnuNewMain.Text = "Main Category"
        '
        'mnuNewSub
        '
        Me.mnuNewSub.Index = 3
        Me.mnuNewSub.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftN
        Me.mnuNewSub.Text = "Sub Category"
        '
        'mnuImport
        '
        Me.mnuImport.Index = 1
        Me.mnuImport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuImportWizard, Me.mnuImportSingle})
        Me.mnuImport.Text = "Import..."
        '
        'mnuImportWizard
        '
        Me.mnuImportWizard.Index = 0
        Me.mnuImportWizard.Text = "Wizard..."
        '
        'mnuImportSingle
        '
        Me.mnuImportSingle.Index = 1
        Me.mnuImportSingle.Text = "Single File/Folder"
        '
        'mnuImpExp
        '
        Me.mnuImpExp.Index = 2
        Me.mnuImpExp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExportIE, Me.mnuExportDB, Me.mnuExportSUOnline})
        Me.mnuImpExp.Text = "Export..."
        '
        'mnuExportIE
        '
        Me.mnuExportIE.Enabled = False
        Me.mnuExportIE.Index = 0
        Me.mnuExportIE.Text = "Export Selected to Internet Explorer"
        '
        'mnuExportDB
        '
        Me.mnuExportDB.Index = 1
        Me.mnuExportDB.Text = "Export Entire Database to Internet Explorer"
        '
        'mnuExportSUOnline
        '
        Me.mnuExportSUOnline.Index = 2
        Me.mnuExportSUOnline.Text = "Export to StorURL Online"
        '
        'sep01
        '
        Me.sep01.Index = 3
        Me.sep01.Text = "-"
        '
        'mnuGenHTML
        '
        Me.mnuGenHTML.Index = 4
        Me.mnuGenHTML.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGenHTMLCur, Me.mnuGenHTMLAll})
        Me.mnuGenHTML.Text = "Generate HTML"
        '
        'mnuGenHTMLCur
        '
        Me.mnuGenHTMLCur.Index = 0
        Me.mnuGenHTMLCur.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.mnuGenHTMLCur.ShowShortcut = False
        Me.mnuGenHTMLCur.Text = "Current Category"
        '
        'mnuGenHTMLAll
        '
        Me.mnuGenHTMLAll.Index = 1
        Me.mnuGenHTMLAll.Text = "All Categories"
        '
        'mnuBackupRestore
        '
        Me.mnuBackupRestore.Index = 5
        Me.mnuBackupRestore.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuBackup, Me.mnuRestore})
        Me.mnuBackupRestore.Text = "Backup/Restore"
        '
        'mnuBackup
        '
        Me.mnuBackup.Index = 0
        Me.mnuBackup.Text = "Backup Current Database"
        '
        'mnuRestore
        '
        Me.mnuRestore.Index = 1
        Me.mnuRestore.Text = "Restore Database..."
        '
        'sep02
        '
        Me.sep02.Index = 6
        Me.sep02.Text = "-"
        '
        'mnuQuit
        '
        Me.mnuQuit.Index = 7
        Me.mnuQuit.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.mnuQuit.Text = "Quit"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuProperties, Me.sep05, Me.mnuDelete, Me.mnuCopy, Me.mnuPaste, Me.mnuMoveToEdit, Me.sep06, Me.mnuRenameCategory})
        Me.mnuEdit.Text = "Edit"
        '
        'mnuProperties
        '
        Me.mnuProperties.Index = 0
        Me.mnuProperties.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.mnuProperties.Text = "Edit Properties"
        '
        'sep05
        '
        Me.sep05.Index = 1
        Me.sep05.Text = "-"
        '
        'mnuDelete
        '
        Me.mnuDelete.Index = 2
        Me.mnuDelete.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.mnuDelete.Text = "Delete"
        '
        'mnuCopy
        '
        Me.mnuCopy.Index = 3
        Me.mnuCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnuCopy.Text = "Copy"
        '
        'mnuPaste
        '
        Me.mnuPaste.Enabled = False
        Me.mnuPaste.Index = 4
        Me.mnuPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.mnuPaste.Text = "Paste"
        '
        'sep06
        '
        Me.sep06.Index = 6
        Me.sep06.Text = "-"
        '
        'mnuRenameCategory
        '
        Me.mnuRenameCategory.Index = 7
        Me.mnuRenameCategory.Shortcut = System.Windows.Forms.Shortcut.F2
        Me.mnuRenameCategory.Text = "Rename Category"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 2
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFind, Me.mnuScan, Me.mnuLogViewer, Me.sep07, Me.mnuOptions, Me.mnuLanguage, Me.mnuEmail})
        Me.mnuTools.Text = "Tools"
        '
        'mnuFind
        '
        Me.mnuFind.Index = 0
        Me.mnuFind.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.mnuFind.Text = "Find..."
        '
        'mnuScan
        '
        Me.mnuScan.Index = 1
        Me.mnuScan.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuScanSelected, Me.mnuScanAll})
        Me.mnuScan.Text = "Scan Link"
        '
        'mnuScanSelected
        '
        Me.mnuScanSelected.Enabled = False
        Me.mnuScanSelected.Index = 0
        Me.mnuScanSelected.Shortcut = System.Windows.Forms.Shortcut.F7
        Me.mnuScanSelected.Text = "Selected Link"
        '
        'mnuScanAll
        '
        Me.mnuScanAll.Index = 1
        Me.mnuScanAll.Text = "All Links in Category"
        '
        'mnuLogViewer
        '
        Me.mnuLogViewer.Index = 2
        Me.mnuLogViewer.Text = "Scan Log Viewer"
        '
        'sep07
        '
        Me.sep07.Index = 3
        Me.sep07.Text = "-"
        '
        'mnuOptions
        '
        Me.mnuOptions.Index = 4
        Me.mnuOptions.Text = "Options"
        '
        'mnuLanguage
        '
        Me.mnuLanguage.Index = 5
        Me.mnuLanguage.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEnglish, Me.mnuFrench, Me.mnuGerman, Me.mnuSpanish})
        Me.mnuLanguage.Text = "Language"
        '
        'mnuEnglish
        '
        Me.mnuEnglish.Index = 0
        Me.mnuEnglish.Text = "English"
        '
        'mnuFrench
        '
        Me.mnuFrench.Index = 1
        Me.mnuFrench.Text = "French"
        Me.mnuFrench.Visible = False
        '
        'mnuGerman
        '
        Me.mnuGerman.Index = 2
        Me.mnuGerman.Text = "German"
        Me.mnuGerman.Visible = False
        '
        'mnuSpanish
        '
        Me.mnuSpanish.Index = 3
        Me.mnuSpanish.Text = "Spanish"
        '
        'mnuEmail
        '
        Me.mnuEmail.Enabled = False
        Me.mnuEmail.Index = 6
        Me.mnuEmail.Text = "E-Mail Link"
        '
        'mnuView
        '
        Me.mnuView.Index = 3
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewPreview, Me.mnuFloatingToolbar, Me.sep15, Me.mnuOnTop, Me.mnuTransparency, Me.sep08, Me.mnuRefreshCat, Me.mnuExpandAll, Me.mnuCollapseAll})
        Me.mnuView.Text = "View"
        '
        'mnuViewPreview
        '
        Me.mnuViewPreview.Index = 0
        Me.mnuViewPreview.Text = "Preview Window"
        '
        'mnuFloatingToolbar
        '
        Me.mnuFloatingToolbar.Index = 1
        Me.mnuFloatingToolbar.Text = "Floating Toolbar"
        '
        'sep15
        '
        Me.sep15.Index = 2
        Me.sep15.Text = "-"
        '
        'mnuOnTop
        '
        Me.mnuOnTop.Index = 3
        Me.mnuOnTop.Text = "Always on Top"
        '
        'mnuTransparency
        '
        Me.mnuTransparency.Index = 4
        Me.mnuTransparency.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTrans100, Me.mnuTrans80, Me.mnuTrans60, Me.mnuTrans40, Me.mnuTrans20})
        Me.mnuTransparency.Text = "Transparency"
        '
        'mnuTrans100
        '
        Me.mnuTrans100.Index = 0
        Me.mnuTrans100.Text = "100%"
        '
        'mnuTrans80
        '
        Me.mnuTrans80.Index = 1
        Me.mnuTrans80.Text = "80%"
        '
        'mnuTrans60
        '
        Me.mnuTrans60.Index = 2
        Me.mnuTrans60.Text = "60%"
        '
        'mnuTrans40
        '
        Me.mnuTrans40.Index = 3
        Me.mnuTrans40.Text = "40%"
        '
        'mnuTrans20
        '
        Me.mnuTrans20.Index = 4
        Me.mnuTrans20.Text = "20%"
        '
        'sep08
        '
        Me.sep08.Index = 5
        Me.sep08.Text = "-"
        '
        'mnuRefreshCat
        '
        Me.mnuRefreshCat.Index = 6
        Me.mnuRefreshCat.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuRefreshCat.Text = "Refresh Category..."
        '
        'mnuExpandAll
        '
        Me.mnuExpandAll.Index = 7
        Me.mnuExpandAll.Text = "Expand All"
        '
        'mnuCollapseAll
        '
        Me.mnuCollapseAll.Index = 8
        Me.mnuCollapseAll.Text = "Collapse All"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 4
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuContents, Me.sep09, Me.mnuAbout, Me.mnuRegister, Me.sep10, Me.mnuUpdates})
        Me.mnuHelp.Text = "Help"
        '
        'mnuContents
        '
        Me.mnuContents.Index = 0
        Me.mnuContents.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuContents.Text = "Contents"
        '
        'sep09
        '
        Me.sep09.Index = 1
        Me.sep09.Text = "-"
        '
        'mnuAbout
        '
        Me.mnuAbout.Index = 2
        Me.mnuAbout.Text = "About StorURL"
        '
        'mnuRegister
        '
        Me.mnuRegister.Index = 3
        Me.mnuRegister.Text = "Register"
        Me.mnuRegister.Visible = False
        '
        'sep10
        '
        Me.sep10.Index = 4
        Me.sep10.Text = "-"
        '
        'mnuUpdates
        '
        Me.mnuUpdates.Index = 5
        Me.mnuUpdates.Text = "Check for Updates"
        '
        'mnuPopUp
        '
        Me.mnuPopUp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuURLTitle, Me.mnuOpenDefault, Me.mnuPreviewWindow, Me.sep11, Me.mnuIE, Me.mnuFF, Me.mnuMoz, Me.mnuOpera, Me.mnuOther, Me.MenuItem1, Me.mnuCopyURL})
        '
        'mnuURLTitle
        '
        Me.mnuURLTitle.Enabled = False
        Me.mnuURLTitle.Index = 0
        Me.mnuURLTitle.OwnerDraw = True
        Me.mnuURLTitle.Text = "Open With"
        '
        'mnuOpenDefault
        '
        Me.mnuOpenDefault.DefaultItem = True
        Me.mnuOpenDefault.Index = 1
        Me.mnuOpenDefault.Text = "Default Browser"
        '
        'mnuPreviewWindow
        '
        Me.mnuPreviewWindow.Index = 2
        Me.mnuPreviewWindow.Text = "Preview Window"
        '
        'sep11
        '
        Me.sep11.Index = 3
        Me.sep11.Text = "-"
        '
        'mnuIE
        '
        Me.mnuIE.Enabled = False
        Me.mnuIE.Index = 4
        Me.mnuIE.Text = "Internet Explorer"
        '
        'mnuFF
        '
        Me.mnuFF.Enabled = False
        Me.mnuFF.Index = 5
        Me.mnuFF.Text = "Firefox"
        '
        'mnuMoz
        '
        Me.mnuMoz.Enabled = False
        Me.mnuMoz.Index = 6
        Me.mnuMoz.Text = "Mozilla"
        '
        'mnuOpera
        '
        Me.mnuOpera.Enabled = False
        Me.mnuOpera.Index = 7
        Me.mnuOpera.Text = "Opera"
        '
        'mnuOther
        '
        Me.mnuOther.Enabled = False
        Me.mnuOther.Index = 8
        Me.mnuOther.Text = "Other"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 9
        Me.MenuItem1.Text = "-"
        '
        'mnuCopyURL
        '
        Me.mnuCopyURL.Index = 10
        Me.mnuCopyURL.Text = "Copy URL to Clipboard"
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.btnNew, Me.btnProperties, Me.btnOpenSite, Me.btnExport, Me.btnFind, Me.btnSEP1, Me.btnDelete, Me.btnCopy, Me.btnPaste, Me.btnBrowser, Me.btnAbortScan})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(16, 16)
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ilToolbar
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(792, 28)
        Me.ToolBar1.TabIndex = 5
        '
        'btnNew
        '
        Me.btnNew.DropDownMenu = Me.mnuNewPopup
        Me.btnNew.ImageIndex = 0
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.btnNew.Tag = "New"
        Me.btnNew.ToolTipText = "New..."
        '
        'mnuNewPopup
        '
        Me.mnuNewPopup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPNewsite, Me.sep14, Me.mnuPNewCat, Me.mnuPNewSub})
        '
        'mnuPNewsite
        '
        Me.mnuPNewsite.Index = 0
        Me.mnuPNewsite.Text = "Site"
        '
        'sep14
        '
        Me.sep14.Index = 1
        Me.sep14.Text = "-"
        '
        'mnuPNewCat
        '
        Me.mnuPNewCat.Index = 2
        Me.mnuPNewCat.Text = "Main Category"
        '
        'mnuPNewSub
        '
        Me.mnuPNewSub.Index = 3
        Me.mnuPNewSub.Text = "Sub Category"
        '
        'btnProperties
        '
        Me.btnProperties.ImageIndex = 2
        Me.btnProperties.Name = "btnProperties"
        Me.btnProperties.Tag = "Properties"
        Me.btnProperties.ToolTipText = "Properties"
        '
        'btnOpenSite
        '
        Me.btnOpenSite.DropDownMenu = Me.mnuPopUp
        Me.btnOpenSite.Enabled = False
        Me.btnOpenSite.ImageIndex = 3
        Me.btnOpenSite.Name = "btnOpenSite"
        Me.btnOpenSite.Style = System.Windows.Forms.ToolBarButtonStyle.DropDownButton
        Me.btnOpenSite.Tag = "Open"
        Me.btnOpenSite.ToolTipText = "Open Site"
        '
        'btnExport
        '
        Me.btnExport.Enabled = False
        Me.btnExport.ImageIndex = 4
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Tag = "Export"
        Me.btnExport.ToolTipText = "Export to Internet Explorer"
        '
        'btnFind
        '
        Me.btnFind.ImageIndex = 10
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Tag = "Find"
        Me.btnFind.ToolTipText = "Find... (F3)"
        '
        'btnSEP1
        '
        Me.btnSEP1.Name = "btnSEP1"
        Me.btnSEP1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'btnDelete
        '
        Me.btnDelete.ImageIndex = 1
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Tag = "Delete"
        Me.btnDelete.ToolTipText = "Delete"
        '
        'btnCopy
        '
        Me.btnCopy.Enabled = False
        Me.btnCopy.ImageIndex = 5
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Tag = "Copy"
        Me.btnCopy.ToolTipText = "Copy Site"
        '
        'btnPaste
        '
        Me.btnPaste.Enabled = False
        Me.btnPaste.ImageIndex = 6
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Tag = "Paste"
        Me.btnPaste.ToolTipText = "Paste Site"
        '
        'btnBrowser
        '
        Me.btnBrowser.ImageIndex = 7
        Me.btnBrowser.Name = "btnBrowser"
        Me.btnBrowser.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.btnBrowser.Tag = "Browser"
        Me.btnBrowser.ToolTipText = "Preview Window"
        '
        'btnAbortScan
        '
        Me.btnAbortScan.ImageIndex = 8
        Me.btnAbortScan.Name = "btnAbortScan"
        Me.btnAbortScan.Tag = "AbortScan"
        Me.btnAbortScan.ToolTipText = "Abort the current link scan"
        Me.btnAbortScan.Visible = False
        '
        'ilToolbar
        '
        Me.ilToolbar.ImageStream = CType(resources.GetObject("ilToolbar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilToolbar.TransparentColor = System.Drawing.Color.Transparent
        Me.ilToolbar.Images.SetKeyName(0, "")
        Me.ilToolbar.Images.SetKeyName(1, "trash.png")
        Me.ilToolbar.Images.SetKeyName(2, "")
        Me.ilToolbar.Images.SetKeyName(3, "")
        Me.ilToolbar.Images.SetKeyName(4, "ie.png")
        Me.ilToolbar.Images.SetKeyName(5, "copy.gif")
        Me.ilToolbar.Images.SetKeyName(6, "paste.gif")
        Me.ilToolbar.Images.SetKeyName(7, "star.png")
        Me.ilToolbar.Images.SetKeyName(8, "x2.gif")
        Me.ilToolbar.Images.SetKeyName(9, "search.png")
        Me.ilToolbar.Images.SetKeyName(10, "advsearch.png")
        '
        'tvwPopup
        '
        Me.tvwPopup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.tvwPopUpNew, Me.tvwPopUpRename, Me.tvwPopUpDel, Me.mnuRefresh, Me.MenuItem2, Me.mnuSetDefaultCat, Me.sep12, Me.tvwPopUpGenHTML})
        '
        'tvwPopUpNew
        '
        Me.tvwPopUpNew.Index = 0
        Me.tvwPopUpNew.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.tvwPopupSite, Me.tvwPopUpSub, Me.tvwPopUpMain})
        Me.tvwPopUpNew.Text = "New"
        '
        'tvwPopupSite
        '
        Me.tvwPopupSite.Index = 0
        Me.tvwPopupSite.Text = "Site"
        '
        'tvwPopUpSub
        '
        Me.tvwPopUpSub.Index = 1
        Me.tvwPopUpSub.Text = "Sub Category"
        '
        'tvwPopUpMain
        '
        Me.tvwPopUpMain.Index = 2
        Me.tvwPopUpMain.Text = "Main Category"
        '
        'tvwPopUpRename
        '
        Me.tvwPopUpRename.Index = 1
        Me.tvwPopUpRename.Text = "Rename Category"
        '
        'tvwPopUpDel
        '
        Me.tvwPopUpDel.Index = 2
        Me.tvwPopUpDel.Text = "Delete"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Index = 3
        Me.mnuRefresh.Text = "Refresh..."
        '
        'sep12
        '
        Me.sep12.Index = 6
        Me.sep12.Text = "-"
        '
        'tvwPopUpGenHTML
        '
        Me.tvwPopUpGenHTML.Index = 7
        Me.tvwPopUpGenHTML.Text = "Generate Category HTML"
        '
        'mnuSitePopup
        '
        Me.mnuSitePopup.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenIn, Me.mnuEditSite, Me.sep13, Me.mnuCopySite, Me.mnuDeleteSite, Me.mnuMoveTo})
        '
        'mnuOpenIn
        '
        Me.mnuOpenIn.Index = 0
        Me.mnuOpenIn.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPreviewWindow2, Me.mnuIE2, Me.mnuFF2, Me.mnuMoz2, Me.mnuOpera2, Me.mnuOther2})
        Me.mnuOpenIn.Text = "Open in..."
        '
        'mnuPreviewWindow2
        '
        Me.mnuPreviewWindow2.Index = 0
        Me.mnuPreviewWindow2.Text = "Preview Window"
        '
        'mnuIE2
        '
        Me.mnuIE2.Enabled = False
        Me.mnuIE2.Index = 1
        Me.mnuIE2.Text = "Internet Explorer"
        '
        'mnuFF2
        '
        Me.mnuFF2.Enabled = False
        Me.mnuFF2.Index = 2
        Me.mnuFF2.Text = "Firefox"
        '
        'mnuMoz2
        '
        Me.mnuMoz2.Enabled = False
        Me.mnuMoz2.Index = 3
        Me.mnuMoz2.Text = "Mozilla"
        '
        'mnuOpera2
        '
        Me.mnuOpera2.Enabled = False
        Me.mnuOpera2.Index = 4
        Me.mnuOpera2.Text = "Opera"
        '
        'mnuOther2
        '
        Me.mnuOther2.Enabled = False
        Me.mnuOther2.Index = 5
        Me.mnuOther2.Text = "Other"
        '
        'mnuEditSite
        '
        Me.mnuEditSite.Index = 1
        Me.mnuEditSite.Text = "&Edit Properties"
        '
        'sep13
        '
        Me.sep13.Index = 2
        Me.sep13.Text = "-"
        '
        'mnuCopySite
        '
        Me.mnuCopySite.Index = 3
        Me.mnuCopySite.Text = "Copy"
        '
        'mnuDeleteSite
        '
        Me.mnuDeleteSite.Index = 4
        Me.mnuDeleteSite.Text = "Delete"
        '
        'panCategories
        '
        Me.panCategories.Controls.Add(Me.tvwMain)
        Me.panCategories.Dock = System.Windows.Forms.DockStyle.Left
        Me.panCategories.Location = New System.Drawing.Point(0, 0)
        Me.panCategories.Name = "panCategories"
        Me.panCategories.Size = New System.Drawing.Size(172, 443)
        Me.panCategories.TabIndex = 4
        '
        'panData
        '
        Me.panData.Controls.Add(Me.panBrowser)
        Me.panData.Controls.Add(Me.Splitter3)
        Me.panData.Controls.Add(Me.panInfo)
        Me.panData.Controls.Add(Me.Splitter2)
        Me.panData.Controls.Add(Me.panLstMain)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(176, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(616, 443)
        Me.panData.TabIndex = 5
        '
        'panBrowser
        '
        Me.panBrowser.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.panBrowser.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panBrowser.Controls.Add(Me.wbPreview)
        Me.panBrowser.Controls.Add(Me.cboGoBox)
        Me.panBrowser.Controls.Add(Me.cmdWBGo)
        Me.panBrowser.Controls.Add(Me.cmdWBStop)
        Me.panBrowser.Controls.Add(Me.cmdWBRefresh)
        Me.panBrowser.Controls.Add(Me.cmdWBNext)
        Me.panBrowser.Controls.Add(Me.cmdWBBack)
        Me.panBrowser.Controls.Add(Me.lblSitePreview)
        Me.panBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBrowser.Location = New System.Drawing.Point(0, 303)
        Me.panBrowser.Name = "panBrowser"
        Me.panBrowser.Size = New System.Drawing.Size(616, 140)
        Me.panBrowser.TabIndex = 2
        Me.panBrowser.Visible = False
        '
        'wbPreview
        '
        Me.wbPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbPreview.IsWebBrowserContextMenuEnabled = False
        Me.wbPreview.Location = New System.Drawing.Point(0, 30)
        Me.wbPreview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbPreview.Name = "wbPreview"
        Me.wbPreview.Size = New System.Drawing.Size(612, 106)
        Me.wbPreview.TabIndex = 11
        '
        'cboGoBox
        '
        Me.cboGoBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboGoBox.FormattingEnabled = True
        Me.cboGoBox.Location = New System.Drawing.Point(228, 3)
        Me.cboGoBox.Name = "cboGoBox"
        Me.cboGoBox.Size = New System.Drawing.Size(350, 24)
        Me.cboGoBox.TabIndex = 10
        '
        'cmdWBGo
        '
        Me.cmdWBGo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdWBGo.BackColor = System.Drawing.Color.Gray
        Me.cmdWBGo.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.cmdWBGo.FlatAppearance.BorderSize = 0
        Me.cmdWBGo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.cmdWBGo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.cmdWBGo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWBGo.Image = My.Resources.Resources.go
        Me.cmdWBGo.Location = New System.Drawing.Point(581, 0)
        Me.cmdWBGo.Name = "cmdWBGo"
        Me.cmdWBGo.Size = New System.Drawing.Size(28, 28)
        Me.cmdWBGo.TabIndex = 9
        Me.tt.SetToolTip(Me.cmdWBGo, "Go!")
        Me.cmdWBGo.UseVisualStyleBackColor = False
        '
        'cmdWBStop
        '
        Me.cmdWBStop.BackColor = System.Drawing.Color.Gray
        Me.cmdWBStop.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.cmdWBStop.FlatAppearance.BorderSize = 0
        Me.cmdWBStop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.cmdWBStop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.cmdWBStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWBStop.Image = My.Resources.Resources._stop
        Me.cmdWBStop.Location = New System.Drawing.Point(196, 0)
        Me.cmdWBStop.Name = "cmdWBStop"
        Me.cmdWBStop.Size = New System.Drawing.Size(28, 28)
        Me.cmdWBStop.TabIndex = 7
        Me.tt.SetToolTip(Me.cmdWBStop, "Stop")
        Me.cmdWBStop.UseVisualStyleBackColor = False
        '
        'cmdWBRefresh
        '
        Me.cmdWBRefresh.BackColor = System.Drawing.Color.Gray
        Me.cmdWBRefresh.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.cmdWBRefresh.FlatAppearance.BorderSize = 0
        Me.cmdWBRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.cmdWBRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.cmdWBRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWBRefresh.Image = My.Resources.Resources.refresh
        Me.cmdWBRefresh.Location = New System.Drawing.Point(167, 0)
        Me.cmdWBRefresh.Name = "cmdWBRefresh"
        Me.cmdWBRefresh.Size = New System.Drawing.Size(28, 28)
        Me.cmdWBRefresh.TabIndex = 6
        Me.tt.SetToolTip(Me.cmdWBRefresh, "Refresh")
        Me.cmdWBRefresh.UseVisualStyleBackColor = False
        '
        'cmdWBNext
        '
        Me.cmdWBNext.BackColor = System.Drawing.Color.Gray
        Me.cmdWBNext.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.cmdWBNext.FlatAppearance.BorderSize = 0
        Me.cmdWBNext.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.cmdWBNext.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.cmdWBNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWBNext.Image = My.Resources.Resources._next
        Me.cmdWBNext.Location = New System.Drawing.Point(134, 1)
        Me.cmdWBNext.Name = "cmdWBNext"
        Me.cmdWBNext.Size = New System.Drawing.Size(27, 27)
        Me.cmdWBNext.TabIndex = 1
        Me.tt.SetToolTip(Me.cmdWBNext, "Next")
        Me.cmdWBNext.UseVisualStyleBackColor = False
        '
        'cmdWBBack
        '
        Me.cmdWBBack.BackColor = System.Drawing.Color.Gray
        Me.cmdWBBack.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.cmdWBBack.FlatAppearance.BorderSize = 0
        Me.cmdWBBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.cmdWBBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer), CType(CType(144, Byte), Integer))
        Me.cmdWBBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdWBBack.Image = My.Resources.Resources.back
        Me.cmdWBBack.Location = New System.Drawing.Point(107, 1)
        Me.cmdWBBack.Name = "cmdWBBack"
        Me.cmdWBBack.Size = New System.Drawing.Size(27, 27)
        Me.cmdWBBack.TabIndex = 0
        Me.tt.SetToolTip(Me.cmdWBBack, "Back")
        Me.cmdWBBack.UseVisualStyleBackColor = False
        '
        'lblSitePreview
        '
        Me.lblSitePreview.BackColor = System.Drawing.Color.Gray
        Me.lblSitePreview.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSitePreview.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSitePreview.ForeColor = System.Drawing.Color.White
        Me.lblSitePreview.Location = New System.Drawing.Point(0, 0)
        Me.lblSitePreview.Name = "lblSitePreview"
        Me.lblSitePreview.Size = New System.Drawing.Size(612, 30)
        Me.lblSitePreview.TabIndex = 5
        Me.lblSitePreview.Text = "Site Preview:"
        Me.lblSitePreview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(0, 299)
        Me.Splitter3.MinExtra = 50
        Me.Splitter3.MinSize = 50
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(616, 4)
        Me.Splitter3.TabIndex = 5
        Me.Splitter3.TabStop = False
        '
        'panInfo
        '
        Me.panInfo.AutoScroll = True
        Me.panInfo.BackColor = System.Drawing.Color.White
        Me.panInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panInfo.Controls.Add(Me.lblInfoDescription)
        Me.panInfo.Controls.Add(Me.lblInfoURL)
        Me.panInfo.Controls.Add(Me.lblInfoTitle)
        Me.panInfo.Controls.Add(Me.lblInfo)
        Me.panInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.panInfo.Location = New System.Drawing.Point(0, 129)
        Me.panInfo.MinimumSize = New System.Drawing.Size(0, 50)
        Me.panInfo.Name = "panInfo"
        Me.panInfo.Size = New System.Drawing.Size(616, 170)
        Me.panInfo.TabIndex = 2
        '
        'lblInfoDescription
        '
        Me.lblInfoDescription.BackColor = System.Drawing.Color.White
        Me.lblInfoDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblInfoDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInfoDescription.Location = New System.Drawing.Point(0, 86)
        Me.lblInfoDescription.Multiline = True
        Me.lblInfoDescription.Name = "lblInfoDescription"
        Me.lblInfoDescription.ReadOnly = True
        Me.lblInfoDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.lblInfoDescription.Size = New System.Drawing.Size(612, 80)
        Me.lblInfoDescription.TabIndex = 11
        '
        'lblInfoURL
        '
        Me.lblInfoURL.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfoURL.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoURL.Location = New System.Drawing.Point(0, 60)
        Me.lblInfoURL.Name = "lblInfoURL"
        Me.lblInfoURL.Size = New System.Drawing.Size(612, 26)
        Me.lblInfoURL.TabIndex = 9
        '
        'lblInfoTitle
        '
        Me.lblInfoTitle.BackColor = System.Drawing.Color.White
        Me.lblInfoTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfoTitle.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfoTitle.Location = New System.Drawing.Point(0, 28)
        Me.lblInfoTitle.Name = "lblInfoTitle"
        Me.lblInfoTitle.Size = New System.Drawing.Size(612, 32)
        Me.lblInfoTitle.TabIndex = 8
        '
        'lblInfo
        '
        Me.lblInfo.BackColor = System.Drawing.Color.Gray
        Me.lblInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.White
        Me.lblInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(612, 28)
        Me.lblInfo.TabIndex = 4
        Me.lblInfo.Text = "Site Information:"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(0, 125)
        Me.Splitter2.MinSize = 128
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(616, 4)
        Me.Splitter2.TabIndex = 4
        Me.Splitter2.TabStop = False
        '
        'panLstMain
        '
        Me.panLstMain.Controls.Add(Me.lstMain)
        Me.panLstMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.panLstMain.Location = New System.Drawing.Point(0, 0)
        Me.panLstMain.Name = "panLstMain"
        Me.panLstMain.Size = New System.Drawing.Size(616, 125)
        Me.panLstMain.TabIndex = 3
        '
        'lstMain
        '
        Me.lstMain.AllowDrop = True
        Me.lstMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstMain.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chName, Me.chURL, Me.chError})
        Me.lstMain.FullRowSelect = True
        Me.lstMain.HideSelection = False
        Me.lstMain.Location = New System.Drawing.Point(0, 0)
        Me.lstMain.MultiSelect = False
        Me.lstMain.Name = "lstMain"
        Me.lstMain.ShowItemToolTips = True
        Me.lstMain.Size = New System.Drawing.Size(614, 124)
        Me.lstMain.SmallImageList = Me.ilMain
        Me.lstMain.TabIndex = 1
        Me.lstMain.UseCompatibleStateImageBehavior = False
        Me.lstMain.View = System.Windows.Forms.View.Details
        '
        'chName
        '
        Me.chName.Text = "Site Name"
        Me.chName.Width = 171
        '
        'chURL
        '
        Me.chURL.Text = "URL"
        Me.chURL.Width = 199
        '
        'chError
        '
        Me.chError.Text = "Error Message"
        Me.chError.Width = 80
        '
        'panQuickSearch
        '
        Me.panQuickSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panQuickSearch.Controls.Add(Me.txtQuickSearch)
        Me.panQuickSearch.Controls.Add(Me.btnQSClear)
        Me.panQuickSearch.Controls.Add(Me.lSearchResultsStatus)
        Me.panQuickSearch.Controls.Add(Me.cmdQSGo)
        Me.panQuickSearch.Location = New System.Drawing.Point(498, 3)
        Me.panQuickSearch.Name = "panQuickSearch"
        Me.panQuickSearch.Size = New System.Drawing.Size(292, 22)
        Me.panQuickSearch.TabIndex = 7
        '
        'txtQuickSearch
        '
        Me.txtQuickSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQuickSearch.Location = New System.Drawing.Point(75, 0)
        Me.txtQuickSearch.Name = "txtQuickSearch"
        Me.txtQuickSearch.Size = New System.Drawing.Size(161, 22)
        Me.txtQuickSearch.TabIndex = 14
        Me.txtQuickSearch.TabStop = False
        Me.txtQuickSearch.Text = "<Quick Search>"
        Me.tt.SetToolTip(Me.txtQuickSearch, resources.GetString("txtQuickSearch.ToolTip"))
        '
        'lSearchResultsStatus
        '
        Me.lSearchResultsStatus.Dock = System.Windows.Forms.DockStyle.Left
        Me.lSearchResultsStatus.Location = New System.Drawing.Point(0, 0)
        Me.lSearchResultsStatus.Name = "lSearchResultsStatus"
        Me.lSearchResultsStatus.Size = New System.Drawing.Size(75, 22)
        Me.lSearchResultsStatus.TabIndex = 8
        Me.lSearchResultsStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.panData)
        Me.panMain.Controls.Add(Me.Splitter1)
        Me.panMain.Controls.Add(Me.panCategories)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 28)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(792, 443)
        Me.panMain.TabIndex = 9
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(172, 0)
        Me.Splitter1.MinSize = 120
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(4, 443)
        Me.Splitter1.TabIndex = 6
        Me.Splitter1.TabStop = False
        '
        'tray
        '
        Me.tray.Icon = CType(resources.GetObject("tray.Icon"), System.Drawing.Icon)
        Me.tray.Text = "StorURL"
        '
        'ss1
        '
        Me.ss1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.statusMainLabel, Me.statusProgBar, Me.statusPercentage})
        Me.ss1.Location = New System.Drawing.Point(0, 471)
        Me.ss1.Name = "ss1"
        Me.ss1.Size = New System.Drawing.Size(792, 22)
        Me.ss1.TabIndex = 10
        '
        'statusMainLabel
        '
        Me.statusMainLabel.Name = "statusMainLabel"
        Me.statusMainLabel.Size = New System.Drawing.Size(617, 17)
        Me.statusMainLabel.Spring = True
        Me.statusMainLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'statusProgBar
        '
        Me.statusProgBar.Name = "statusProgBar"
        Me.statusProgBar.Size = New System.Drawing.Size(128, 16)
        Me.statusProgBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'statusPercentage
        '
        Me.statusPercentage.AutoSize = False
        Me.statusPercentage.Name = "statusPercentage"
        Me.statusPercentage.Size = New System.Drawing.Size(30, 17)
        '
        'ilFavMenu
        '
        Me.ilFavMenu.ImageStream = CType(resources.GetObject("ilFavMenu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilFavMenu.TransparentColor = System.Drawing.Color.Transparent
        Me.ilFavMenu.Images.SetKeyName(0, "folder-closed.gif")
        Me.ilFavMenu.Images.SetKeyName(1, "globe16.gif")
        '
        'btnQSClear
        '
        Me.btnQSClear.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnQSClear.ImageIndex = 8
        Me.btnQSClear.ImageList = Me.ilToolbar
        Me.btnQSClear.Location = New System.Drawing.Point(236, 0)
        Me.btnQSClear.Name = "btnQSClear"
        Me.btnQSClear.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.btnQSClear.Size = New System.Drawing.Size(28, 22)
        Me.btnQSClear.TabIndex = 17
        Me.tt.SetToolTip(Me.btnQSClear, "Clear the quick search results")
        Me.btnQSClear.Visible = False
        '
        'cmdQSGo
        '
        Me.cmdQSGo.Dock = System.Windows.Forms.DockStyle.Right
        Me.cmdQSGo.ImageIndex = 9
        Me.cmdQSGo.ImageList = Me.ilToolbar
        Me.cmdQSGo.Location = New System.Drawing.Point(264, 0)
        Me.cmdQSGo.Name = "cmdQSGo"
        Me.cmdQSGo.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.cmdQSGo.Size = New System.Drawing.Size(28, 22)
        Me.cmdQSGo.TabIndex = 18
        Me.tt.SetToolTip(Me.cmdQSGo, "Perform a quick search on this category")
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 4
        Me.MenuItem2.Text = "-"
        '
        'mnuSetDefaultCat
        '
        Me.mnuSetDefaultCat.Index = 5
        Me.mnuSetDefaultCat.Text = "Set as Default Category"
        '
        'mnuMoveTo
        '
        Me.mnuMoveTo.Enabled = False
        Me.mnuMoveTo.Index = 5
        Me.mnuMoveTo.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mnuMoveTo.Text = "Move to ..."
        '
        'mnuMoveToEdit
        '
        Me.mnuMoveToEdit.Enabled = False
        Me.mnuMoveToEdit.Index = 5
        Me.mnuMoveToEdit.Shortcut = System.Windows.Forms.Shortcut.Ins
        Me.mnuMoveToEdit.Text = "Move to ..."
        '
        'StorURL
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(792, 493)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panQuickSearch)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.ss1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Menu = Me.MenuSystem
        Me.MinimumSize = New System.Drawing.Size(580, 384)
        Me.Name = "StorURL"
        Me.Text = "StorURL"
        Me.panCategories.ResumeLayout(False)
        Me.panData.ResumeLayout(False)
        Me.panBrowser.ResumeLayout(False)
        Me.panInfo.ResumeLayout(False)
        Me.panInfo.PerformLayout()
        Me.panLstMain.ResumeLayout(False)
        Me.panQuickSearch.ResumeLayout(False)
        Me.panQuickSearch.PerformLayout()
        Me.panMain.ResumeLayout(False)
        Me.ss1.ResumeLayout(False)
        Me.ss1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
End Namespace
#End Region
