' Declares the form's controls for an information panel, a web preview panel with navigation
' buttons and an address box, and menu items for language, import, refresh and moving entries.
' Nothing here runs on its own; each field stays Nothing until something assigns it. Because the
' class is Partial, these declarations merge with the other parts of the same form class at
' compile time.
Namespace StorURL.net
Partial Public Class StorURL
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' WithEvents lets methods of this class handle each control's events through Handles clauses,
    ''' and reassigning a field moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents btnBrowser As System.Windows.Forms.ToolBarButton
    Friend WithEvents panInfo As System.Windows.Forms.Panel
    Friend WithEvents panBrowser As System.Windows.Forms.Panel
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents lblSitePreview As System.Windows.Forms.Label
    Friend WithEvents mnuPreviewWindow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPreviewWindow2 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' This is a LinkLabel rather than a plain Label, so it raises LinkClicked.
    ''' </summary>
    Friend WithEvents lblInfoURL As System.Windows.Forms.LinkLabel
    Friend WithEvents lblInfoTitle As System.Windows.Forms.Label
    Friend WithEvents cmdWBBack As System.Windows.Forms.Button
    Friend WithEvents cmdWBNext As System.Windows.Forms.Button
    Friend WithEvents cmdWBRefresh As System.Windows.Forms.Button
    Friend WithEvents cmdWBStop As System.Windows.Forms.Button
    Friend WithEvents cmdWBGo As System.Windows.Forms.Button
    Friend WithEvents cboGoBox As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The WebBrowser control offers GoBack, GoForward, Refresh, Stop and Navigate.
    ''' </summary>
    Friend WithEvents wbPreview As System.Windows.Forms.WebBrowser
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents mnuViewPreview As System.Windows.Forms.MenuItem
    Friend WithEvents sep15 As System.Windows.Forms.MenuItem
	''' <summary>
	''' Typed as a TextBox, so it has TextBox members such as Multiline and ReadOnly.
	''' </summary>
	Friend WithEvents lblInfoDescription As System.Windows.Forms.TextBox
    Friend WithEvents mnuFloatingToolbar As System.Windows.Forms.MenuItem
    Friend WithEvents ilFavMenu As System.Windows.Forms.ImageList
    Friend WithEvents mnuLanguage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnglish As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFrench As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGerman As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpanish As System.Windows.Forms.MenuItem
    Friend WithEvents btnAbortScan As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopyURL As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportDB As System.Windows.Forms.MenuItem
    Friend WithEvents lSearchResultsStatus As System.Windows.Forms.Label
    Friend WithEvents btnFind As System.Windows.Forms.ToolBarButton
    Friend WithEvents mnuImportWizard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImportSingle As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRefreshCat As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' These two are Labels, not Buttons, so their clicks arrive through the Label Click event.
    ''' </summary>
    Friend WithEvents btnQSClear As System.Windows.Forms.Label
    Friend WithEvents cmdQSGo As System.Windows.Forms.Label
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSetDefaultCat As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoveTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoveToEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuImport As System.Windows.Forms.MenuItem
End Class
End Namespace
