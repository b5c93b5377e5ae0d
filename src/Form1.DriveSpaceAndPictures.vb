' Shows drive-space labels read through WMI, loads the images of the folder selected in the list
' into two picture boxes, puts the form into a busy state and back, and refills the folder list in
' either stored order or sorted by a table column. Selecting a list entry calls changePic with -1,
' which rescans that folder and fills three parallel lists and the scroll bar range; a later call
' with an index shows that image from those lists. systemBusy(True) must come before
' systemBusy(False), because the second call restores each control's Enabled from a snapshot the
' first one took, matched by position. sortByLastWriteDate wraps its refill in that pair unless
' its caller says the form is already busy.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Environment
Imports VideoPlayer.VideoPlayer
Imports System.Security.Cryptography
Imports System.Text
Imports System.Management
Imports CustomControl1

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "declare"
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents picBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents picBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangeFolderNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TSMI_Update As ToolStripMenuItem
    Friend WithEvents TSMI_LuckyDraw As ToolStripMenuItem
    Friend WithEvents TSMI_ExportList As ToolStripMenuItem
    Friend WithEvents SeachingTimer As Timer
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents cbSortByLastWriteDate As CheckBox
    Friend WithEvents CheckUpdatePostToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutGARRIVIKToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ImageExtensionSettingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents VideoExtensionSettingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents lbListInfo As Label
    ''' <summary>
    ''' Plain list source for the folder list when it is not sorted by the table.
    ''' </summary>
    Private AL As ArrayList
    ''' <summary>
    ''' Table bound to DataGridView1 when sorting; its first column supplies the text put into
    ''' ListBox1.
    ''' </summary>
    Private AL_Table As DataTable
    ''' <summary>
    ''' imageList, imageListBySearch and DirectoryList are filled together in changePic, so the same
    ''' index refers to one image file in all three.
    ''' </summary>
    Private imageList As ArrayList
    Private DirectoryList As ArrayList
    ''' <summary>
    ''' When True, changePic also skips paths found in localPathList or remotePathList, not only the
    ''' path in TextBox1.
    ''' </summary>
    Public startupMode As Boolean
    Private localPathList As ArrayList
    Private remotePathList As ArrayList
    Private FunctionLocked As Boolean
    Private imageListBySearch As ArrayList
    Private startToUpdateList As Boolean
    ''' <summary>
    ''' Number of drive labels added by the last loadDriveSpace call, used to find and dispose them
    ''' on the next call.
    ''' </summary>
    Private lastDeviceNumber As Integer
    ''' <summary>
    ''' Enabled states saved by systemBusy(True), one per entry of Me.Controls in collection order.
    ''' </summary>
    Private controlList As ArrayList
    Private Const MF_BYPOSITION As Integer = 1024
    Friend WithEvents SearchByArzonToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label8 As Label
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Button1 As Button
#End Region

