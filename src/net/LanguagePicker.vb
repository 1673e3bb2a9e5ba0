' A dialog whose SelectedLanguage property reads and writes the combo box text, typed or chosen.
Namespace StorURL.net
Public Class LanguagePicker

    Public Property SelectedLanguage() As String
        Get
            Return CB_Language.Text
        End Get
        Set(ByVal value As String)
            CB_Language.Text = value
        End Set
    End Property

End Class
End Namespace
