Imports System.IO

Namespace StorURL.net
''' <summary>
''' The values the forms share: the main form, the profile, the options ReadOptions loads and the
''' small helpers the forms call.
''' </summary>
Public Module PublicStuff
    Public Enum BrowserTypes
        DefaultBrowser
        InternetExplorer
        Firefox
        Mozilla
        Opera
        Other
    End Enum

    Public mainForm As StorURL
    Public UserName As String = Environment.UserName
    Public asp As String = Application.StartupPath
    Public lf As String = vbCrLf

    Public IEPath, FFPath, MozPath, OpPath, OtherPath As String
    Public DefaultTransparency As Double = 1
    Public MinimizeToTray, KeepOnTop, LogScans, PasswordProtect, UseLargeFonts As Boolean
    Public RescanLinks, HideSuccess As Boolean
    Public Password As String = ""
    Public Language As String = "none"
    Public UserAgent As String = ""
    Public StyleSheet As String = ""
    Public QSForeColor As Color = Color.White
    Public QSBackColor As Color = Color.DarkGray
    Public ScanTimeout As Integer = 5000
    Public searchWindowWidth As Integer = 446
    Public searchWindowHeight As Integer = 415

    Public Function int2bool(ByVal input As Integer) As Boolean
        Return input <> 0
    End Function

    ''' <summary>
    ''' Reads a key of an INI file such as an Internet shortcut (.url); "" when the file, the
    ''' section or the key is missing.
    ''' </summary>
    Public Function ReadINI(ByVal section As String, ByVal key As String, ByVal file As String) As String
        If Not IO.File.Exists(file) Then Return ""
        Dim inSection As Boolean = False
        For Each line As String In IO.File.ReadAllLines(file)
            Dim t As String = line.Trim
            If t.StartsWith("[") Then
                inSection = String.Equals(t.Trim("["c, "]"c), section, StringComparison.OrdinalIgnoreCase)
            ElseIf inSection AndAlso t.Contains("=") AndAlso String.Equals(t.Substring(0, t.IndexOf("=")).Trim, key, StringComparison.OrdinalIgnoreCase) Then
                Return t.Substring(t.IndexOf("=") + 1).Trim
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' Sets a key of an INI file, adding the section, the key or the file where missing. Line
    ''' breaks in the value are written as spaces, since an INI value holds one line.
    ''' </summary>
    Public Sub WriteINI(ByVal section As String, ByVal key As String, ByVal value As String, ByVal file As String)
        Dim lines As New List(Of String)
        If IO.File.Exists(file) Then lines.AddRange(IO.File.ReadAllLines(file))
        Dim entry As String = key & "=" & value.Replace(vbCrLf, " ").Replace(vbLf, " ").Replace(vbCr, " ")
        Dim start As Integer = lines.FindIndex(Function(l) String.Equals(l.Trim, "[" & section & "]", StringComparison.OrdinalIgnoreCase))
        If start < 0 Then
            lines.Add("[" & section & "]")
            lines.Add(entry)
        Else
            Dim i As Integer = start + 1
            While i < lines.Count AndAlso Not lines(i).Trim.StartsWith("[")
                If lines(i).Contains("=") AndAlso String.Equals(lines(i).Substring(0, lines(i).IndexOf("=")).Trim, key, StringComparison.OrdinalIgnoreCase) Then
                    lines(i) = entry
                    IO.File.WriteAllLines(file, lines)
                    Return
                End If
                i += 1
            End While
            lines.Insert(i, entry)
        End If
        IO.File.WriteAllLines(file, lines)
    End Sub

    ''' <summary>
    ''' The user's Favorites folder; where the system names none (as under Mono), the Favorites
    ''' folder of the user's home.
    ''' </summary>
    Public Function FavoritesFolder() As String
        Dim fav As String = Environment.GetFolderPath(Environment.SpecialFolder.Favorites)
        If fav = "" Then fav = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Favorites")
        Return fav
    End Function

    ''' <summary>
    ''' The name with each character a file name may not hold replaced by "_".
    ''' </summary>
    Public Function SafeFileName(ByVal name As String) As String
        For Each c As Char In Path.GetInvalidFileNameChars.Concat("\/:*?""<>|".ToCharArray)
            name = name.Replace(c, "_"c)
        Next
        Return name
    End Function

    ''' <summary>
    ''' Shows the HTML text in a window of the given size, owned by the given form.
    ''' </summary>
    Public Sub InfoDisplayWindow(ByVal html As String, ByVal title As String, ByVal owner As Form, ByVal size As Size)
        Dim f As New Form
        f.Text = title
        f.Size = size
        f.StartPosition = FormStartPosition.CenterParent
        f.ShowInTaskbar = False
        Dim wb As New WebBrowser
        wb.Dock = DockStyle.Fill
        wb.DocumentText = html
        f.Controls.Add(wb)
        f.ShowDialog(owner)
        f.Dispose()
    End Sub
End Module
End Namespace
