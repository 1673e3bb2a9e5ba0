Namespace StorURL.net
''' <summary>
''' Closes only through cmdOk, which returns DialogResult.OK; there is no control box.
''' </summary>
Public Class BadLinkMsg

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

End Class
End Namespace
