Imports GARRIVIK

Public Class CopyTests
    <Fact>
    Public Sub DroppedFolder_IsCopiedIntoTheSelectedFolder_AndListed()
        Dim root As String = Tree("target/x.mp4")
        Dim source As String = Tree("film/sub/y.mp4", "film/cover.jpg")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 main.ListBox1.SelectedItem = root & "/target"
                 Dim drop As New DataObject(DataFormats.FileDrop, New String() {source & "/film"})
                 Raise(main, "ListBox1_DragDrop", main.ListBox1, New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                 Assert.Contains(Messages, Function(m) m.StartsWith("是否覆製"))
                 Assert.True(File.Exists(root & "/target/film/sub/y.mp4"))
                 Assert.True(File.Exists(root & "/target/film/cover.jpg"))
                 Assert.Equal(root & "/target/film", main.ListBox1.SelectedItem)
             End Sub)
    End Sub
End Class
