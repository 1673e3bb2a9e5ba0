Imports StorURL.net

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The VB tests' shared steps: an emptied profile of the running user beside the test assembly,
''' site files in it, the main form opened on it, and answers to the modal dialogs it shows.
''' </summary>
Public Module TestProfile
    Public ReadOnly Property ProfilePath As String
        Get
            Return Path.Combine(Application.StartupPath, "Profiles", Environment.UserName)
        End Get
    End Property

    ''' <summary>Empties the profile and the stored options (English, so no language picker).</summary>
    Public Sub Reset()
        If Directory.Exists(ProfilePath) Then Directory.Delete(ProfilePath, True)
        Directory.CreateDirectory(ProfilePath)
        Try
            DeleteSetting("StorURL", Environment.UserName)
        Catch ex As ArgumentException
        End Try
        SaveSetting("StorURL", Environment.UserName & "\General", "Language", "English")
    End Sub

    ''' <summary>Writes a site file in a category folder (made if missing) and returns its path.</summary>
    Public Function AddSiteFile(ByVal category As String, ByVal title As String, ByVal url As String, Optional ByVal description As String = "") As String
        Dim folder As String = Path.Combine(ProfilePath, category)
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, title)
        IO.File.WriteAllLines(file, {":" & title, ":" & url, ":" & description})
        Return file
    End Function

    ''' <summary>
    ''' Shows the main form as the program does, so that its Load runs; its background workers report
    ''' back on this thread, as on the program's (xunit's own context would send them to the pool).
    ''' </summary>
    Public Function OpenForm() As StorURL.net.StorURL
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim f As New StorURL.net.StorURL
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Public Function NodeByText(ByVal nodes As TreeNodeCollection, ByVal text As String) As TreeNode
        For Each tn As TreeNode In nodes
            If tn.Text = text Then Return tn
            Dim found As TreeNode = NodeByText(tn.Nodes, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs act on the first modal form of type T once it shows: the dialog that the code under
    ''' test opens next.
    ''' </summary>
    Public Sub OnDialog(Of T As Form)(ByVal act As Action(Of T))
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     If TypeOf f Is T AndAlso f.Visible AndAlso f.Modal AndAlso f.DialogResult = DialogResult.None Then
                                         tmr.Stop()
                                         tmr.Dispose()
                                         act(DirectCast(f, T))
                                         Return
                                     End If
                                 Next
                             End Sub
        tmr.Start()
    End Sub

    ''' <summary>Answers the next message box (or input box) with the given result.</summary>
    Public Sub AnswerMessageBox(ByVal result As DialogResult, Optional ByVal text As String = Nothing)
        OnDialog(Of Form)(Sub(f)
                              If text IsNot Nothing Then
                                  For Each c As Control In f.Controls
                                      If TypeOf c Is TextBox Then c.Text = text
                                  Next
                              End If
                              f.DialogResult = result
                          End Sub)
    End Sub
End Module
