' Declares the main form's toolbar, context menus, layout panels, list columns, tray icon and
' status strip as fields of the partial form class. Each field is declared WithEvents, so methods
' elsewhere in the class can bind to its events through Handles clauses. The fields start as
' Nothing and can only be used, or raise events, once they have been assigned.
Imports System.ComponentModel
Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' These fields are Friend, so other code in the same assembly can reach them. WithEvents makes
    ''' each one a property, so assigning a new object moves any Handles-bound handlers from the old
    ''' object to the new one.
    ''' </summary>
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents btnNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents ilToolbar As System.Windows.Forms.ImageList
    Friend WithEvents btnDelete As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnProperties As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnOpenSite As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' This is a classic ContextMenu. Each of its MenuItem children is declared as a separate
    ''' field, so each item's Click can be handled by its own method.
    ''' </summary>
    Friend WithEvents mnuNewPopup As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuPNewsite As System.Windows.Forms.MenuItem
    Friend WithEvents sep14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPNewCat As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPNewSub As System.Windows.Forms.MenuItem
    Friend WithEvents mnuLogViewer As System.Windows.Forms.MenuItem
    Friend WithEvents tvwPopup As System.Windows.Forms.ContextMenu
    Friend WithEvents tvwPopUpNew As System.Windows.Forms.MenuItem
    Friend WithEvents tvwPopUpRename As System.Windows.Forms.MenuItem
    Friend WithEvents tvwPopupSite As System.Windows.Forms.MenuItem
    Friend WithEvents tvwPopUpSub As System.Windows.Forms.MenuItem
    Friend WithEvents tvwPopUpMain As System.Windows.Forms.MenuItem
    Friend WithEvents tvwPopUpDel As System.Windows.Forms.MenuItem
    Friend WithEvents tvwPopUpGenHTML As System.Windows.Forms.MenuItem
    Friend WithEvents sep12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEmail As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSitePopup As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuEditSite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopySite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDeleteSite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenIn As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIE2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFF2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoz2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpera2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOther2 As System.Windows.Forms.MenuItem
    Friend WithEvents sep13 As System.Windows.Forms.MenuItem
    Friend WithEvents btnExport As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnSEP1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnCopy As System.Windows.Forms.ToolBarButton
    Friend WithEvents btnPaste As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' A Splitter resizes the docked control that comes just before it in the docking order.
    ''' Changing the order in which these panels and splitters are added to their parent therefore
    ''' changes what each splitter resizes.
    ''' </summary>
    Friend WithEvents panCategories As System.Windows.Forms.Panel
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents panQuickSearch As System.Windows.Forms.Panel
    Friend WithEvents tt As System.Windows.Forms.ToolTip
    Friend WithEvents panMain As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents panLstMain As System.Windows.Forms.Panel
    ''' <summary>
    ''' These ColumnHeader objects live in a ListView's Columns collection, and their position in
    ''' that collection sets the order in which the columns are shown.
    ''' </summary>
    Friend WithEvents chName As System.Windows.Forms.ColumnHeader
    Friend WithEvents chURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents mnuExportSUOnline As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A NotifyIcon stays in the notification area until its Visible is set to False or it is
    ''' disposed.
    ''' </summary>
    Friend WithEvents tray As System.Windows.Forms.NotifyIcon
    ''' <summary>
    ''' The progress bar and labels are ToolStripItems, not Controls, so they sit in the strip's
    ''' Items collection rather than in a Controls collection.
    ''' </summary>
    Friend WithEvents ss1 As System.Windows.Forms.StatusStrip
    Friend WithEvents statusProgBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents statusPercentage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents statusMainLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chError As System.Windows.Forms.ColumnHeader

#End Region

End Class
End Namespace
