Imports GARRIVIK

Public Class BrowseTests
    ''' <summary>
    ''' Fills a 4 by 4 PNG with one colour. The pixel at (1,1) read back from picBox1 then shows
    ''' which of the two pictures is on screen.
    ''' </summary>
    Private Shared Sub Picture(ByVal file As String, ByVal colour As Color)
        Using image As New Bitmap(4, 4)
            Graphics.FromImage(image).Clear(colour)
            image.Save(file, Imaging.ImageFormat.Png)
        End Using
    End Sub

    <Fact>
    Public Sub ScrollBar_ShowsTheFoldersNextPicture()
        ' x.mp4 makes folder a hold a video, so it is listed. The two pictures are written beside
        ' the video afterwards.
        Dim root As String = Tree("a/x.mp4")
        Picture(root & "/a/red.png", Color.Red)
        Picture(root & "/a/blue.png", Color.Blue)
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 main.ListBox1.SelectedItem = root & "/a"
                 Dim shown As New List(Of Integer)
                 shown.Add(CType(main.picBox1.Image, Bitmap).GetPixel(1, 1).ToArgb)
                 ' Maximum 1 means two pictures, at positions 0 and 1. The colours from both
                 ' positions are compared in sorted order, so the test holds whichever picture the
                 ' folder shows first.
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
                 ' A 1 ms interval and 300 ms of pumping let the timer tick. It must then have
                 ' stopped itself, and the list must stay disabled even after Button2 runs an
                 ' update.
                 main.Timer1.Interval = 1
                 Pump(300)
                 Assert.False(main.Timer1.Enabled)
                 main.Button2.PerformClick()
                 Assert.False(main.ListBox1.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub OpenTopFolder_HandsTheSelectedFolderToTheDesktop()
        Dim root As String = Tree("a/x.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 ' Clears the messages from loading, such as the trial message, so only what the
                 ' clicks show is counted. With no folder selected, the first click shows nothing.
                 Messages.Clear()
                 main.Button4.PerformClick()
                 Assert.Empty(Messages)
                 main.ListBox1.SelectedItem = root & "/a"
                 main.Button4.PerformClick()
                 ' Mono here has no desktop to open the folder with: the program shows the failure it catches.
                 Assert.Single(Messages)
             End Sub)
    End Sub

    <Fact>
    Public Sub TrayMenu_ExitClosesTheWindow_AndAboutShowsTheVersion()
        Dim root As String = Tree("a/x.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 Assert.Same(main.ContextMenuStrip1, main.NotifyIcon1.ContextMenuStrip)
                 main.AboutGARRIVIKToolStripMenuItem.PerformClick()
                 ' The about box is a message box, so the helper's dialog timer records its text
                 ' and answers it.
                 Assert.Contains(Messages, Function(m) m.Contains("Version 1.2.6"))
                 main.ToolStripMenuItem2.PerformClick()
                 Assert.True(main.IsDisposed)
             End Sub)
    End Sub
End Class
