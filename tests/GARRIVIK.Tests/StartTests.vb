Imports GARRIVIK

Public Class StartTests
    <Fact>
    Public Sub Start_ListsTheFoldersHoldingVideos_AndShowsTheTrialMessage()
        Dim root As String = Tree("a/x.mp4", "b/c/y.avi", "empty/readme.txt", "b/notes.txt")
        OnUI(Sub()
                 ' path.txt ending in a blank line, as a hand-edited one may.
                 Dim main As Form1 = LoadForm1(root & vbLf & vbLf)
                 ' empty, whose only file is readme.txt, is left out. b is listed through the
                 ' video in b/c, and the trailing blank lines add no entry.
                 Assert.Equal({root, root & "/a", root & "/b", root & "/b/c"}, Items(main.ListBox1))
                 ' Four folders and two videos, x.mp4 and y.avi. The .txt files are not counted.
                 Assert.Equal("4 個資料夾內找到 2 個影片檔", main.lbListInfo.Text)
                 ' The trial message appears while loading and is recorded by the helper's dialog
                 ' timer.
                 Assert.Contains(Messages, Function(m) m.Contains("試用期已過"))
             End Sub)
    End Sub
End Class

Public Class UpdateTests
    <Fact>
    Public Sub Update_ListsDownToTheLevel_AndListAllGoesDeeper()
        Dim root As String = Tree("a/b/c/deep.mp4")
        OnUI(Sub()
                 ' Level 1 lists the root and a only. With list all ticked, the update goes on
                 ' down to a/b/c.
                 Dim main As Form1 = LoadForm1(root, level:=1)
                 Assert.Equal({root, root & "/a"}, Items(main.ListBox1))
                 main.cbListAll.Checked = True
                 main.Button2.PerformClick()
                 Assert.Equal({root, root & "/a", root & "/a/b", root & "/a/b/c"}, Items(main.ListBox1))

                 ' An emptied path box lists nothing: the error is shown and the window stays usable.
                 main.ComboBox1.Text = ""
                 main.Button2.PerformClick()
                 ' The emptied path box makes the update show a message starting with err01.
                 Assert.Contains(Messages, Function(m) m.StartsWith("err01"))
                 Assert.Empty(main.ListBox1.Items)
                 Assert.True(main.Button2.Enabled)
             End Sub)
    End Sub

    <Fact>
    Public Sub Update_ListsShortcuts_UnlessStartupModeHidesThem()
        Dim root As String = Tree("film.lnk", "a/x.mp4")
        ' OnUI closes Form1 after each call, so the second LoadForm1 shows a fresh default
        ' instance that reads the hiddenLnk mode.
        OnUI(Sub() Assert.Contains(root & "/film.lnk", Items(LoadForm1(root).ListBox1)))
        OnUI(Sub() Assert.DoesNotContain(root & "/film.lnk", Items(LoadForm1(root, lnk:="hiddenLnk").ListBox1)))
    End Sub

    <Fact>
    Public Sub Update_KnowsVideosByTheExtensionListFile()
        Dim root As String = Tree("a/x.OGM", "b/y.avi")
        ' The extension line " .ogm " has spaces and a different case from x.OGM, and the file
        ' also holds a blank line. a is still listed, while b is left out because .avi is not in
        ' this list.
        OnUI(Sub() Assert.Equal({root, root & "/a"}, Items(LoadForm1(root, videoExtensions:=" .ogm " & vbLf & vbLf & ".mp4").ListBox1)))
    End Sub

    <Fact>
    Public Sub Update_InMultipathMode_ListsTheLocalPathsTogether_AheadOfTheSharePaths()
        Dim first As String = Tree("a/x.mp4")
        Dim second As String = Tree("b/y.mp4")
        Dim remote As String = Tree("c/z.mp4")
        OnUI(Sub()
                 ' The share path comes first in path.txt, but only the two local trees are
                 ' expected, compared in sorted order. The share tree's folder c is absent.
                 Dim main As Form1 = LoadForm1(Share(remote) & vbLf & first & vbLf & second, startupMode:="multipath")
                 Assert.Equal({first, first & "/a", second, second & "/b"}.OrderBy(Function(item) item).ToArray, Items(main.ListBox1).OrderBy(Function(item) item).ToArray)
             End Sub)
        ' The Path Setting layout, where no server path exists here: the share path is chosen.
        OnUI(Sub() Assert.Equal(2, Items(LoadForm1(first & "/missing" & vbLf & "++++++++++++++++Remote Path++++++++++++++++" & vbLf & Share(remote), startupMode:="multipath").ListBox1).Length))
    End Sub

    <Fact>
    Public Sub DriveLabels_StandBesideTheList_WithFreeAndTotalSpace()
        Dim root As String = Tree("a/x.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 ' alb80 is found by name among Form1's controls. The pattern expects CRLF lines:
                 ' a Free in heading, a size in MB, GB or TB, a dash line, (MAX.), and a second
                 ' size.
                 Dim driveLabel As Control = main.Controls("alb80")
                 Assert.True(driveLabel.Visible)
                 Assert.Matches("^Free in .+\r\n[0-9.,]+ [MGT]B\r\n-+\r\n\(MAX\.\)\r\n[0-9.,]+ [MGT]B$", driveLabel.Text)
             End Sub)
    End Sub
End Class
