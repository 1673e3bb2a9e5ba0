' Dialog for adding a site entry. Once the typed URL passes IsValidUrl, the retrieve button
' downloads the page and fills the title and description boxes from its title tag and its
' description and keywords meta tags. Save is enabled from the title's length through
' PublicStuff.int2bool. Enter in the title or URL box acts as Save while Save is enabled. Captions
' follow PublicStuff.Language when the form loads.
Imports System.Net
Imports System.Text.RegularExpressions
Namespace StorURL.net
Public Class AddSite

    Private Sub EnterPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTitle.KeyDown, txtURL.KeyDown
        ' The form sets no AcceptButton, so Enter in the title or URL box closes it with OK from
        ' here, as Save does while it is enabled.
        If e.KeyCode = Keys.Enter And cmdOK.Enabled Then Me.DialogResult = Windows.Forms.DialogResult.OK
        ' Ctrl+A in either box selects all text in whichever box raised the event.
        If e.Control And e.KeyCode = Keys.A Then CType(sender, TextBox).SelectAll()
    End Sub


    Private Sub cmdGetData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGetData.Click
        ' Download and all parsing share one Try, so a network failure or an exception while
        ' parsing an unexpected page shows the same not-available message. A title already set
        ' before a later step fails keeps its new text.
        Try
            Dim w As New WebClient()
            Dim webPage() As Byte = w.DownloadData(txtURL.Text)
            ' The bytes are always decoded as UTF-8, whatever encoding the page declares.
            Dim text As String = System.Text.Encoding.UTF8.GetString(webPage)
            Dim title As String = ParseTitle(text)
            txtTitle.Text = title
            ' Description and keywords are appended to what is already in the box, so retrieving
            ' twice adds a second block.
            txtDescription.Text = txtDescription.Text & vbCrLf & ParseDescription(text) & vbCrLf & vbCrLf
            txtDescription.Text = txtDescription.Text & "Keywords: " & ParseKeywords(text)
        Catch ex As Exception
            MessageBox.Show(txtURL.Text & " not available to download data. Please check the URL and try again.", "Page not found", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Positions are found on a lower-cased copy but the text is cut from the original, so the
    ''' title keeps its case. A missing tag makes IndexOf return -1, giving startCount 6 and the
    ''' default text. A title tag at index 0, 1 or 2 (startCount 7 to 9) is also treated as missing.
    ''' </summary>
    Private Function ParseTitle(ByVal data As String) As String
        'get the start of the title tag
        Dim startCount As Integer = data.ToLower.IndexOf("<title>") + 7
        'get ending tag
        Dim endCount As Integer = data.ToLower.IndexOf("</title>")
        'if no title, return a default text
        If startCount < 10 Then Return "no title available"
        Dim title As String = data.Substring(startCount, endCount - startCount)
        'get rid of those sneaky returns people leave...
        For i As Integer = 0 To 31
            ' Characters 0 to 31, such as tabs, carriage returns and line feeds, are removed
            ' anywhere in the title, not just trimmed from the ends.
            title = title.Replace(Chr(i), "")
        Next
        Return title
    End Function

    Private Function ParseDescription(ByVal data As String) As String
        ' The search text is 25 characters long, so adding 25 lands just past its trailing space.
        ' When the tag is absent, -1 + 25 gives 24, which the check below turns into n/a.
        Dim startCount As Integer = data.ToLower.IndexOf("<meta name=" & Chr(34) & "description" & Chr(34) & " ") + 25
        Dim endCount As Integer = data.ToLower.IndexOf(">", startCount)
        'if no description, return n/a
        If startCount < 27 Then Return "n/a"
        'trim the string down to only the meta tag
        Dim d As String = data.Substring(startCount, endCount - startCount)
        ' From here positions count within the tag text d. Adding 9 below skips content= plus its
        ' opening double quote, and the value ends at the next double quote.
        startCount = 0
        endCount = 0
        'find start and end of the data
        startCount = d.ToLower.IndexOf("content=") + 9
        endCount = d.ToLower.IndexOf(Chr(34), startCount)
        'and return it
        Return d.Substring(startCount, endCount - startCount)
    End Function

    Private Function ParseKeywords(ByVal data As String) As String
        ' Same scheme as ParseDescription: the search text is 22 characters, so a missing tag
        ' gives -1 + 22 = 21, below the threshold of 25.
        Dim startCount As Integer = data.ToLower.IndexOf("<meta name=" & Chr(34) & "keywords" & Chr(34) & " ") + 22
        Dim endCount As Integer = data.ToLower.IndexOf(">", startCount)
        'if no keywords, return n/a
        If startCount < 25 Then Return "n/a"
        'trim the string down to only the meta tag
        Dim d As String = data.Substring(startCount, endCount - startCount)
        startCount = 0
        endCount = 0
        'find start and end of the data
        startCount = d.ToLower.IndexOf("content=") + 9
        endCount = d.ToLower.IndexOf(Chr(34), startCount)
        'and return it
        Return d.Substring(startCount, endCount - startCount)
    End Function

    Private Sub txtURL_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtURL.TextChanged
        ' Retrieving is offered only for URLs that pass IsValidUrl.
        cmdGetData.Enabled = IsValidUrl(txtURL.Text)
    End Sub

    Private Function IsValidUrl(ByVal url As String) As Boolean
        Return Regex.IsMatch(url, "^(http|ftp|https)://[\w-]+(\.[\w-]+)*(:\d+)?([/?#].*)?$")
    End Function

    ''' <summary>
    ''' Each of the four Load routines sets the same six captions and is called only from
    ''' AddSite_Load.
    ''' </summary>
    Private Sub LoadEnglish()
        lblCaption00.Text = "Site Title:"
        lblCaption01.Text = "Site URL:"
        lblCaption02.Text = "Site Description:"
        cmdGetData.Text = "Retreive..."
        cmdOK.Text = "Save"
        Button1.Text = "Cancel"
    End Sub


    Private Sub LoadFrench()
        lblCaption00.Text = "Nom:"
        lblCaption01.Text = "URL:"
        lblCaption02.Text = "Description:"
        cmdGetData.Text = "Recherchez..."
        cmdOK.Text = "Économiser"
        Button1.Text = "Annulation"
    End Sub

    Private Sub LoadGerman()
        lblCaption00.Text = "Name:"
        lblCaption01.Text = "URL:"
        lblCaption02.Text = "Beschreibung:"
        cmdGetData.Text = "Holen sie zurück"
        cmdOK.Text = "Außer"
        Button1.Text = "Löschen"
    End Sub

    Private Sub LoadSpanish()
        lblCaption00.Text = "Nombre:"
        lblCaption01.Text = "URL:"
        lblCaption02.Text = "Descripción:"
        cmdGetData.Text = "Recupere..."
        cmdOK.Text = "Excepto"
        Button1.Text = "Cancelación"
    End Sub

    Private Sub AddSite_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Languages other than these four keep the designer captions.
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

    Private Sub txtTitle_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTitle.TextChanged
        cmdOK.Enabled = PublicStuff.int2bool(txtTitle.Text.Length)
    End Sub
End Class
End Namespace
