Imports GARRIVIK

Public Class SearchTests
    <Fact>
    Public Sub Search_KeepsFoldersMatchingEveryKeyword_InPathOrFileNames_NotInTheRootPath_AndXBringsTheListBack()
        ' Deltas, listed after Delta, starts with its name: Delta is no root for that.
        Dim root As String = Tree("alpha one/x.mp4", "alpha gamma/y.mp4", "Delta/zeta.mp4", "Deltas/omega.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 Dim all As String() = Items(main.ListBox1)
                 ' Keywords are split on spaces and may come in any order. A folder stays only if
                 ' every keyword matches.
                 Search(main, "gamma alpha")
                 Assert.Equal({root & "/alpha gamma"}, Items(main.ListBox1))
                 ' zeta appears only in the file name zeta.mp4, so Delta matches through the names
                 ' of its files.
                 Search(main, "zeta")
                 Assert.Equal({root & "/Delta"}, Items(main.ListBox1))
                 ' Every listed path starts with the temp root, whose name contains garrivik. Yet
                 ' only the root entry remains, so the root part of the other paths is not
                 ' searched.
                 Search(main, "garrivik")
                 Assert.Equal({root}, Items(main.ListBox1))
                 ' lbClear_Click is private and is raised through reflection. It empties the
                 ' search box and restores the list read before searching.
                 Raise(main, "lbClear_Click", main.lbClear, EventArgs.Empty)
                 Assert.Equal("", main.TextBox2.Text)
                 Assert.Equal(all, Items(main.ListBox1))
             End Sub)
    End Sub

    <Fact>
    Public Sub SortByLastWriteDate_PutsTheNewestFirst_AndUntickingRestoresTheNameOrder()
        Dim root As String = Tree("a/x.mp4", "b/x.mp4")
        ' Dates are set so that a is newest, then b, then root. Sorting newest first gives a, b,
        ' root, and name order puts root first.
        Directory.SetLastWriteTime(root & "/a", #1/1/2002#)
        Directory.SetLastWriteTime(root & "/b", #1/1/2001#)
        Directory.SetLastWriteTime(root, #1/1/2000#)
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(root)
                 main.cbSortByLastWriteDate.Checked = True
                 Assert.Equal({root & "/a", root & "/b", root}, Items(main.ListBox1))
                 main.cbSortByLastWriteDate.Checked = False
                 Assert.Equal({root, root & "/a", root & "/b"}, Items(main.ListBox1))
             End Sub)
    End Sub

    <Fact>
    Public Sub SharePath_RewriteModeSavesTheSearchCache_AndTheNextUpdateReadsIt()
        Dim root As String = Tree("a/x.mp4", "b/y.mp4")
        OnUI(Sub()
                 ' Share turns the temp path into a \\ path line, which the program handles as a
                 ' share path.
                 Dim main As Form1 = LoadForm1(Share(root))
                 main.RewriteToolStripMenuItem.PerformClick()
                 Assert.True(main.RewriteToolStripMenuItem.Checked)
                 main.Button2.PerformClick()
                 ' In rewrite mode the update hides lbQuickSearch. It writes searchString.dat with
                 ' one line per listed entry, and b's line is its file name y.mp4.
                 Assert.False(main.lbQuickSearch.Visible)
                 Dim cache As String() = File.ReadAllLines(StartupFile("searchString.dat"))
                 Assert.Equal(main.ListBox1.Items.Count, cache.Length)
                 Dim b As Integer = Array.FindIndex(Items(main.ListBox1), Function(item) item.EndsWith("b"))
                 Assert.Equal("y.mp4", cache(b))

                 ' b's cache line is changed to marker.mp4. Rewrite is then unticked and the list
                 ' updated, so the program reads the cache: the quick search label shows, and
                 ' marker finds only b.
                 cache(b) = "marker.mp4"
                 File.WriteAllLines(StartupFile("searchString.dat"), cache)
                 main.RewriteToolStripMenuItem.PerformClick()
                 main.Button2.PerformClick()
                 Assert.True(main.lbQuickSearch.Visible)
                 Search(main, "marker")
                 Assert.Single(main.ListBox1.Items)
                 Assert.EndsWith("b", main.ListBox1.Items(0).ToString)
             End Sub)
    End Sub

    <Fact>
    Public Sub SharePath_ListAll_KeepsItsOwnCache()
        Dim root As String = Tree("a/b/c/x.mp4")
        OnUI(Sub()
                 Dim main As Form1 = LoadForm1(Share(root))
                 main.RewriteToolStripMenuItem.PerformClick()
                 main.cbListAll.Checked = True
                 main.Button2.PerformClick()
                 ' With list all ticked, the cache goes to searchString2.dat with four lines
                 ' (root, a, a/b, a/b/c). searchString.dat, deleted by LoadForm1, is not written.
                 Assert.Equal(4, File.ReadAllLines(StartupFile("searchString2.dat")).Length)
                 Assert.False(File.Exists(StartupFile("searchString.dat")))
             End Sub)
    End Sub
End Class
