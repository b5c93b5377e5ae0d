Imports GARRIVIK

Public Class PlayAndExportTests
    ''' <summary>Records the play dialog's folder and list, and closes it.</summary>
    Private Function RecordPlayList(ByVal recorded As List(Of String())) As Func(Of Form, Boolean)
        ' Any other form gets False, so message boxes are still answered by the helper. Each
        ' recorded row is the dialog's videoPath followed by its list entries.
        Return Function(dialog)
                   Dim play As PlayList = TryCast(dialog, PlayList)
                   If play Is Nothing Then Return False
                   recorded.Add({play.videoPath}.Concat(Items(play.ListBoxPlayList)).ToArray)
                   ' Closing here ends the modal play dialog, which lets Button1 or Button3's
                   ' click return.
                   play.Close()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub Play_ListsTheVideosUnderTheFolder_AndNoneWhenItHoldsNoVideo()
        Dim root As String = Tree("many/a.mp4", "many/sub/b.mkv", "many/cover.jpg", "many/notes.txt")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 Dim recorded As New List(Of String())
                 Answer = RecordPlayList(recorded)
                 main.ListBox1.SelectedItem = root & "/many"
                 main.Button1.PerformClick()
                 ' Skip(1) drops the folder. Only the .mp4 and the .mkv are listed, including the
                 ' one in a subfolder, while cover.jpg and notes.txt are left out.
                 Assert.Equal({root & "/many/a.mp4", root & "/many/sub/b.mkv"}, recorded.Single.Skip(1).OrderBy(Function(v) v))

                 File.Delete(root & "/many/a.mp4")
                 File.Delete(root & "/many/sub/b.mkv")
                 main.Button1.PerformClick()
                 ' With no videos left, the dialog still opens, holding only its folder.
                 Assert.Equal({root & "/many"}, recorded(1))
             End Sub)
    End Sub

    <Fact>
    Public Sub RandomPlay_SelectsAnEntry_AndPlaysIt()
        Dim root As String = Tree("a/1.mp4", "a/2.mp4", "b/1.avi", "b/2.avi")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 Dim recorded As New List(Of String())
                 Answer = RecordPlayList(recorded)
                 main.Button3.PerformClick()
                 ' The played folder is the entry random play selected. A length above 2 means the
                 ' folder plus at least two videos.
                 Assert.Equal(main.ListBox1.SelectedItem, recorded.Single.First)
                 Assert.True(recorded.Single.Length > 2)
             End Sub)
    End Sub

    <Fact>
    Public Sub Export_WritesAJpeg_WhoseHeightGrowsWithTheEntries()
        Dim root As String = Tree("a/alpha.mp4", "b/x.mp4", "c/x.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 Dim heights As New List(Of Integer)
                 ' Exports once with the full list (empty keyword) and once with the list narrowed
                 ' to alpha.
                 For Each keyword As String In {"", "alpha"}
                     Search(main, keyword)
                     main.Button5.PerformClick()
                     Dim bytes As Byte() = File.ReadAllBytes(StartupFile("list.jpg"))
                     ' FF D8 is the JPEG start-of-image marker.
                     Assert.Equal(New Byte() {&HFF, &HD8}, bytes.Take(2))
                     heights.Add(New Bitmap(New MemoryStream(bytes)).Height)
                 Next
                 Assert.Equal({root & "/a"}, Items(main.ListBox1))
                 ' The full list has three or more entries against one after filtering, so the
                 ' first image is taller.
                 Assert.True(heights(0) > heights(1))
                 Assert.Contains(StartupFile("list.jpg"), main.ToolStripStatusLabel1.Text)
             End Sub)
    End Sub
End Class
