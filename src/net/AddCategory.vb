' Dialog for entering a new category title. On load it sets its caption, window title and Button1
' text for the language in PublicStuff.Language. As the title is typed, PublicStuff.int2bool turns
' the title's length into cmdOK's enabled state.
Namespace StorURL.net
Public Class AddCategory

    Private Sub txtTitle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTitle.KeyDown

    End Sub

    Private Sub AddCategory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only these four values are matched. With no Case Else, any other language leaves the
        ' designer's captions in place.
        Select Case PublicStuff.Language
            Case "English"
                LoadEnglish()
            Case "Spanish"
                LoadSpanish()
            Case "German"
                LoadGerman()
            Case "French"
                LoadFrench()
        End Select
    End Sub

    ''' <summary>
    ''' Each Load routine sets the same three captions; cmdOK's caption is left as designed.
    ''' </summary>
    Private Sub LoadEnglish()
        lblCaption00.Text = "Category Title:"
        Me.Text = "Add a new category"
        Button1.Text = "&Cancel"
    End Sub


    Private Sub LoadSpanish()
        lblCaption00.Text = "Título De la Categoría"
        Me.Text = "Agregue una nueva categoría"
        Button1.Text = "Cancelación"
    End Sub


    Private Sub LoadGerman()
        lblCaption00.Text = "Kategorie Titel"
        Me.Text = "Addieren Sie eine neue Kategorie"
        Button1.Text = "Löschen"
    End Sub


    Private Sub LoadFrench()
        lblCaption00.Text = "Titre De Catégorie"
        Me.Text = "Ajoutez une nouvelle catégorie"
        Button1.Text = "Annulation"
    End Sub

    Private Sub txtTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        cmdOK.Enabled = PublicStuff.int2bool(txtTitle.Text.Length)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

    End Sub
End Class
End Namespace
