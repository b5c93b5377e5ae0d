Imports GARRIVIK

Public Class RenameTests
    ''' <summary>Answers every MyInputBox with the next answer (Nothing cancels) and records what it was filled with.</summary>
    Private Shared Function InputBoxes(ByVal filled As List(Of String), ByVal ParamArray answers As String()) As Func(Of Form, Boolean)
        ' Answers are used by position: the n-th MyInputBox gets answers(n - 1). Its prefilled
        ' text is recorded before being replaced.
        Return Function(dialog)
                   Dim box As MyInputBox = TryCast(dialog, MyInputBox)
                   If box Is Nothing Then Return False
                   filled.Add(box.Txt_TextEntry.Text)
                   ' A Nothing answer clicks Cancel, so no rename or search follows from that box.
                   If answers(filled.Count - 1) Is Nothing Then
                       box.Cancel_Button.PerformClick()
                   Else
                       box.Txt_TextEntry.Text = answers(filled.Count - 1)
                       box.OK_Button.PerformClick()
                   End If
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub Keyword_FollowsTheSuffixAndDashOptions_OrIsTheWholeName()
        Dim root As String = Tree("abc-123a title/x.mp4", "my film/y.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 Dim filled As New List(Of String)
                 Answer = InputBoxes(filled, Nothing, Nothing, Nothing, Nothing, Nothing)
                 main.ToolStripComboBox3.SelectedIndex = 1
                 main.ListBox1.SelectedItem = root & "/abc-123a title"
                 ' Each pair sets ToolStripComboBox1 and ToolStripComboBox2. The expected prefills
                 ' are (0,0) abc-123, (0,1) abc123, (1,0) abc-123a, (1,1) abc123a. So index 1 in
                 ' the first keeps the letter after the digits, and index 1 in the second drops
                 ' the dash.
                 For Each options As Integer() In {({0, 0}), ({0, 1}), ({1, 0}), ({1, 1})}
                     main.ToolStripComboBox1.SelectedIndex = options(0)
                     main.ToolStripComboBox2.SelectedIndex = options(1)
                     main.SearchByArzonToolStripMenuItem.PerformClick()
                 Next
                 main.ListBox1.SelectedItem = root & "/my film"
                 ' my film has no dash-and-digits part, so its box is filled with the whole folder
                 ' name.
                 main.SearchByYahooJapanToolStripMenuItem.PerformClick()
                 Assert.Equal({"abc-123", "abc123", "abc-123a", "abc123a", "my film"}, filled)
                 ' All five boxes were cancelled, so the folder keeps its name.
                 Assert.True(Directory.Exists(root & "/abc-123a title"))
             End Sub)
    End Sub

    <Fact>
    Public Sub Rename_NarrowsTheName_RenamesTheFolder_AndSelectsIt()
        Dim root As String = Tree("abc-123a title/x.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 Dim filled As New List(Of String)
                 ' The answer uses full-width letters, while the expected folder name has ordinary
                 ' ones. The rename narrows them before renaming.
                 Answer = InputBoxes(filled, "abc-123a ｎｅｗ ｔｉｔｌｅ")
                 main.ListBox1.SelectedItem = root & "/abc-123a title"
                 main.SearchByDMMToolStripMenuItem.PerformClick()
                 Assert.Equal({"abc-123a title"}, filled)
                 Assert.True(File.Exists(root & "/abc-123a new title/x.mp4"))
                 Assert.False(Directory.Exists(root & "/abc-123a title"))
                 ' After the rename, the new folder is listed and selected.
                 Assert.Equal(root & "/abc-123a new title", main.ListBox1.SelectedItem)
             End Sub)
    End Sub

    <Fact>
    Public Sub Rename_CancelledOrToATakenName_LeavesTheFolder()
        Dim root As String = Tree("abc-123/x.mp4", "def-456/y.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 ' The first box is cancelled. The second is answered with the name of the
                 ' existing folder def-456.
                 Answer = InputBoxes(New List(Of String), Nothing, "def-456")
                 main.ListBox1.SelectedItem = root & "/abc-123"
                 main.SearchByArzonToolStripMenuItem.PerformClick()
                 Dim shown As Integer = Messages.Count
                 main.SearchByArzonToolStripMenuItem.PerformClick()
                 ' Renaming onto a taken name shows at least one message, and both folders keep
                 ' their files.
                 Assert.True(Messages.Count > shown)
                 Assert.True(File.Exists(root & "/abc-123/x.mp4"))
                 Assert.True(File.Exists(root & "/def-456/y.mp4"))
             End Sub)
    End Sub
End Class
