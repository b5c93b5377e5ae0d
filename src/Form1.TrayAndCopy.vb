' Handles hiding the form to the notification area, copying a dropped folder into the folder
' selected in ListBox1, and several small menu, tip and text helpers. Minimizing calls hiddenForm.
' Form1_Resize, the tray icon and its menu items share isFormHidden and lastFormState, so a left
' click either restores the window or minimizes it again. A folder dropped on a selected row is
' confirmed, copied by the recursive CopyDirectory while ProgressBar1 advances a fixed step per
' file, and then the list is rebuilt and the copy is reselected. ChangeCharToHalf and isImageFile
' are text helpers for character width and extension matching.
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents lbTips As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Extension strings. isImageFile compares them with file extensions case-insensitively.
    ''' </summary>
    Dim videoExtensionList As ArrayList
    Dim imageExtensionList As ArrayList
    ''' <summary>
    ''' Mirrors the last value passed to CloseButtonControl.
    ''' </summary>
    Dim allowclose As Boolean
    Private Declare Function RemoveMenu Lib "user32" (ByVal hMenu As IntPtr, ByVal nPosition As Integer, ByVal wFlags As Integer) As IntPtr
    Private Declare Function GetSystemMenu Lib "user32" (ByVal hWnd As IntPtr, ByVal bRevert As Boolean) As IntPtr
    Private Declare Function GetMenuItemCount Lib "user32" (ByVal hMenu As IntPtr) As Integer
    Private Declare Function DrawMenuBar Lib "user32" (ByVal hwnd As IntPtr) As Boolean
    ''' <summary>
    ''' Path built from the items of the last file drop. With a single dropped folder it is just
    ''' that folder's path.
    ''' </summary>
    Dim drapFolderPath As String
    ''' <summary>
    ''' Last window state that was not Minimized, so a restore from the tray returns to Normal or
    ''' Maximized.
    ''' </summary>
    Dim lastFormState As FormWindowState
    ''' <summary>
    ''' Picks what a left click on the tray icon does: restore when True, minimize when False.
    ''' </summary>
    Dim isFormHidden As Boolean

    ''' <summary>
    ''' Returns True when any listed extension occurs inside the file's extension, compared in lower
    ''' case. For example ".JPG" matches a list entry ".jpg".
    ''' </summary>
    Private Function isImageFile(ByVal dir As FileInfo) As Boolean
        Dim i As Integer
        Dim result As Boolean = False
        i = 0
        For i = 0 To imageExtensionList.Count - 1
            If InStr(dir.Extension.ToLower, imageExtensionList(i).ToString.ToLower) > 0 Then
                result = True
                ' Setting the counter past the end makes Next leave the loop at the first match.
                i = imageExtensionList.Count
            End If
        Next
        Return (result)
    End Function

    Public Sub CloseButtonControl(ByVal hwnd As IntPtr, ByVal enableCloseButton As Boolean)
        Dim hmenu As IntPtr
        ' Keeps the close flag and the tray Exit item (ToolStripMenuItem2) in step with the
        ' requested state.
        allowclose = enableCloseButton
        ' When enableCloseButton is True, GetSystemMenu is asked to revert the window menu to its
        ' default items.
        hmenu = GetSystemMenu(hwnd, enableCloseButton)
        ToolStripMenuItem2.Enabled = enableCloseButton
        Dim n As Integer = GetMenuItemCount(hmenu)
        ' Removes the last item first so that position n - 2 still points at the item before it.
        ' MF_BYPOSITION makes both calls count positions from the top of the system menu.
        RemoveMenu(hmenu, n - 1, MF_BYPOSITION Or 2)
        RemoveMenu(hmenu, n - 2, MF_BYPOSITION Or 2)
        DrawMenuBar(hwnd)
    End Sub

    ''' <summary>
    ''' Switches between tray-hidden and shown, and enables only the tray item that makes sense for
    ''' each state.
    ''' </summary>
    Private Sub hiddenForm(ByVal hidden As Boolean)
        If (hidden) Then
            isFormHidden = True
            ToolStripMenuItem1.Enabled = True
            ToolStripMenuItem3.Enabled = False
            Me.Hide()
            Me.TopMost = False
        Else
            isFormHidden = False
            ToolStripMenuItem1.Enabled = False
            ToolStripMenuItem3.Enabled = True
            Me.Show()
            ' Restores the remembered Normal or Maximized state, because the window was Minimized
            ' when it was hidden.
            Me.WindowState = lastFormState
            ' Turning TopMost on and then off brings the restored window to the front without
            ' leaving it pinned above other windows.
            Me.TopMost = True
            Me.TopMost = False
        End If
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Minimizing from any source, including the tray menu, ends up here and hides the form.
        If (Me.WindowState = FormWindowState.Minimized) Then
            hiddenForm(True)
        Else
            lastFormState = Me.WindowState
        End If

    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        If (e.Button = MouseButtons.Right) Then
            NotifyIcon1.ContextMenuStrip.Show()
        ElseIf (e.Button = MouseButtons.Left) Then
            If (isFormHidden) Then
                hiddenForm(False)
            Else
                ' Minimizing instead of hiding directly lets Form1_Resize do the hiding, so the
                ' menu state is updated in one place.
                Me.WindowState = FormWindowState.Minimized
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        Me.Close()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        hiddenForm(False)
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    Private Sub TSMI_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_Update.Click
        updateFolderList()

    End Sub

    Private Sub TSMI_LuckyDraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_LuckyDraw.Click
        RamdomOpenVideo()
    End Sub
    Private Sub TSMI_ExportList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_ExportList.Click
        ExportList()
    End Sub
    Private Sub SeachingTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeachingTimer.Tick

        ' Disabling the timer first makes each start of the timer run exactly one search, with the
        ' current keyword length.
        SeachingTimer.Enabled = False
        searchKeyword(TextBox2.Text.Length)
    End Sub

    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        Dim myFiles() As String
        Dim file As String
        ' Drops are ignored unless a target row is selected. DragOver applies the same rule.
        If ListBox1.SelectedIndex >= 0 Then
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                drapFolderPath = ""
                myFiles = CType(e.Data.GetData(DataFormats.FileDrop, True), String())

                For Each file In myFiles
                    drapFolderPath = drapFolderPath & file
                Next

                ' The copy also needs ChangeFolderNameToolStripMenuItem to be enabled, so the drop
                ' is skipped while that item is disabled.
                If drapFolderPath.Length > 0 And ChangeFolderNameToolStripMenuItem.Enabled Then
                    Dim oldFolder As DirectoryInfo = New DirectoryInfo(drapFolderPath)
                    ' The target is a subfolder of the selected folder, named after the dropped
                    ' folder.
                    Dim newfolder As DirectoryInfo = New DirectoryInfo(ListBox1.Items(ListBox1.SelectedIndex) & "\" & oldFolder.Name())
                    Dim message As String = ""
                    message = "是否覆製 " & vbNewLine & oldFolder.FullName()
                    message = message & vbNewLine & " 到 " & vbNewLine & newfolder.FullName() & vbNewLine & "?"

                    If (oldFolder.Exists()) Then
                        If newfolder.Parent.Exists Then
                            If MsgBox(message, MsgBoxStyle.YesNo, "覆製資料夾") = MsgBoxResult.Yes Then
                                Dim fileCount As Integer
                                fileCount = getAllFiles(oldFolder).Length
                                ' An empty source still gets a step of 100, which avoids a
                                ' division by zero.
                                If (fileCount <= 0) Then
                                    fileCount = 1
                                End If
                                ' The integer step per file. For example, 7 files give 14 per file
                                ' (98 in total), and 150 files give 0, so the bar does not move.
                                Dim ProgressBarPerValue As Integer = 100 \ fileCount
                                ProgressBar1.Value = 0
                                systemBusy(True)
                                ' Overwrite is True, so files already in the destination are
                                ' replaced. A copy that fails part way shows why, and what was
                                ' copied stays.
                                Try
                                    CopyDirectory(oldFolder.FullName, newfolder.FullName, ProgressBarPerValue, True)
                                Catch ex As Exception
                                    MsgBox(ex.Message, MsgBoxStyle.Critical, "覆製資料夾")
                                End Try
                                systemBusy(False)

                                updateFolderList()

                                Dim newFolderInTheList As Integer
                                ' The list is rebuilt after the copy. The new folder is selected
                                ' if it is listed, otherwise its parent, and the selection is left
                                ' unchanged if neither is found.
                                newFolderInTheList = ListBox1.Items.IndexOf(newfolder.FullName)

                                If (newFolderInTheList < 0) Then
                                    newFolderInTheList = ListBox1.Items.IndexOf(newfolder.Parent.FullName)
                                End If
                                If (newFolderInTheList >= 0) Then
                                    ListBox1.SelectedIndex = newFolderInTheList
                                End If

                            End If
                        End If
                    Else

                        MsgBox(oldFolder.FullName + " 不是正確資料夾名稱.", MsgBoxStyle.Critical, "不正確資料夾路徑")
                    End If


                End If

            End If

        End If
    End Sub


    Private Sub ListBox1_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragOver
        ' While no row is selected, Effect is not set here.
        If ListBox1.SelectedIndex >= 0 Then
            If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
                e.Effect = DragDropEffects.Copy

            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recursively copies SourcePath into DestPath. Files are copied before subfolders at every
    ''' level, and all levels add the same ProgressBarPerValue to the shared ProgressBar1.
    ''' </summary>
    Public Sub CopyDirectory( _
    ByVal SourcePath As String, ByVal DestPath As String, _
    ByVal ProgressBarPerValue As Integer, Optional ByVal Overwrite As Boolean = False)
        'make sure the source directory exists
        Dim objSourceDir As New DirectoryInfo(SourcePath)
        Dim objDestDir As New DirectoryInfo(DestPath)
        If objSourceDir.Exists Then
            ' A destination inside the source would copy its own new folders again and again.
            If (objDestDir.FullName & Path.DirectorySeparatorChar).StartsWith(objSourceDir.FullName.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar) Then
                Throw New IOException("Destination directory is inside the source directory: " + objDestDir.FullName)
            End If
            'if directory does not exist, create it.
            If Not objDestDir.Parent.Exists Then
                Throw New DirectoryNotFoundException _
                  ("Destination directory does not exist: " + objDestDir.Parent.FullName)
            End If
            If Not objDestDir.Exists Then
                objDestDir.Create()
            End If
            'copy all files from current directory to destination directory.
            Dim objFile As FileInfo
            For Each objFile In objSourceDir.GetFiles()
                ' DoEvents keeps the form painting during long copies, but it also lets other UI
                ' events run between files.
                Application.DoEvents()
                If Overwrite = True Then
                    objFile.CopyTo(System.IO.Path.Combine(objDestDir.FullName, objFile.Name), True)
                Else
                    ' Without Overwrite, files that already exist in the destination are skipped,
                    ' not replaced.
                    If Not System.IO.File.Exists(System.IO.Path.Combine(objDestDir.FullName, objFile.Name)) Then
                        objFile.CopyTo(System.IO.Path.Combine(objDestDir.FullName, objFile.Name), False)
                    End If
                End If
                ' Capped at 100 so that rounding of the step cannot push the bar out of range.
                If ProgressBar1.Value + ProgressBarPerValue <= 100 Then
                    ProgressBar1.Value += ProgressBarPerValue
                End If

                If ProgressBarPerValue > 0 Then
                    ' Shows the files done and the total as multiples of the step. With 7 files
                    ' and a step of 14, the final value 98 shows "7/7".
                    ToolStripStatusLabel1.Text = "Copying File..." + CStr(ProgressBar1.Value \ ProgressBarPerValue) + "/" + CStr(100 \ ProgressBarPerValue)
                Else
                    ToolStripStatusLabel1.Text = "Copying File..."
                End If
            Next
            'copy all subdirectories to destination directory.
            Dim objSubDir As DirectoryInfo
            For Each objSubDir In objSourceDir.GetDirectories()

                Application.DoEvents()
                ' Subfolders keep the same Overwrite choice and step, so the bar counts files
                ' across the whole tree.
                CopyDirectory(objSubDir.FullName, System.IO.Path.Combine(objDestDir.FullName, objSubDir.Name), ProgressBarPerValue, Overwrite)
            Next
        Else
            Throw New DirectoryNotFoundException("Source directory does not exist: " + objSourceDir.FullName)
        End If
    End Sub


    Private Sub cbSortByLastWriteDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSortByLastWriteDate.CheckedChanged
        ' The search box is cleared before the list is re-sorted.
        TextBox2.Text = ""
        If cbSortByLastWriteDate.Checked Then
            sortByLastWriteDate(True, False)
        Else
            sortByLastWriteDate(False, False)
        End If

    End Sub
    Private Sub AboutGARRIVIKToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutGARRIVIKToolStripMenuItem.Click
        Dim message As String = ""
        message = message & "Creator: Jordan Vale" + vbNewLine + vbNewLine + "Version 1.2.6"

        MsgBox(message, MsgBoxStyle.OkOnly, "Copyright.")
    End Sub


    Private Sub CheckUpdatePostToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles CheckUpdatePostToolStripMenuItem.Click
        System.Diagnostics.Process.Start("https://updates.example/home")
    End Sub

    Private Sub ImageExtensionSettingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageExtensionSettingToolStripMenuItem.Click
        ' Opens the extension list file with its associated program and asks for a restart, so
        ' edits to the file are not picked up by this call.
        System.Diagnostics.Process.Start(Application.StartupPath + "\imageExtensionList.txt")
        MsgBox("請重新啟動 Personal Film Searcher.", MsgBoxStyle.Information, "重新啟動")

    End Sub

    Private Sub VideoExtensionSettingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VideoExtensionSettingToolStripMenuItem.Click
        System.Diagnostics.Process.Start(Application.StartupPath + "\videoExtensionList.txt")
        MsgBox("請重新啟動 Personal Film Searcher.", MsgBoxStyle.Information, "重新啟動")

    End Sub

    ''' <summary>
    ''' Converts full-width letters, digits and spaces to half-width and keeps every other character
    ''' as it was. For example, a full-width "Ａ" narrows and lowercases to "a" (byte 97), so the
    ''' narrowed "A" of the original is kept, with its case.
    ''' </summary>
    Private Function ChangeCharToHalf(ByVal str As String) As String
        Dim myChar As String = ""
        Dim charCode As Integer
        Dim result As String = ""
        Dim tempstr As String = ""
        charCode = 0
        If str.Length > 0 Then
            For i As Integer = 0 To str.Length - 1
                ' The test uses the first byte of the narrowed, lower-cased character under the
                ' system default encoding.
                charCode = System.Text.Encoding.Default.GetBytes(StrConv(str, VbStrConv.Narrow).ToLower.Substring(i, 1))(0)
                If (charCode >= 97 And charCode <= 122) Or (charCode >= 48 And charCode <= 57) Or charCode = 32 Then
                    ' The output is built from the original character, so letter case is preserved
                    ' even though the test is done in lower case.
                    tempstr = StrConv(str.Substring(i, 1), VbStrConv.Narrow)
                Else
                    tempstr = str.Substring(i, 1)
                End If
                result = result & tempstr

            Next
        Else
            result = str
        End If

        ChangeCharToHalf = result
    End Function

    Private Sub lbTips_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTips.MouseClick
        ToolTip1.IsBalloon = False
        ToolTip1.ToolTipTitle = "Tips"
        ToolTip1.ToolTipIcon = ToolTipIcon.Info
        ToolTip1.ShowAlways = True
        ' Shows the label's own text as a tip anchored to the label when it is clicked.
        ToolTip1.Show(lbTips.Text, lbTips)
    End Sub
    Private Sub lbTips_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbTips.MouseLeave
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Button2 being enabled acts as the gate for opening the selected item.
        If Button2.Enabled Then
            If ListBox1.Items.Count > 0 And ListBox1.SelectedIndex >= 0 Then
                OpenVideo(ListBox1.Items(ListBox1.SelectedIndex).ToString)
            End If
        End If
    End Sub

End Class
