' Lists the video files found under a folder and starts one with its default program. On load,
' OpenVideo fills VideoList and the list box from the same loop and in the same order, so a
' list-box index is also a VideoList index. One match plays at once and the form closes. With no
' matches the work passes to Form1.openFolder and the form closes. With several matches the user
' picks one by the play button, a double-click or a middle click.
Imports System.IO

Public Class PlayList

    ''' <summary>
    ''' Must be set before the form is shown, because Load reads it once to scan.
    ''' </summary>
    Public videoPath As String = ""
    ''' <summary>
    ''' Full paths kept in step with ListBoxPlayList.Items; PlayListItem reads it through the list
    ''' box's SelectedIndex.
    ''' </summary>
    Dim VideoList As New ArrayList
    ''' <summary>
    ''' Set by a right-button press on the list and cleared on release or leave; while true, the
    ''' wheel steps through the list.
    ''' </summary>
    Dim mouseRightClicking_ListBox As Boolean = False

    ''' <summary>
    ''' Escape closes the list without launching anything.
    ''' </summary>
    Private Sub PlayList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub PlayList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ListBoxPlayList.Items.Clear()
        OpenVideo(videoPath)
    End Sub

    Private Sub OpenVideo(ByVal path As String)

        ' Cleared first so the parallel lists start equal and empty.
        VideoList.Clear()

        ' 載入目錄所有檔案
        Try
            Dim di As New IO.DirectoryInfo(path)
            Dim acFiles() As System.IO.FileInfo

            ' A missing path lists nothing, so the no-video branch runs. An unreadable subfolder
            ' is skipped.
            acFiles = Form1.getAllFiles(di)

            For Each File As IO.FileInfo In acFiles
                If Form1.isVideoFile(File) = True Then
                    VideoList.Add(File.FullName)
                    ListBoxPlayList.Items.Add(File.FullName)
                End If
            Next

        Catch ex As Exception

        End Try

        ' Any exception in the scan is swallowed above, so this count covers only the files added
        ' before the failure.
        If VideoList.Count = 1 Then

            Try
                Dim fileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(VideoList.Item(0).ToString)
                ' Starting a file path opens it with its associated program; if that throws, the
                ' message is shown and the list stays open.
                System.Diagnostics.Process.Start(VideoList.Item(0).ToString)
                Me.Close()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

        ElseIf VideoList.Count > 1 Then
            PlayListItem()
        Else
            ' No video found: control passes to Form1.openFolder with False, then this form
            ' closes.
            Form1.openFolder(False)

            Me.Close()
        End If
    End Sub

    Private Sub PlayListItem()

        ' Make sure that one video or none does not play from here.
        If VideoList.Count > 1 Then
            Try
                ' With no selection the index is -1, so nothing plays until an item is chosen.
                If ListBoxPlayList.SelectedIndex >= 0 Then
                    Dim fileInfo As IO.FileInfo = My.Computer.FileSystem.GetFileInfo(VideoList.Item(ListBoxPlayList.SelectedIndex).ToString)
                    System.Diagnostics.Process.Start(VideoList.Item(ListBoxPlayList.SelectedIndex).ToString)
                    Me.Close()
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        PlayListItem()
    End Sub

    ''' <summary>
    ''' Also wired to the form itself, where a double-click still plays only the current selection.
    ''' </summary>
    Private Sub ListBoxPlayList_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxPlayList.MouseDoubleClick, Me.MouseDoubleClick
        PlayListItem()
    End Sub

    Private Sub ListBoxPlayList_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxPlayList.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Middle Then
            PlayListItem()
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            mouseRightClicking_ListBox = True
            ListBoxPlayList.Focus()
            ListBoxPlayList.Enabled = False
            ListBoxPlayList.Enabled = True
        End If
    End Sub

    Private Sub ListBoxPlayList_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxPlayList.MouseLeave
        If mouseRightClicking_ListBox Then
            mouseRightClicking_ListBox = False
            ListBoxPlayList.Focus()
        End If
    End Sub

    Private Sub ListBoxPlayList_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxPlayList.MouseUp
        If mouseRightClicking_ListBox Then
            mouseRightClicking_ListBox = False
            ListBoxPlayList.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Wired to the buttons, group box and form as well, so stepping works wherever the wheel turns
    ''' while the right-click flag is on.
    ''' </summary>
    Private Sub ListBoxPlayList_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ListBoxPlayList.MouseWheel, _
                                                                                                                                        btnPlay.MouseWheel, _
                                                                                                                                        btnClose.MouseWheel, _
                                                                                                                                        gbPlayList.MouseWheel, _
                                                                                                                                        Me.MouseWheel
        If mouseRightClicking_ListBox And ListBoxPlayList.Items.Count > 0 Then
            ' E.g. three items and none selected: a wheel-down first selects index 0, then steps
            ' to 1.
            If ListBoxPlayList.SelectedIndex < 0 Then
                ListBoxPlayList.SelectedIndex = 0
            End If

            If e.Delta < 0 Then
                ListBoxPlayList.Enabled = False
                ' The step is clamped: at index 2 of three, a further wheel-down keeps 2; at index
                ' 0, a wheel-up keeps 0.
                If ListBoxPlayList.SelectedIndex + 1 <= ListBoxPlayList.Items.Count - 1 Then
                    ListBoxPlayList.SelectedIndex += 1
                End If
            ElseIf e.Delta > 0 Then
                ListBoxPlayList.Enabled = False
                If ListBoxPlayList.SelectedIndex - 1 >= 0 Then
                    ListBoxPlayList.SelectedIndex -= 1
                End If
            End If
            ListBoxPlayList.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Handles the buttons' and form's GotFocus by putting focus back on the form.
    ''' </summary>
    Private Sub btnPlay_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.GotFocus, btnClose.GotFocus, Me.GotFocus
        Me.Focus()
    End Sub
End Class
