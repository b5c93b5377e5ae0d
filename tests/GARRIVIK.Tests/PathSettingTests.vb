Imports GARRIVIK

Public Class PathSettingTests
    ''' <summary>Opens 設定選項 and lets act work the Path Setting dialog (Form2) once.</summary>
    Private Shared Sub PathSetting(ByVal main As Form1, ByVal act As Action(Of Form2))
        ' The dialog timer asks Answer about each visible modal form. Returning False for every
        ' other form lets message boxes still be recorded and answered Yes.
        Answer = Function(dialog)
                     If Not TypeOf dialog Is Form2 Then Return False
                     ' Answer is cleared before act is queued, so a later tick does not start act
                     ' a second time while Form2 is still open.
                     Answer = Nothing
                     ' Later, from the dialog's own loop: the timer that answers the dialogs waits for its turn.
                     dialog.BeginInvoke(act, dialog)
                     Return True
                 End Function
        ' The assertions after this call rely on act having saved or closed Form2 by the time the
        ' click returns.
        main.PathSettingToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub Saved_KeepsTheLocalPaths_WritesBothListsInterleaved_AndTheStartupMode_AndForm1ListsAgain()
        Dim root As String = Tree("a/b/c/x.mp4")
        OnUI(Sub()
                 ' path.txt holds a missing local path, the tree, and a share path. Only the
                 ' tree's folders are listed, down to the default level 2.
                 Dim main As Form1 = LoadForm1("C:\old" & vbLf & root & vbLf & "\\srv\share")
                 ' Level 2 means root, a and a/b, but not a/b/c.
                 Assert.Equal({root, root & "/a", root & "/a/b"}, Items(main.ListBox1))
                 Dim loaded As String()() = Nothing
                 PathSetting(main, Sub(setting)
                                       loaded = {Items(setting.ListBoxServer), Items(setting.ListBoxClient)}
                                       setting.ListBoxServer.SelectedIndex = 0
                                       setting.btnServerDel.PerformClick()
                                       setting.tbServerPath.Text = "E:\more"
                                       setting.btnServerAdd.PerformClick()
                                       setting.defaultFolderLv.Value = 3
                                       setting.chbHiddenLnk.Checked = True
                                       setting.btnSave.PerformClick()
                                   End Sub)
                 ' Form2 splits the loaded lines: both local paths go to ListBoxServer, and the
                 ' \\srv\share path goes to ListBoxClient.
                 Assert.Equal({New String() {"C:\old", root}, New String() {"\\srv\share"}}, loaded)
                 ' C:\old is deleted and E:\more is added, giving server [root, E:\more] and
                 ' client [\\srv\share]. Saving interleaves them as server 0, client 0, server 1.
                 Assert.Equal({root, "\\srv\share", "E:\more"}, File.ReadAllLines(StartupFile("path.txt")))
                 ' startupMode.dat stores one setting per line: the mode, the folder level, and
                 ' the shortcut option.
                 Assert.Equal({"single", "3", "hiddenLnk"}, File.ReadAllLines(StartupFile("startupMode.dat")))
                 Assert.Equal(root, main.TextBox1.Text)
                 ' With level 3 saved, Form1 lists again and now reaches a/b/c.
                 Assert.Equal({root, root & "/a", root & "/a/b", root & "/a/b/c"}, Items(main.ListBox1))
             End Sub)
    End Sub

    <Fact>
    Public Sub Cancelled_ChangesNothing()
        Dim root As String = Tree("a/x.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 PathSetting(main, Sub(setting)
                                       setting.tbServerPath.Text = "D:\films"
                                       setting.btnServerAdd.PerformClick()
                                       setting.btnClose.PerformClick()
                                   End Sub)
                 ' Closing without saving leaves path.txt as LoadForm1 wrote it, the bare root.
                 Assert.Equal(root, File.ReadAllText(StartupFile("path.txt")))
                 Assert.Equal({root, root & "/a"}, Items(main.ListBox1))
             End Sub)
    End Sub

    <Fact>
    Public Sub Multipath_RefusesUnequalServerAndClientCounts_AndKeepsPathTxt()
        ' Two local paths but only one remote path after the separator line, so saving must be
        ' refused.
        Dim lines As String() = {"C:\a", "D:\b", "++++++++++++++++Remote Path++++++++++++++++", "\\srv\a"}
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(String.Join(vbLf, lines), startupMode:="multipath")
                 Dim stayedOpen As Boolean
                 PathSetting(main, Sub(setting)
                                       setting.btnSave.PerformClick()
                                       ' Visible is read right after the refused save. btnClose
                                       ' then closes the dialog, so the menu click can return.
                                       stayedOpen = setting.Visible
                                       setting.btnClose.PerformClick()
                                   End Sub)
                 Assert.True(stayedOpen)
                 Assert.Contains(Messages, Function(m) m.Contains("the number of the client paths must be as same"))
                 Assert.Equal(lines, File.ReadAllLines(StartupFile("path.txt")))
             End Sub)
    End Sub
End Class
