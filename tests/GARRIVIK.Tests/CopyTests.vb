Imports GARRIVIK

Public Class CopyTests
    ''' <summary>Selects a listed folder and drops another folder on the list, as a drag and drop does.</summary>
    Private Shared Sub DropOn(ByVal main As Form1, ByVal selected As String, ByVal folder As String)
        main.ListBox1.SelectedItem = selected
        Dim drop As New DataObject(DataFormats.FileDrop, New String() {folder})
        ' ListBox1_DragDrop is private to Form1, so it is called through reflection. The event
        ' args carry the folder as FileDrop data, with Copy both allowed and requested.
        Raise(main, "ListBox1_DragDrop", main.ListBox1, New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    <Fact>
    Public Sub DroppedFolder_IsCopiedIntoTheSelectedFolder_AndListed()
        Dim root As String = Tree("target/x.mp4")
        Dim source As String = Tree("film/sub/y.mp4", "film/cover.jpg")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 DropOn(main, root & "/target", source & "/film")
                 ' The dialog timer answers this confirmation with Yes, which lets the copy go
                 ' ahead.
                 Assert.Contains(Messages, Function(m) m.StartsWith("是否覆製"))
                 Assert.True(File.Exists(root & "/target/film/sub/y.mp4"))
                 Assert.True(File.Exists(root & "/target/film/cover.jpg"))
                 ' The copied folder is listed and selected after the copy.
                 Assert.Equal(root & "/target/film", main.ListBox1.SelectedItem)
             End Sub)
    End Sub

    <Fact>
    Public Sub DroppedFolder_IsNotCopiedIntoItself_AndAFailedCopyShowsWhy_AndFreesTheWindow()
        Dim root As String = Tree("film/sub/x.mp4", "target/x.mp4", "target/film/sub")
        Dim source As String = Tree("film/sub/y.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 ' Dropping film onto its own subfolder is refused with a message, and no folder
                 ' film/sub/film is made.
                 DropOn(main, root & "/film/sub", root & "/film")
                 Assert.Contains(Messages, Function(m) m.Contains("inside the source directory"))
                 Assert.False(Directory.Exists(root & "/film/sub/film"))

                 ' The target already holds a file named like a folder of the dropped folder.
                 Messages.Clear()
                 DropOn(main, root & "/target", source & "/film")
                 Assert.Equal(2, Messages.Count)
                 ' After the failed copy, Button2 and the list must be enabled again, so the
                 ' window is not left locked.
                 Assert.True(main.Button2.Enabled)
                 Assert.True(main.ListBox1.Enabled)
             End Sub)
    End Sub
End Class
