' Sets the import dialog's captions at load from the language in PublicStuff.Language, and paints
' a black underline along the bottom edge of Label1.
Option Explicit On
Namespace StorURL.net
Public Class Import

    Private Sub Label1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label1.Paint
        ' Width here is the form's width, so the line spans at least the full label; Height - 1
        ' puts it on the label's last visible pixel row.
        e.Graphics.DrawLine(Pens.Black, 0, Label1.Height - 1, Width, Label1.Height - 1)
    End Sub

    Private Sub Import_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sLanguage As String = PublicStuff.Language
        Select Case sLanguage

            ' English keeps the designer captions, and so does any language not listed.
            Case "English"

            Case "French"
                Me.Text = "Signets d'importation"
                Label1.Text = "Signets d'importation de"
                cmdCancel.Text = "Annulation"
                cmdImport.Text = "Importation"
            ' German leaves cmdImport at its designer caption.
            Case "German"
                Label1.Text = "Importlieblinge"
                Me.Text = "Importlieblinge"
                cmdCancel.Text = "Löschen"
            Case "Spanish"
                Label1.Text = "Favoritos de la importación de"
                Me.Text = "Favoritos de la importación"
                cmdImport.Text = "Importación"
                cmdCancel.Text = "Cancelación"
        End Select


    End Sub
End Class
End Namespace
