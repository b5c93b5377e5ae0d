Imports System.IO
Imports System.Drawing.Imaging
Imports System.Text.RegularExpressions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "declare"
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lbClear As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PathSettingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RewriteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchByDMMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchByYahooJapanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripComboBox2 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripComboBox3 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public byClose As Boolean
    Private filename As String = "path.txt"
    Private mouseRightClicking_ListBox As Boolean
    ''' <summary>
    ''' Set on MouseEnter of picBox1 or HScrollBar1 from the sender and cleared on MouseLeave of
    ''' either, so at most one of this pair is True at a time.
    ''' </summary>
    Private insidePicBox As Boolean
    Private insideHScrollBar As Boolean
#End Region

    ''' <summary>
    ''' The shared lists are created before InitializeComponent runs, so handlers raised while the
    ''' designer code sets properties already find them allocated.
    ''' </summary>
    Public Sub New()
        AL = New ArrayList
        AL_Table = New DataTable
        imageList = New ArrayList
        DirectoryList = New ArrayList
        localPathList = New ArrayList
        remotePathList = New ArrayList
        imageListBySearch = New ArrayList
        controlList = New ArrayList
        ParentList = New ArrayList
        AL_searchStr = New ArrayList
        videoExtensionList = New ArrayList
        imageExtensionList = New ArrayList
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form still releases its resources even if disposing the
            ' component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "video and extension list"
    ''' <summary>
    ''' Returns True at the first list entry found in the lowercased extension, for example ".MP4"
    ''' against "mp4", and False for an empty list or a file with no extension.
    ''' </summary>
    Public Function isVideoFile(ByVal dir As FileInfo) As Boolean
        ' The same substring test as isImageFile, over the video extensions.
        For Each extension As Object In videoExtensionList
            If InStr(dir.Extension.ToLower, extension.ToString.ToLower) > 0 Then Return True
        Next
        Return False
    End Function

    Private Sub readVideoExtensionList(ByVal fileName As String)
        readExtensionList(fileName, videoExtensionList)
    End Sub

    Private Sub readImageExtensionList(ByVal fileName As String)
        readExtensionList(fileName, imageExtensionList)
    End Sub

    ''' <summary>
    ''' Shared by both readers: each non-blank, trimmed line of the file in the startup folder
    ''' becomes one entry of the given list.
    ''' </summary>
    Private Sub readExtensionList(ByVal fileName As String, ByVal extensionList As ArrayList)
        If Not File.Exists(Application.StartupPath() & "\" & fileName) Then
            MsgBox("找不到檔案 - " & fileName & "，程式強制關閉。", MsgBoxStyle.Exclamation, "檔案路徑錯誤")
            ' When the file is missing the form is closed and the list is left as it was, neither
            ' cleared nor filled.
            Me.Close()
            Exit Sub
        End If

        ' Cleared first so that reading again replaces the entries instead of appending
        ' duplicates.
        extensionList.Clear()
        Dim r As New StreamReader(Application.StartupPath() & "\" & fileName, System.Text.Encoding.UTF8)
        While (r.Peek() <> -1)
            Dim extension As String = r.ReadLine.Trim
            If extension.Length > 0 Then extensionList.Add(extension)
        End While
        r.Close()
    End Sub
#End Region

#Region "play and export"
    ''' <summary>
    ''' The player is shown modally, so this call blocks until it closes. A form shown with
    ''' ShowDialog is not disposed on close, hence the explicit Dispose.
    ''' </summary>
    Private Sub OpenVideo(ByVal path As String)
        Dim playListForm As New PlayList
        playListForm.videoPath = path
        playListForm.ShowDialog()
        playListForm.Dispose()
    End Sub

    ''' <summary>
    ''' Next(n) gives 0 to n - 1; with 5 entries any index 0 to 4. Setting SelectedIndex first makes
    ''' SelectedItem the entry that is opened.
    ''' </summary>
    Private Sub RamdomOpenVideo()
        If ListBox1.Items.Count > 0 Then
            ListBox1.SelectedIndex = New Random().Next(ListBox1.Items.Count)
            OpenVideo(ListBox1.SelectedItem.ToString)
        End If
    End Sub

    Private Sub ExportList()
        ' Each row gets the font height plus 4 pixels, and the width is the widest measured entry
        ' plus 20 pixels, never under 200.
        Dim lineHeight As Integer = ListBox1.Font.Height + 4
        Dim width As Integer = 200
        For Each item As Object In ListBox1.Items
            width = Math.Max(width, TextRenderer.MeasureText(item.ToString, ListBox1.Font).Width + 20)
        Next

        ' One extra row of height leaves half a row above the first entry and below the last. With
        ' a font height of 16 the row is 20, and 3 entries give an 80-pixel image with text at y =
        ' 10, 30 and 50.
        Dim listImage As New Bitmap(width, (ListBox1.Items.Count + 1) * lineHeight)
        Dim g As Graphics = Graphics.FromImage(listImage)
        g.Clear(Color.White)
        For i As Integer = 0 To ListBox1.Items.Count - 1
            g.DrawString(ListBox1.Items(i).ToString, ListBox1.Font, Brushes.Black, 10, (i + 0.5) * lineHeight)
        Next
        g.Dispose()

        Dim exportPath As String = Path.Combine(Application.StartupPath, "list.jpg")
        ' The image goes to list.jpg in the startup folder. An empty list still produces a blank
        ' 200-pixel-wide image one row high.
        listImage.Save(exportPath, ImageFormat.Jpeg)
        listImage.Dispose()
        ToolStripStatusLabel1.Text = "Exported to " & exportPath
    End Sub
#End Region

#Region "handlers"
    Private Sub Button1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.GotFocus
        ' Focus is passed straight to the list, so keyboard input keeps going to ListBox1 rather
        ' than to the button.
        ListBox1.Focus()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        openFolder(False)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ExportList()
    End Sub

    Private Sub lbClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbClear.Click
        TextBox2.Text = ""
    End Sub

    Private Sub HScrollBar1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScrollBar1.ValueChanged
        ' With no selection there is no folder to show, so scrolling does nothing.
        If ListBox1.SelectedIndex >= 0 Then
            changePic(System.Convert.ToString(ListBox1.SelectedItem), HScrollBar1.Value)
        End If
    End Sub

    Private Sub picBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBox1.MouseEnter, HScrollBar1.MouseEnter
        ' One handler serves both controls, and the sender decides which flag is set.
        insidePicBox = sender Is picBox1
        insideHScrollBar = sender Is HScrollBar1
    End Sub

    Private Sub picBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBox1.MouseLeave, HScrollBar1.MouseLeave
        insidePicBox = False
        insideHScrollBar = False
        ' Leaving either control also hides the second picture box.
        picBox2.Visible = False
    End Sub

    Private Sub picBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBox1.Click
        openFolder(True)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The trial has expired: the list is locked for the rest of the run.
        FunctionLocked = True
        ListBox1.Enabled = False
        ' Stopped so the lock is applied only once.
        Timer1.Stop()
    End Sub

    Private Sub PathSettingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PathSettingToolStripMenuItem.Click
        Dim pathSetting As New Form2
        pathSetting.ShowDialog()
        pathSetting.Dispose()
        ' Form2 sets byClose when it is cancelled and clears it when the paths are saved.
        If byClose = False Then
            loadTextFileStartupMode()
            loadTextFilePath()
        End If
    End Sub

    Private Sub RewriteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RewriteToolStripMenuItem.Click
        ActivedRewrite = Not ActivedRewrite
        ' The check mark on the menu item always mirrors the toggled flag.
        RewriteToolStripMenuItem.Checked = ActivedRewrite
    End Sub
#End Region

#Region "online search and rename"
    ''' <summary>
    ''' Each search menu item passes a query address that ends where the keyword is appended.
    ''' </summary>
    Private Sub SearchByArzonToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchByArzonToolStripMenuItem.Click
        searchAndRenameFolder("http://www.arzon.jp/itemlist.html?t=&m=all&s=&q=")
    End Sub

    Private Sub SearchByDMMToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchByDMMToolStripMenuItem.Click
        searchAndRenameFolder("http://www.dmm.co.jp/search/=/searchstr=")
    End Sub

    Private Sub SearchByYahooJapanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchByYahooJapanToolStripMenuItem.Click
        searchAndRenameFolder("http://search.yahoo.co.jp/search?p=")
    End Sub

    Private Sub searchAndRenameFolder(ByVal searchAddress As String)
        ' Nothing happens with no selection, or when the selected path contains ".lnk" anywhere.
        If ListBox1.SelectedIndex < 0 OrElse InStr(ListBox1.SelectedItem.ToString, ".lnk") > 0 Then Exit Sub

        Dim folder As New DirectoryInfo(ListBox1.SelectedItem.ToString)
        ' Full-width letters and digits are narrowed first so the pattern in searchKeywordOf can
        ' match them.
        Dim keyword As String = searchKeywordOf(ChangeCharToHalf(folder.Name))
        ' With the third option box at index 1 the user may edit the keyword first. An empty
        ' answer cancels both the search and the rename.
        If ToolStripComboBox3.SelectedIndex = 1 Then
            keyword = New MyInputBox().ShowDialog("網上搜尋", "關鍵字", keyword)
            If keyword.Length = 0 Then Exit Sub
        End If
        Try
            ' The keyword is appended as is and the address is opened by the system's default
            ' handler. If this fails, the message is shown and the rename prompt still follows.
            System.Diagnostics.Process.Start(searchAddress & keyword)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Dim newName As String = New MyInputBox().ShowDialog("命名資料夾", "新資料夾名稱", folder.Name)
        ' An empty name or the unchanged name ends the method without renaming.
        If newName.Length = 0 Or newName = folder.Name Then Exit Sub
        newName = ChangeCharToHalf(newName)
        Try
            ' RenameDirectory takes only the new name, not a path, so the folder stays in the same
            ' parent.
            My.Computer.FileSystem.RenameDirectory(folder.FullName, newName)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        ' The list is rebuilt and the renamed folder is found again by its full path. If it is not
        ' listed, IndexOf gives -1 and the selection is cleared.
        updateFolderList()
        ListBox1.SelectedIndex = ListBox1.Items.IndexOf(Path.Combine(folder.Parent.FullName, newName))
    End Sub

    ''' <summary>
    ''' The code at the start of a folder name: "abc-123a Title" or "ABC123A" give the letters abc,
    ''' the digits 123 and the suffix a, joined as the two option boxes say.
    ''' </summary>
    Private Function searchKeywordOf(ByVal folderName As String) As String
        ' Traced example: "ABC123A Movie" gives groups "ABC", "123" and "A". With the second
        ' option box at index 0 and the first at index 1 the keyword is "abc-123a"; with indexes 1
        ' and 0 it is "abc123". A name that does not start with letters followed by digits, such
        ' as "123abc", is returned unchanged.
        Dim code As Match = Regex.Match(folderName, "^([a-zA-Z]+)-?([0-9]+)([a-zA-Z]*)")
        If Not code.Success Then Return folderName

        ' Assigning to the function name builds the return value piece by piece, and the letters
        ' are always lowercased.
        searchKeywordOf = code.Groups(1).Value.ToLower
        If ToolStripComboBox2.SelectedIndex = 0 Then searchKeywordOf &= "-"
        searchKeywordOf &= code.Groups(2).Value
        If ToolStripComboBox1.SelectedIndex = 1 Then searchKeywordOf &= code.Groups(3).Value.ToLower
    End Function
#End Region

End Class