#Region "Load Drive Space"
    Private Sub loadDriveSpace(ByVal isHostDevice As Boolean)
        Dim m As ManagementObject
        Dim mo As ManagementObjectSearcher
        Dim i As Integer
        ' Free space at or below this many GB turns a drive's label red.
        Dim lowSpaceLimit As Integer = 10
        mo = New ManagementObjectSearcher("SELECT * FROM Win32_LogicalDisk")
        Dim statusdisp As String = "Space:" & vbCrLf & "-------------"
        Label8.Text = statusdisp
        Dim loc1 As Point
        i = 0
        loc1 = Label8.Location

        ' Labels from the previous call are disposed, which takes them off the form, before new
        ' ones are added. The "alb" plus 80-plus-index names here must match the ones built below.
        For j = 0 To lastDeviceNumber - 1
            Try
                Me.Controls("alb" & (80 + j)).Dispose()
            Catch ex As System.Exception
            End Try
        Next
        i = 0

        ' Each matching drive gets its own label, stacked 75 pixels apart from Label8's position,
        ' so the third drive (i = 2) sits 150 pixels below it.
        For Each m In mo.Get()

            ' Lets the form repaint while the WMI results are read.
            Application.DoEvents()

            ' Only drives whose MediaType reads as "12" or as an empty string get a label; other
            ' drives are passed over and do not advance i.
            If System.Convert.ToString(m("MediaType")) = "12" Or System.Convert.ToString(m("MediaType")) = "" Then
                statusdisp = ""
                Dim l As MyLabel = New MyLabel
                l.SetDirText(m("DeviceID"))
                l.Name = "alb" & (80 + i)
                l.Location = New System.Drawing.Point(loc1.X, loc1.Y + (i * 75))
                statusdisp &= "Free in " & m("DeviceID") & vbCrLf
                ' Dividing by 1024 three times turns bytes into GB. For example, 2,199,023,255,552
                ' bytes becomes 2048, which is then shown as 2.0 TB.
                Dim total As Double = CDbl(m("Size") / 1024 / 1024 / 1024)
                Dim freeGB As Double = CDbl(m("FreeSpace") / 1024 / 1024 / 1024)
                ' Free space of 1000 GB or more is shown in TB, so 1,500 GB is shown as 1.5 TB;
                ' under 1 GB it is shown in MB, so 0.5 GB is shown as 512.0 MB.
                If freeGB >= 1000 Then ' 1TB
                    statusdisp = statusdisp & String.Format("{0:n1}", freeGB / 1024) & " TB" & vbCrLf
                ElseIf freeGB < 1 Then
                    statusdisp = statusdisp & String.Format("{0:n1}", freeGB * 1024) & " MB" & vbCrLf
                Else
                    statusdisp = statusdisp & String.Format("{0:n1}", freeGB) & " GB" & vbCrLf
                End If


                ' Total size uses the same unit thresholds, but TB and MB values get two decimals
                ' and GB values one.
                If total >= 1000 Then ' 1TB
                    statusdisp = statusdisp & "-------------" & vbCrLf & "(MAX.)" & vbCrLf & String.Format("{0:n2}", total / 1024) & " TB"
                ElseIf total < 1 Then
                    statusdisp = statusdisp & "-------------" & vbCrLf & "(MAX.)" & vbCrLf & String.Format("{0:n2}", total * 1024) & " MB"
                Else
                    statusdisp = statusdisp & "-------------" & vbCrLf & "(MAX.)" & vbCrLf & String.Format("{0:n1}", total) & " GB"

                End If

                With l
                    .Font = Me.Label8.Font
                    .BorderStyle = Windows.Forms.BorderStyle.Fixed3D
                    .AutoSize = True
                    If freeGB <= lowSpaceLimit Then
                        .BackColor = Color.Red
                        .SetBGColor(Color.Red)
                        .SetToolTips("磁碟機空間沙於 10 GB", l)
                    Else
                        .BackColor = Color.FromArgb(90, 240, 255)
                        l.SetBGColor(Color.FromArgb(90, 240, 255))
                        .SetToolTips("磁碟機空間充足", l)
                    End If
                    ' Labels are still created and added when isHostDevice is False; they are only
                    ' hidden.
                    If isHostDevice = True Then
                        .Visible = True
                    Else
                        .Visible = False
                    End If
                    .TextAlign = ContentAlignment.TopRight
                    .Text = statusdisp
                End With
                Me.Controls.Add(l)
                i = i + 1
                ' Set only inside the matching branch, so if no drive matches, the count from the
                ' previous call stays and that many labels are looked up again next time.
                lastDeviceNumber = i

            End If
        Next

    End Sub

#End Region

#Region "button click"
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        openFolder(True)
    End Sub


    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        updateFolderList()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim dirInfo As DirectoryInfo

        If ListBox1.SelectedIndex >= 0 Then
            ' Runs before the color choice below, so HScrollBar1.Maximum already reflects the
            ' newly selected folder.
            changePic(System.Convert.ToString(ListBox1.SelectedItem), -1)
            dirInfo = New DirectoryInfo(System.Convert.ToString(ListBox1.SelectedItem))
            ToolStripStatusLabel1.Text = System.Convert.ToString(ListBox1.SelectedItem) & " [" & dirInfo.LastWriteTime & "]"
            ' The background is recolored only when the form is not using the default Control
            ' color.
            If Me.BackColor <> SystemColors.Control Then
                ' IndexOf must be above 0, so the marker text counts only when it appears after
                ' the first character of the path.
                If System.Convert.ToString(ListBox1.SelectedItem).IndexOf("中文字幕") > 0 Then
                    Me.BackColor = Color.Black
                ElseIf HScrollBar1.Maximum = 0 Then
                    Me.BackColor = Color.FromArgb(33, 33, 33)
                Else
                    Me.BackColor = Color.FromArgb(32, 37, 67)
                End If
            End If
        End If

    End Sub


    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        RamdomOpenVideo()
    End Sub

