Imports System
Imports System.IO
Imports System.Security.Permissions
Imports System.Drawing.imaging
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports System.Collections.ObjectModel
Imports System.Text
Imports System.Text.Encoding
Imports Microsoft.VisualBasic
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filters the folder list shown in ListBox1 by the words in TextBox2. Each keyword narrows
    ''' what the previous keyword left, so an entry must contain every keyword to stay. The
    ''' parameter is the search-box length when the search began; if the box has a different length
    ''' once the search finishes, the search runs again.
    ''' </summary>
    Private Sub searchKeyword(ByVal currentSearchBoxLenght As Integer)

        ' While this is True, TextBox2_TextChanged starts no new search. This stops typing that
        ' gets through Application.DoEvents from starting a nested search part-way through a pass.
        startToUpdateList = True
        Dim i As Integer
        Dim oldSelectedItem As String = ""
        Dim currentKeywords As String
        Dim splitedKeyword As String()
        Dim mainList As ArrayList
        Dim insideListDate As ArrayList
        Dim todoString As ArrayList
        Dim todoDate As ArrayList
        Dim splitedWords As String()
        Dim oneString As String

        ' The selection is saved by its text, because the list is rebuilt below and the old index
        ' would point to a different entry.
        If ListBox1.SelectedIndex > -1 Then
            oldSelectedItem = ListBox1.SelectedItem
        End If

        mainList = New ArrayList
        currentKeywords = ""
        ' Clears the preview image and resets the scroll bar that steps through it, since the
        ' selected entry may not survive the filter.
        picBox1.Image = Nothing
        HScrollBar1.Value = 0
        HScrollBar1.Maximum = 0

        insideListDate = New ArrayList
        todoDate = New ArrayList
        todoString = New ArrayList
        oneString = ""
        ' An empty box splits to one empty keyword, and IndexOf("") returns 0, so that keyword
        ' keeps every entry. Input that starts with punctuation, such as ".abc", also gives a
        ' leading empty keyword, which matches everything.
        splitedKeyword = SplitWords(TextBox2.Text.Trim.ToLower)

        ' AL and AL_searchStr are parallel lists, so index i in one must describe the same entry
        ' in the other. They are copied so that filtering never changes the source lists.
        For i = 0 To AL.Count - 1
            mainList.Add(AL(i).ToString)
            insideListDate.Add(AL_searchStr(i).ToString)
        Next

        For Each currentKeywords In splitedKeyword

            'add all string which match to the string collection
            For i = 0 To mainList.Count - 1
                Application.DoEvents()
                ' The text matched is the lower-cased path followed by that entry's AL_searchStr
                ' text.
                oneString = mainList(i).ToString.Trim.ToLower
                oneString = oneString & insideListDate(i).ToString
                ' Removes the root folder (TextBox1 plus a separator) so that keywords only match
                ' the part of the path below the root.
                oneString = Replace(oneString, TextBox1.Text.Trim.ToLower & Path.DirectorySeparatorChar, "")
                splitedWords = SplitWords(oneString)
                ' Removing every non-word character lets a keyword match across punctuation. For
                ' example, "my.movie-2010" becomes "mymovie2010", which contains the keyword
                ' "movie2010".
                oneString = String.Join("", splitedWords)

                ' Keywords contain no non-word characters, because they also come from SplitWords,
                ' so a plain substring test is enough here.
                If oneString.Trim.ToLower.IndexOf(currentKeywords.Trim.ToLower) <> -1 Then
                    todoString.Add(mainList(i))
                    todoDate.Add(insideListDate(i))
                End If

            Next

            'join the new string collection with the global ArrayList(old values)
            mainList.Clear()
            ' The matches from this keyword become the input for the next keyword, keeping both
            ' parallel lists in step.
            insideListDate.Clear()
            For i = 0 To todoString.Count - 1
                Application.DoEvents()
                mainList.Add(todoString(i).ToString)
                insideListDate.Add(todoDate(i).ToString)
            Next

            todoString.Clear()
            todoDate.Clear()
        Next


        ListBox1.Items.Clear()

        ' Any search text, or an unchecked sort box, shows the filtered list in its existing
        ' order. Only an empty search with date sorting turned on takes the grid route.
        If TextBox2.Text.Length > 0 Or Not cbSortByLastWriteDate.Checked Then
            If mainList.Count > 0 Then
                For i = 0 To mainList.Count - 1
                    ListBox1.Items.Add(mainList(i).ToString)
                Next
            End If
        Else
            ' DataGridView1 is used as a sorter. AL_Table is bound to it, sorted, and its path
            ' column is read back into the list box.
            DataGridView1.DataSource = AL_Table
            DataGridView1.AutoResizeColumns()
            ' Column 1 is the DateTime-typed "Last Write Date" column created in Form1_Load, so
            ' the sort is by date, newest first, and not by text.
            DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Descending)

            For i = 0 To DataGridView1.RowCount - 1
                ListBox1.Items.Add(DataGridView1.Item(0, i).Value.ToString)
            Next
        End If

        ' IndexOf returns -1 when the old entry was filtered out, and a SelectedIndex of -1 leaves
        ' nothing selected.
        If oldSelectedItem.Length > 0 Then
            ListBox1.SelectedIndex = ListBox1.Items.IndexOf(oldSelectedItem)
        End If

        startToUpdateList = False

        ' Only a change in length triggers the rerun. For example, if the search began at length 3
        ' and the user typed two more letters during it, the search repeats with length 5.
        If currentSearchBoxLenght <> TextBox2.Text.Length Then
            searchKeyword(TextBox2.Text.Length)
        End If
    End Sub

    ''' <summary>
    ''' Regex.Split on \W+ gives empty strings at the ends when the input starts or ends with
    ''' non-word characters. For example, "a-b c" gives a, b, c, while ".a" gives "", a.
    ''' </summary>
    Private Function SplitWords(ByVal s As String) As String()
        'Split the string s on non word characters and return 
        ' the words in an array.
        Dim words As String() = System.Text.RegularExpressions.Regex.Split(s, "\W+")
        Return words
    End Function

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    ''' <summary>
    ''' When allow is True, the form switches to a dark look with cyan text. When it is False, the
    ''' form goes back to system colours. Both branches pick controls by substrings of their names.
    ''' </summary>
    Private Sub myBlackgroundImage(ByVal allow As Boolean)
        Dim x As Integer
        Dim y As Integer

        If allow Then
            ' The dark background colour depends on the selected entry: black when its text
            ' contains the given substring at an index above zero, dark grey when
            ' HScrollBar1.Maximum is 0, and dark blue otherwise.
            If ListBox1.SelectedIndex >= 0 Then
                If ListBox1.SelectedItem.ToString.IndexOf("中文字幕") > 0 Then
                    Me.BackColor = Color.Black
                ElseIf HScrollBar1.Maximum = 0 Then
                    Me.BackColor = Color.FromArgb(33, 33, 33)
                Else
                    Me.BackColor = Color.FromArgb(32, 37, 67)
                End If
            Else
                Me.BackColor = Color.FromArgb(33, 33, 33)
            End If
            MenuStrip1.BackColor = Color.Transparent


            FileToolStripMenuItem.ForeColor = Color.FromArgb(90, 240, 255)
            RewriteToolStripMenuItem.ForeColor = Color.FromArgb(90, 240, 255)
            ChangeFolderNameToolStripMenuItem.ForeColor = Color.FromArgb(90, 240, 255)
            AboutToolStripMenuItem.ForeColor = Color.FromArgb(90, 240, 255)

            ' Only the form's direct Controls are checked, so controls inside containers are not
            ' recoloured.
            For x = 0 To Me.Controls.Count - 1
                ' Any name containing "cb" matches, which includes check boxes such as
                ' cbSortByLastWriteDate. Every matched control gets a transparent background.
                If Me.Controls().Item(x).Name.ToLower.IndexOf("label") > -1 Or Me.Controls().Item(x).Name.ToLower.IndexOf("lbtip") > -1 Or Me.Controls().Item(x).Name.ToLower.IndexOf("cb") > -1 Or Me.Controls().Item(x).Name.ToLower.IndexOf("lbquick") > -1 Or Me.Controls().Item(x).Name.ToLower.IndexOf("lblistinfo") > -1 Then

                    ' Names containing lbquick, label6 or label7 keep their own text colour. Only
                    ' their background is made transparent.
                    If Me.Controls().Item(x).Name.ToLower.IndexOf("lbquick") = -1 And Me.Controls().Item(x).Name.ToLower.IndexOf("label6") = -1 And Me.Controls().Item(x).Name.ToLower.IndexOf("label7") = -1 Then
                        Me.Controls().Item(x).ForeColor = Color.FromArgb(90, 240, 255)
                    End If
                    Me.Controls().Item(x).BackColor = Color.Transparent
                End If
            Next
            ToolStripStatusLabel1.BackColor = SystemColors.Control


        Else

            ' This mirrors the dark branch with the same name filter, so both branches affect the
            ' same set of controls.
            Me.BackColor = SystemColors.Control

            For y = 0 To Me.Controls.Count - 1
                If Me.Controls().Item(y).Name.ToLower.IndexOf("label") > -1 Or Me.Controls().Item(y).Name.ToLower.IndexOf("lbtip") > -1 Or Me.Controls().Item(y).Name.ToLower.IndexOf("cb") > -1 Or Me.Controls().Item(y).Name.ToLower.IndexOf("lbquick") > -1 Or Me.Controls().Item(y).Name.ToLower.IndexOf("lblistinfo") > -1 Then
                    If Me.Controls().Item(y).Name.ToLower.IndexOf("lbquick") = -1 And Me.Controls().Item(y).Name.ToLower.IndexOf("label6") = -1 And Me.Controls().Item(y).Name.ToLower.IndexOf("label7") = -1 Then
                        Me.Controls().Item(y).ForeColor = SystemColors.ControlText
                    End If
                    Me.Controls().Item(y).BackColor = Color.Transparent
                End If
            Next

            FileToolStripMenuItem.ForeColor = SystemColors.ControlText
            RewriteToolStripMenuItem.ForeColor = SystemColors.ControlText
            ChangeFolderNameToolStripMenuItem.ForeColor = SystemColors.ControlText
            AboutToolStripMenuItem.ForeColor = SystemColors.ControlText
            MenuStrip1.BackColor = Color.Transparent
            ToolStripStatusLabel1.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' picBox2 is later placed over ListBox1, so it must be in front of the list to be seen.
        picBox2.BringToFront()

        AL_Table.Columns.Add("Path")
        ' Typing this column as DateTime lets searchKeyword sort it by date instead of as text.
        AL_Table.Columns.Add("Last Write Date", Type.GetType("System.DateTime"))

        Me.DoubleBuffered = True
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        Dim appIcon As New Icon(Application.StartupPath & "\image\GARRIVIK.ico")
        Me.Icon = appIcon
        NotifyIcon1.Icon = appIcon
        NotifyIcon1.ContextMenuStrip = ContextMenuStrip1

        ' The form starts in its light, system-coloured look.
        hiddenForm(False)
        myBlackgroundImage(False)

        ' The minimum width comes from Form2's size, and the minimum height is fixed at 585.
        Me.MinimumSize = New Point(Form2.Size.Width, 585)
        Me.WindowState = FormWindowState.Normal

        'Picture Box, show metaData in the background

        Dim wc As New System.Net.WebClient

        Dim bytArr() As Byte
        ' WebClient.DownloadData reads the local file's bytes. These bytes are then decoded as a
        ' bitmap for picBox1's background.
        bytArr = wc.DownloadData(Application.StartupPath & "\image\meta.data")

        Dim objMem As New System.IO.MemoryStream(bytArr)

        'get the image from the stream and copied to the picture box control.
        picBox1.BackgroundImage = New System.Drawing.Bitmap(objMem)
        ' picBox2 covers the list area, less 40 pixels of width and 20 pixels of height, starting
        ' at the list's top-left corner.
        picBox2.Size = New Point(ListBox1.Size.Width - 40, (ListBox1.Size.Height) - 20)

        picBox2.Location = ListBox1.Location
        ToolStripStatusLabel1.Text = ""

        Me.Size = New Point(987, 706)
        lbQuickSearch.Text = "Client Search 啟用" & vbNewLine & vbNewLine
        lbTips.Text = "提示: (按滑鼠左鍵跳出提示欄)" & vbNewLine
        lbTips.Text = lbTips.Text & "1. 按滑鼠左鍵/ 左鍵兩下/ 按Enter開啟資料夾" & vbNewLine & vbNewLine
        lbTips.Text = lbTips.Text & "2. 按滑鼠右鍵/ 鍵盤 ←→  觀看下一張圖片" & vbNewLine & vbNewLine
        lbTips.Text = lbTips.Text & "3. 列表內按住滑鼠右鍵 + 移動滾輪/ 鍵盤 ↑↓ 選擇上或下項" & vbNewLine & vbNewLine
        lbTips.Text = lbTips.Text & "4. 按住滑鼠中鍵鍵(滾輪)/ CTRL + P 播放影片" & vbNewLine & vbNewLine
        lbTips.Text = lbTips.Text & "5. CTRL + ENTER 開啟最上層資料夾" & vbNewLine & vbNewLine
        lbTips.Text = lbTips.Text & "6. Client Search 根據最頂兩條路徑啟動, 其中一條以 \\ 開始" & vbNewLine
        lbTips.Text = lbTips.Text & "例子. \\192.168.1.2\folderName ; 或使用 多路徑模式" & vbNewLine & vbNewLine
        ' Owner drawing makes ListBox1_DrawItem paint every row.
        ListBox1.DrawMode = DrawMode.OwnerDrawFixed
        byClose = False
        ToolStripComboBox1.SelectedIndex = 0
        ToolStripComboBox2.SelectedIndex = 0
        ToolStripComboBox3.SelectedIndex = 0

        ' The extension lists are read before the paths are loaded, because loading paths selects
        ' a ComboBox1 entry, and that fires ComboBox1_SelectedIndexChanged, which updates the
        ' folder list during Load.
        readVideoExtensionList("videoExtensionList.txt")
        readImageExtensionList("imageExtensionList.txt")

        ' The startup-mode file is read before path.txt. Either missing file shows a message and
        ' closes the form.
        loadTextFileStartupMode()
        loadTextFilePath()
        TextBox2.Focus()

        'check the date to allow using this FREE software or not

        Dim nextDate As Date = CDate("01/07/2012")
        Dim today As Date = Now.Date
        ' myDiff is the number of days from today until the cutoff date, so a value of zero or
        ' more means the cutoff has not passed.
        Dim myDiff = DateDiff(DateInterval.Day, today, nextDate)

        ' FunctionLocked starts False in both branches. After the cutoff, only Timer1 is started,
        ' with a 60000 ms (one-minute) interval.
        If myDiff >= 0 Then
            Timer1.Enabled = False
            FunctionLocked = False
        Else
            Timer1.Enabled = True
            Timer1.Interval = 60000
            FunctionLocked = False
            MsgBox("試用期已過 - 列表將會在一分鐘後鎖上.")
        End If

    End Sub


    ''' <summary>
    ''' Like the other key handlers, this acts only while Button2 is enabled.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If (e.KeyCode = Keys.Enter) And (Button2.Enabled = True) Then
            e.Handled = True
            Call updateFolderList()
        End If
    End Sub

    ''' <summary>
    ''' Enter, Up or Down in the search box moves focus into the results. If nothing is selected,
    ''' the first entry is selected so the keys have something to act on.
    ''' </summary>
    Private Sub TextBox2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox2.KeyDown

        If Button2.Enabled = True Then
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
                e.Handled = True
                If ListBox1.Items.Count > 0 Then
                    ListBox1.Focus()
                    If ListBox1.SelectedIndex = -1 Then
                        ListBox1.SelectedIndex = 0
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hiding picBox2 removes the preview overlay while the user types.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        picBox2.Visible = False

        ' An empty box is searched at once to restore the full list. Otherwise SeachingTimer is
        ' switched off and on again, which restarts its interval, so its Tick fires only after
        ' typing pauses for a full interval.
        If Not startToUpdateList Then
            If TextBox2.Text.Length = 0 Then
                Call searchKeyword(TextBox2.Text.Length)
            Else
                SeachingTimer.Enabled = False
                SeachingTimer.Enabled = True
            End If
        End If
    End Sub



    ''' <summary>
    ''' Keys pressed in the list are either handled there or passed on to the search box, so the
    ''' user can keep typing without clicking back into it.
    ''' </summary>
    Private Sub ListBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyDown
        Dim removeText As String = ""

        If Button2.Enabled = True Then
            ' Ctrl+Enter must be tested before plain Enter, because the plain Enter branch would
            ' also catch it.
            If (e.KeyCode = Keys.Enter) And (e.Control = True) Then
                e.Handled = True
                Call openFolder(False)
            ElseIf (e.KeyCode = Keys.Enter) Then
                e.Handled = True
                Call openFolder(True)
            ElseIf (e.KeyCode = Keys.Up) And (ListBox1.SelectedIndex = 0) Then
                TextBox2.Focus()
                TextBox2.SelectAll()
            ElseIf (e.KeyCode >= Keys.A And e.KeyCode <= Keys.Z) And (e.Control = False And e.Alt = False) Then
                TextBox2.Focus()
                TextBox2.Text &= e.KeyCode.ToString.ToLower
                TextBox2.Select(TextBox2.Text.Length, 1)
            ElseIf (e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9) Then
                TextBox2.Focus()
                removeText = e.KeyCode.ToString.ToLower
                removeText = Replace(removeText, "d", "")
                TextBox2.Text &= removeText
                TextBox2.Select(TextBox2.Text.Length, 1)
            ElseIf (e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9) Then
                TextBox2.Focus()
                removeText = e.KeyCode.ToString.ToLower
                removeText = Replace(removeText, "numpad", "")
                TextBox2.Text &= removeText
                TextBox2.Select(TextBox2.Text.Length, 1)
            ElseIf (e.KeyCode = Keys.Left) Then
                e.Handled = True
                If HScrollBar1.Value > 0 Then
                    HScrollBar1.Value -= 1
                End If
            ElseIf (e.KeyCode = Keys.Right) Then
                e.Handled = True
                If HScrollBar1.Value < HScrollBar1.Maximum Then
                    HScrollBar1.Value += 1
                End If
            End If

        End If

    End Sub

    Private Sub ListBox1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBox1.MouseDoubleClick
        Call openFolder(False)
    End Sub

    Private Sub ListBox1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListBox1.MouseDown

        If e.Button = System.Windows.Forms.MouseButtons.Right And Not FunctionLocked Then
            ' This flag stays set until ListBox1_MouseUp or ListBox1_MouseLeave clears it.
            mouseRightClicking_ListBox = True
            ListBox1.Enabled = False
            ListBox1.Enabled = True

            ' Each right click moves to the next image and wraps to the first. For example, with
            ' Maximum 3, a value of 3 goes back to 0.
            If HScrollBar1.Value + 1 <= HScrollBar1.Maximum Then
                HScrollBar1.Value += 1
            Else
                HScrollBar1.Value = 0
            End If
        ElseIf e.Button = System.Windows.Forms.MouseButtons.Middle Then
            If ListBox1.Items.Count > 0 And ListBox1.SelectedIndex >= 0 Then
                Call OpenVideo(ListBox1.Items(ListBox1.SelectedIndex).ToString)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Ending the right-click state here, or in MouseLeave, whichever comes first, returns focus to
    ''' the list.
    ''' </summary>
    Private Sub ListBox1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles ListBox1.MouseUp
        If Not FunctionLocked Then
            If mouseRightClicking_ListBox Then
                mouseRightClicking_ListBox = False
                ListBox1.Focus()
            End If
        End If
    End Sub

    Private Sub ListBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.MouseLeave
        If Not FunctionLocked Then
            If mouseRightClicking_ListBox Then
                mouseRightClicking_ListBox = False
                ListBox1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paints one row. The background follows a priority: selection highlight, then green for root
    ''' or parent folders, then plum for .lnk entries, then light blue for odd rows, then the
    ''' default colour.
    ''' </summary>
    Private Sub ListBox1_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles ListBox1.DrawItem
        If e.Index >= 0 Then
            Dim number As Integer
            ListBox1.DrawMode = DrawMode.OwnerDrawFixed

            Dim ListBox_brush As System.Drawing.Brush
            Dim backgroundColor As Color
            e.DrawBackground()

            ListBox_brush = Brushes.Black
            backgroundColor = e.BackColor

            ' Odd indexes get the light blue stripe. Later assignments below override it.
            number = e.Index Mod 2

            If number = 1 Then
                backgroundColor = Color.FromArgb(227, 244, 250)
            End If

            ' LastIndexOf(".lnk") > 0 matches any entry that contains ".lnk" after its first
            ' character.
            If ListBox1.Items(e.Index).ToString.ToLower.LastIndexOf(".lnk") > 0 Then
                backgroundColor = Color.Plum
            End If

            ' The folder's full path is compared so that the checks see the same form of the path
            ' that isPath and ParentList use.
            Dim folder As New System.IO.DirectoryInfo(ListBox1.Items(e.Index).ToString)
            If isPath(folder.FullName) Then
                backgroundColor = Color.PaleGreen
            End If

            If inParentList(folder.FullName) Then
                backgroundColor = Color.PaleGreen
            End If

            ' OR-ing Selected into the state leaves the state unchanged only when the Selected bit
            ' is already set, so this test means "row is selected".
            If e.State = (DrawItemState.Selected Or e.State) Then
                e.DrawBackground()
                e.DrawFocusRectangle()
            Else
                Using backgroundBrush As New SolidBrush(backgroundColor)
                    e.Graphics.FillRectangle(backgroundBrush, e.Bounds)
                End Using
            End If
            ' The text uses the row's ForeColor and a fixed 9-point font. Both the font and the
            ' brush are disposed after each row.
            Using itemFont As New Font("新細明體", 9, FontStyle.Regular), itemBrush As New SolidBrush(e.ForeColor)
                e.Graphics.DrawString(ListBox1.Items(e.Index), itemFont, itemBrush, e.Bounds.X + 1, e.Bounds.Y + 2)
            End Using

            ' Rows are drawn at a fixed 16-pixel height to fit the 9-point text drawn 2 pixels
            ' down.
            ListBox1.ItemHeight = 16

        End If

    End Sub

    ''' <summary>
    ''' Returns True for the current root in TextBox1, for any 2- or 3-character path, and for any
    ''' path equal to a ComboBox1 entry.
    ''' </summary>
    Private Function isPath(ByVal path As String) As Boolean
        Dim i As Integer
        isPath = False
        ' And binds tighter than Or, so this reads as (same length as TextBox1 And found at index
        ' 0, meaning equal) Or length 3 Or length 2. For example, "C:\" or "C:" is always True.
        If path.Length = TextBox1.Text.Length And TextBox1.Text.IndexOf(path) = 0 Or path.Length = 3 Or path.Length = 2 Then
            isPath = True
        End If

        ' A path is treated as a configured root when it has the same length as an entry and is
        ' found at index 0 of it, which means the two are equal.
        For i = 0 To ComboBox1.Items.Count - 1
            If (path.Length = ComboBox1.Items(i).ToString.Length And ComboBox1.Items(i).ToString.IndexOf(path) = 0) Then
                isPath = True
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' True when ParentList's IndexOf finds the path. DrawItem uses this to colour such rows green.
    ''' </summary>
    Private Function inParentList(ByVal path As String) As Boolean
        inParentList = False
        If ParentList.IndexOf(path) >= 0 Then
            inParentList = True
        End If
    End Function

    ''' <summary>
    ''' Only file drops are used. Each dropped path is added directly to TextBox1, so dropping one
    ''' folder gives just its path.
    ''' </summary>
    Private Sub TextBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragDrop
        Dim selectedDirectory() As String
        Dim str As String
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            TextBox1.Text = ""
            selectedDirectory = e.Data.GetData(DataFormats.FileDrop, True)
            ' Any earlier text was cleared above, so TextBox1 holds only the dropped paths.
            For Each str In selectedDirectory
                TextBox1.Text &= str

            Next
        End If
    End Sub

    ''' <summary>
    ''' Showing the Copy effect only for file drops makes Windows allow the drop that
    ''' TextBox1_DragDrop handles.
    ''' </summary>
    Private Sub TextBox1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TextBox1.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Fills ComboBox1 from the path file and sorts each entry into localPathList or
    ''' remotePathList. It then selects a starting entry, which fires ComboBox1_SelectedIndexChanged
    ''' and loads that folder.
    ''' </summary>
    Private Sub loadTextFilePath()

        Dim path As String
        Dim targetPathChoiceValue As Integer
        Dim firstRemotePath As Boolean

        ' Without the path file the form is closed, since there is nothing to list.
        If Not File.Exists(Application.StartupPath() & "\" & filename) Then
            MsgBox("找不到檔案 - path.txt，程式強制關閉。", MsgBoxStyle.Exclamation, "檔案路徑錯誤")
            Me.Close()
            Exit Sub
        End If

        ComboBox1.Items.Clear()
        localPathList.Clear()
        remotePathList.Clear()

        ' lineNum holds the ComboBox1 index the current line will get, so targetPathChoiceValue
        ' can be set before the line is counted.
        Dim lineNum As Integer = 0
        path = ""

        Dim highestLetter As Integer
        targetPathChoiceValue = 0
        highestLetter = 0
        firstRemotePath = False

        'open the text file and get the local path list
        Dim fs As New FileStream(Application.StartupPath() & "\" & filename, FileMode.Open, System.IO.FileAccess.Read)
        Dim r As StreamReader = New StreamReader(fs, System.Text.Encoding.UTF8)


        While (r.Peek() <> -1)

            path = r.ReadLine.Trim

            ' Blank lines are no paths and are left out.
            If path.Length > 0 And Not (String.Compare(path, _
                "++++++++++++++++Remote Path++++++++++++++++") = 0) Then
                ComboBox1.Items.Add(path)
            End If

            ' A line counts as local when ":" is its second character (a drive letter) or "/" is
            ' its first. Every other non-blank line except the marker counts as remote.
            If InStr(path, ":") = 2 Or InStr(path, "/") = 1 Then
                localPathList.Add(path)
                path = path.ToLower

                Dim v As Integer
                ' For an ASCII first character, the first byte is its character code. For example,
                ' "d" gives 100 and "c" gives 99, so the existing folder with the highest drive
                ' letter is chosen.
                v = System.Text.Encoding.Default.GetBytes(path.Substring(0, 1))(0)

                ' A / line (47) is chosen ahead of share paths and after any drive letter. It is
                ' checked as listed, since its folders' case counts.
                If (v >= 97 And v <= 122) Or v = 47 Then
                    If Directory.Exists(localPathList(localPathList.Count - 1)) Then
                        If v > highestLetter Then
                            highestLetter = v
                            targetPathChoiceValue = lineNum
                        End If
                    End If
                End If
            ElseIf path.Length > 0 And Not (String.Compare(path, _
                "++++++++++++++++Remote Path++++++++++++++++") = 0) Then
                ' A remote line is chosen only while no local drive has been chosen and only if it
                ' is the first remote folder that exists. For example, with "d:\a", "c:\b", the
                ' marker and "\\srv\x", and d:\a present, index 0 is selected.
                remotePathList.Add(path) 'get the remote path list
                path = path.ToLower

                'check if the directory is exist

                If highestLetter = 0 And Directory.Exists(path) And Not firstRemotePath Then
                    targetPathChoiceValue = lineNum
                    firstRemotePath = True
                End If

            End If

            ' The next line's place in ComboBox1, which holds neither the marker nor blank lines.
            lineNum = ComboBox1.Items.Count
        End While
        r.Close()
        fs.Close()

        ' When no path was listed, nothing is selected, so no folder list is loaded.
        If lineNum > 0 Then
            ComboBox1.SelectedIndex = targetPathChoiceValue
        End If

    End Sub

    ''' <summary>
    ''' Reads three lines: whether the startup mode is "multipath", the default folder level, and
    ''' whether the value is "hiddenLnk". Any other text on the first or third line gives False.
    ''' </summary>
    Private Sub loadTextFileStartupMode()

        If Not File.Exists(Application.StartupPath() & "\" & "startupMode.dat") Then
            startupMode = False
            MsgBox("找不到檔案 - startupMode.dat，程式強制關閉。", MsgBoxStyle.Exclamation, "檔案路徑錯誤")
            Me.Close()
            Exit Sub
        End If

        'open the text file and get the startup mode
        Dim fs As New FileStream(Application.StartupPath() & "\" & "startupMode.dat", FileMode.Open, System.IO.FileAccess.Read)
        Dim r As StreamReader = New StreamReader(fs, System.Text.Encoding.UTF8)
        Dim str As String = ""

        ' The file holds one set of three lines; blank lines after it are not read.
        If (r.Peek() <> -1) Then

            ' The comparison is case-sensitive, so only the exact lower-case word turns the mode
            ' on.
            str = r.ReadLine.Trim
            If (String.Compare(str, "multipath") <> 0) Then
                startupMode = False
            Else
                startupMode = True
            End If

            str = r.ReadLine.Trim
            ' The second line must be an integer, or Integer.Parse throws.
            defaultFolderLv = Integer.Parse(str)

            str = r.ReadLine.Trim
            If (String.Compare(str, "hiddenLnk") <> 0) Then
                hiddenLnk = False
            Else
                hiddenLnk = True
            End If

        End If
        r.Close()
        fs.Close()

    End Sub

    ''' <summary>
    ''' TextBox1 always mirrors the combo text. searchKeyword strips it as the root prefix, and
    ''' isPath compares against it.
    ''' </summary>
    Private Sub ComboBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.TextChanged
        TextBox1.Text = ComboBox1.Text
    End Sub

    Private Sub ComboBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ComboBox1.KeyDown
        If Button2.Enabled = True Then
            If (e.KeyCode = Keys.Enter) Then
                e.Handled = True
                Call updateFolderList()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any change of selection, including the one made by loadTextFilePath at startup, reloads the
    ''' folder list.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Call updateFolderList()
    End Sub

    ''' <summary>
    ''' Handles navigation while the pointer is over the preview or its scroll bar, the global Ctrl
    ''' shortcuts and F5, and blocks Alt+F4 unless allowclose is set.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If Button2.Enabled = True Then

            ' List navigation here works only while insidePicBox or insideHScrollBar is set, the
            ' list is not empty, and functions are not locked.
            If (insidePicBox Or insideHScrollBar) And (ListBox1.Items.Count > 0 And Not FunctionLocked) Then
                e.Handled = True


                ' Selecting the first entry when nothing is selected gives Up, Down and Enter a
                ' starting row.
                If ListBox1.SelectedIndex < 0 Then
                    ListBox1.SelectedIndex = 0
                End If

                If (e.KeyCode = Keys.Down) Then

                    If ListBox1.SelectedIndex + 1 <= ListBox1.Items.Count - 1 Then
                        ListBox1.SelectedIndex += 1
                    End If
                ElseIf (e.KeyCode = Keys.Up) Then

                    If ListBox1.SelectedIndex - 1 >= 0 Then
                        ListBox1.SelectedIndex -= 1
                    End If
                ElseIf (e.KeyCode = Keys.Enter) And (e.Control = True) Then
                    ' Ctrl+Enter is tested before plain Enter, as in ListBox1_KeyDown.
                    e.Handled = True
                    Call openFolder(False)
                ElseIf (e.KeyCode = Keys.Enter) Then
                    e.Handled = True
                    Call openFolder(True)

                ElseIf (e.KeyCode = Keys.Left) Then
                    e.Handled = True
                    If HScrollBar1.Value > 0 Then
                        HScrollBar1.Value -= 1
                    End If
                ElseIf (e.KeyCode = Keys.Right) Then
                    e.Handled = True
                    If HScrollBar1.Value < HScrollBar1.Maximum Then
                        HScrollBar1.Value += 1
                    End If
                End If
                ' The overlay picBox2 is shown only while picBox1 has an image.
                If Not picBox1.Image Is Nothing Then
                    picBox2.Visible = True
                ElseIf picBox1.Image Is Nothing Then
                    picBox2.Visible = False
                End If

            End If

            ' These shortcuts apply whether or not the pointer is over the preview.
            If (e.KeyCode = Keys.F) And (e.Control = True) Then
                e.Handled = True
                TextBox2.Focus()
            ElseIf (e.KeyCode = Keys.D) And (e.Control = True) Then
                e.Handled = True
                ComboBox1.Focus()
            ElseIf (e.KeyCode = Keys.O) And (e.Control = True) Then
                e.Handled = True
                Call RamdomOpenVideo()
            ElseIf (e.KeyCode = Keys.P) And (e.Control = True) Then
                e.Handled = True
                If ListBox1.Items.Count > 0 And ListBox1.SelectedIndex >= 0 Then
                    Call OpenVideo(ListBox1.Items(ListBox1.SelectedIndex).ToString)
                End If

            ElseIf e.KeyCode = Keys.F5 Then
                Call updateFolderList()
            End If

        End If

        ' Alt+F4 is marked handled unless allowclose is True.
        If e.KeyCode = Keys.F4 And e.Alt Then
            If Not allowclose Then
                e.Handled = True
            End If
        End If

    End Sub 'Form1_KeyDown

End Class
