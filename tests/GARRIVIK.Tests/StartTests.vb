Imports GARRIVIK

Public Class StartTests
    <Fact>
    Public Sub Start_ListsTheFoldersHoldingVideos_AndShowsTheTrialMessage()
        Dim root As String = Tree("a/x.mp4", "b/c/y.avi", "empty/readme.txt", "b/notes.txt")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 Assert.Equal({root, root & "/a", root & "/b", root & "/b/c"}, Items(main.ListBox1))
                 Assert.StartsWith("4 個資料夾內找到", main.lbListInfo.Text)
                 Assert.Contains(Messages, Function(m) m.Contains("試用期已過"))
             End Sub)
    End Sub
End Class
