Imports GARRIVIK

Public Class BrowseTests
    Private Shared Sub Picture(ByVal file As String, ByVal colour As Color)
        Using image As New Bitmap(4, 4)
            Graphics.FromImage(image).Clear(colour)
            image.Save(file, Imaging.ImageFormat.Png)
        End Using
    End Sub

    <Fact>
    Public Sub ScrollBar_ShowsTheFoldersNextPicture()
        Dim root As String = Tree("a/x.mp4")
        Picture(root & "/a/red.png", Color.Red)
        Picture(root & "/a/blue.png", Color.Blue)
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 main.ListBox1.SelectedItem = root & "/a"
                 Dim shown As New List(Of Integer)
                 shown.Add(CType(main.picBox1.Image, Bitmap).GetPixel(1, 1).ToArgb)
                 Assert.Equal(1, main.HScrollBar1.Maximum)
                 main.HScrollBar1.Value = 1
                 shown.Add(CType(main.picBox1.Image, Bitmap).GetPixel(1, 1).ToArgb)
                 Assert.Equal({Color.Blue.ToArgb, Color.Red.ToArgb}, shown.OrderBy(Function(c) c))
             End Sub)
    End Sub

    <Fact>
    Public Sub TrialTimer_LocksTheList_EvenAfterAnUpdate()
        Dim root As String = Tree("a/x.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 Assert.True(main.ListBox1.Enabled)
                 main.Timer1.Interval = 1
                 Pump(300)
                 Assert.False(main.Timer1.Enabled)
                 main.Button2.PerformClick()
                 Assert.False(main.ListBox1.Enabled)
             End Sub)
    End Sub
End Class
