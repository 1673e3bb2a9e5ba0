' Declares the menu fields of a Windows Forms form class: one ContextMenu and many MenuItem
' objects, each held in a Friend WithEvents field. Declaring them WithEvents lets methods of the
' class bind to their events with a Handles clause, and Friend access lets other code in the same
' assembly reach them. The fields are only declared here, so each one stays Nothing until an
' instance is assigned to it.
Namespace StorURL.net
Partial Public Class StorURL
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    ''' <summary>
    ''' Every field below follows the same pattern. When a WithEvents field is reassigned, Visual
    ''' Basic detaches Handles-bound handlers from the old object and attaches them to the new one,
    ''' so swapping an item keeps its handlers wired.
    ''' </summary>
    Friend WithEvents mnuNewSite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewSub As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewMain As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' The fields whose names begin with sep are ordinary MenuItem fields, and nothing in their
    ''' declarations sets them apart from the other items.
    ''' </summary>
    Friend WithEvents sep03 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGenHTML As System.Windows.Forms.MenuItem
    Friend WithEvents sep01 As System.Windows.Forms.MenuItem
    Friend WithEvents sep02 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExportIE As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackupRestore As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBackup As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRestore As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProperties As System.Windows.Forms.MenuItem
    Friend WithEvents sep06 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRenameCategory As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFind As System.Windows.Forms.MenuItem
    Friend WithEvents sep07 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOptions As System.Windows.Forms.MenuItem
    Friend WithEvents sep05 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScan As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOnTop As System.Windows.Forms.MenuItem
    Friend WithEvents sep08 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExpandAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCollapseAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContents As System.Windows.Forms.MenuItem
    Friend WithEvents sep09 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRegister As System.Windows.Forms.MenuItem
    Friend WithEvents sep10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUpdates As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGenHTMLCur As System.Windows.Forms.MenuItem
    Friend WithEvents mnuGenHTMLAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScanSelected As System.Windows.Forms.MenuItem
    Friend WithEvents mnuScanAll As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Unlike the other fields, this one is typed as a ContextMenu rather than a MenuItem, so it is
    ''' a separate menu that can hold its own items. Code that treats it as a MenuItem will not
    ''' compile.
    ''' </summary>
    Friend WithEvents mnuPopUp As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuOpenDefault As System.Windows.Forms.MenuItem
    Friend WithEvents sep11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuIE As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFF As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoz As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpera As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOther As System.Windows.Forms.MenuItem
    Friend WithEvents mnuURLTitle As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTransparency As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrans100 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrans80 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrans60 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrans40 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Reading any of these fields before it is assigned gives Nothing, so using its members at
    ''' that point throws a NullReferenceException.
    ''' </summary>
    Friend WithEvents mnuTrans20 As System.Windows.Forms.MenuItem

#End Region

End Class
End Namespace