#End Region

#Region "function"
    ''' <summary>
    ''' With changeIndex = -1 the folder at path is rescanned and its first image shown; with any
    ''' other value, changeIndex is an index into imageList as filled by the last rescan.
    ''' </summary>
    Private Sub changePic(ByVal path As String, ByVal changeIndex As Integer)
        Dim chk As Boolean
        Dim picCount As Integer = 0
        chk = False

        ' The folder in TextBox1, and in startup mode every listed local and remote path, is
        ' compared trimmed and case-insensitively, and a match shows no pictures.
        Dim isChk As Boolean = True
        Dim j As Integer = 0
        If startupMode = True Then
            If String.Compare(path.ToLower.Trim, TextBox1.Text.ToLower.Trim) = 0 Then
                isChk = False
            End If

            For j = 0 To localPathList.Count - 1
                If String.Compare(path.ToLower.Trim, System.Convert.ToString(localPathList(j)).ToLower.Trim) = 0 Then
                    isChk = False
                End If

            Next

            For j = 0 To remotePathList.Count - 1
                If String.Compare(path.ToLower.Trim, System.Convert.ToString(remotePathList(j)).ToLower.Trim) = 0 Then
                    isChk = False
                End If
            Next
        Else
            If String.Compare(path.ToLower.Trim, TextBox1.Text.ToLower.Trim) = 0 Then
                isChk = False
            End If
        End If

        ' InStr returns 0 when ".lnk" is not found, and 0 compares equal to False, so paths
        ' containing ".lnk" are skipped.
        If InStr(path, ".lnk") = False And isChk = True Then

            Try
                If changeIndex = -1 Then
                    '第一張相片取樣 後面不在解析
                    '分析上下頁同檔案夾
                    imageList.Clear()
                    imageListBySearch.Clear()
                    DirectoryList.Clear()
                    HScrollBar1.Value = 0
                    HScrollBar1.Maximum = 0

                    Dim oDir As New DirectoryInfo(path)

                    ' Only the first image file is decoded; later ones are just recorded, which
                    ' keeps the scan cheap for large folders.
                    For Each oFile As FileInfo In getAllFiles(oDir)

                        If isImageFile(oFile) = True Then
                            If picCount = 0 Then
                                ' DownloadData reads the file's bytes, and the Bitmap is built
                                ' from a MemoryStream over them; both picture boxes then share the
                                ' same Image object.
                                Dim cli As New System.Net.WebClient
                                Dim imageBytes() As Byte
                                imageBytes = cli.DownloadData(oFile.FullName)
                                Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream(imageBytes)
                                picBox1.Image = New Bitmap(ms)
                                picBox2.Image = picBox1.Image
                            End If

                            imageList.Add(oFile.FullName)
                            ' Replace removes every occurrence of the extension from the
                            ' lowercased name, so "Photo.JPG" is stored as "photo".
                            imageListBySearch.Add(Replace(oFile.Name.ToLower, oFile.Extension.ToLower, ""))
                            DirectoryList.Add(System.Convert.ToString(oFile.Directory))
                            picCount = picCount + 1
                            chk = True
                        End If

                    Next

                    ' Maximum is set only after the loop; with 5 images it becomes 4, so scroll
                    ' values 0 to 4 match imageList indexes. If an exception stops the scan, the
                    ' lists stay partly filled and Maximum stays 0.
                    If imageList.Count - 1 >= 0 Then
                        HScrollBar1.Maximum = imageList.Count - 1
                    End If
                Else

                    chk = True
                    Dim cli As New System.Net.WebClient
                    Dim imageBytes() As Byte
                    imageBytes = cli.DownloadData(System.Convert.ToString(imageList.Item(changeIndex)))
                    Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream(imageBytes)
                    picBox1.Image = New Bitmap(ms)
                    picBox2.Image = picBox1.Image
                End If
            Catch ex As System.Exception

            End Try

        Else
            HScrollBar1.Value = 0
            HScrollBar1.Maximum = 0
        End If

        ' chk stays False when nothing was loaded, including after a swallowed exception, so stale
        ' pictures are cleared.
        If chk = False Then
            picBox1.Image = Nothing
            picBox2.Image = Nothing
        End If
    End Sub

    Private Sub systemBusy(ByVal isSystemBusy As Boolean)
        ' These menu items are disabled on every call and turned back on only in the restore
        ' branch.
        ChangeFolderNameToolStripMenuItem.Enabled = False
        FileToolStripMenuItem.Enabled = False
        '路徑是網絡模式停用rename

        TSMI_Update.Enabled = False
        TSMI_LuckyDraw.Enabled = False
        TSMI_ExportList.Enabled = False

        Dim isLocalPath As Boolean = False
        ' A path starting with "\\" counts as a network path; renaming and the File menu stay
        ' disabled for it after restore.
        If Not TextBox1.Text.Trim.IndexOf("\\") = 0 Then
            isLocalPath = True
        End If

        If isSystemBusy = True Then

            CloseButtonControl(Me.Handle, False)


            ' The snapshot is rebuilt on each busy call, so nested busy calls would overwrite the
            ' saved states.
            controlList.Clear()

            ProgressBar1.Visible = True
            Dim i As Integer = 0

            For i = 0 To Me.Controls.Count - 1
                controlList.Add(Me.Controls(i).Enabled)
                Me.Controls(i).Enabled = False
            Next
            ' The status strip is re-enabled so progress text stays usable while everything else
            ' is locked.
            StatusStrip1.Enabled = True
            ToolStripStatusLabel1.Enabled = True
        Else

            Dim i As Integer = 0
            ProgressBar1.Visible = False
            For i = 0 To Me.Controls.Count - 1

                Application.DoEvents()
                ' Restores by position, so Me.Controls must have the same count and order as when
                ' the snapshot was taken; adding or removing controls in between misaligns the
                ' states or runs past the list.
                Me.Controls(i).Enabled = CBool(controlList(i))
            Next
            If isLocalPath = True Then
                ChangeFolderNameToolStripMenuItem.Enabled = True
                FileToolStripMenuItem.Enabled = True
            Else
                ChangeFolderNameToolStripMenuItem.Enabled = False
                FileToolStripMenuItem.Enabled = False
            End If

            ' FunctionLocked keeps ListBox1 disabled even if its saved state was enabled.
            If FunctionLocked = True Then
                ListBox1.Enabled = False
            End If
            TSMI_Update.Enabled = True
            TSMI_LuckyDraw.Enabled = True
            TSMI_ExportList.Enabled = True

            CloseButtonControl(Me.Handle, True)

        End If

    End Sub
    ''' <summary>
    ''' When isSystemBusy is True, the caller has already locked the form, so the list is neither
    ''' cleared nor wrapped in systemBusy here, and new items are appended to what it holds.
    ''' </summary>
    Private Sub sortByLastWriteDate(ByVal byLastWriteDate As Boolean, ByVal isSystemBusy As Boolean)
        Dim selectedItemName As String = ""

        picBox1.Image = Nothing
        If isSystemBusy = False Then
            If ListBox1.SelectedIndex > -1 Then
                selectedItemName = Me.ListBox1.SelectedItem
            End If
            ListBox1.Items.Clear()
            startToUpdateList = True
            systemBusy(True)
        End If


        ' Hiding the list while it fills avoids a repaint for every added item.
        ListBox1.Visible = False
        If byLastWriteDate = True Then
            DataGridView1.DataSource = AL_Table
            DataGridView1.AutoResizeColumns()
            ' The grid is sorted descending by its second column, and its first-column values are
            ' then copied into ListBox1 in that order.
            DataGridView1.Sort(DataGridView1.Columns(1), System.ComponentModel.ListSortDirection.Descending)
            For i = 0 To DataGridView1.RowCount - 1
                Application.DoEvents()
                ListBox1.Items.Add(DataGridView1(0, i).Value.ToString)
            Next

        Else
            For i = 0 To AL.Count - 1
                Application.DoEvents()
                ListBox1.Items.Add(AL.Item(i).ToString)
            Next

        End If
        ListBox1.Visible = True

        If isSystemBusy = False Then
            ' The previous selection is restored only in unsorted mode; if the name is no longer
            ' present, IndexOf gives -1 and nothing is selected.
            If selectedItemName.Length > 0 And byLastWriteDate = False Then
                ListBox1.SelectedIndex = ListBox1.Items.IndexOf(selectedItemName)
            End If
            ' systemBusy(False) runs before startToUpdateList is cleared, so the flag stays set
            ' until controls are restored.
            systemBusy(False)
            startToUpdateList = False
        End If

        ListBox1.Focus()
    End Sub


#End Region
End Class
