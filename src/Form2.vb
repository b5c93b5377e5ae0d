''' <summary>
''' Edits the program's path settings, stored in path.txt and startupMode.dat beside the executable.
''' On load, startupMode.dat decides the multipath mode and path.txt fills the two list boxes, with
''' every raw line also kept in originalList. The user then adds and removes entries, and saving
''' rewrites path.txt from the list boxes before rewriting startupMode.dat and copying the settings
''' into Form1's shared fields. The path.txt layout follows the mode read at load, not the checkbox,
''' so a changed mode affects the layout only from the next load. Form1.byClose is True when the
''' form closes through the Close button and False after a successful save.
''' </summary>
Public Class Form2

    ''' <summary>
    ''' Resolved against Application.StartupPath on every read and write.
    ''' </summary>
    Dim filename As String = "path.txt"
    ''' <summary>
    ''' Mode read at load; writeToFile uses it to choose the path.txt layout.
    ''' </summary>
    Dim startupMode As Boolean

    Dim serverList As New ArrayList
    Dim clientList As New ArrayList
    ''' <summary>
    ''' Every trimmed line of path.txt as read, separator included; written back unchanged when a
    ''' multipath save is rejected.
    ''' </summary>
    Dim originalList As New ArrayList
    Dim hasMultipathString As Boolean = False

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Closing here leaves both files untouched; only a successful save sets this back to
        ' False.
        Form1.byClose = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets startupMode and the checkbox from startupMode.dat; a missing file means single mode and
    ''' a prompt to close.
    ''' </summary>
    Private Sub loadTextFileStartupMode()
        Dim startFilename As String = Application.StartupPath & "\" & "startupMode.dat"

        If System.IO.File.Exists(startFilename) = False Then
            startupMode = False
            MsgBox("找不到檔案 - startupMode.dat，程式強制關閉。", MsgBoxStyle.Exclamation, "檔案路徑錯誤")
            Me.Close()
            Exit Sub
        End If

        Dim startList As String = ""
        Dim FileStr As New System.IO.FileStream(startFilename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Dim StreamRd As New System.IO.StreamReader(FileStr, System.Text.Encoding.UTF8)
        ' Each pass consumes three lines in the order writeToStartupModeFile writes them (mode,
        ' folder level, link setting), so the last group decides the mode.
        Do While StreamRd.Peek <> -1
            startList = StreamRd.ReadLine().Trim()

            ' The match is exact and case-sensitive after trimming, so "single" or any other text
            ' selects single mode.
            If String.Compare(startList, "multipath") <> 0 Then
                startupMode = False
                cbMutipath.Checked = False
            Else
                startupMode = True
                cbMutipath.Checked = True
            End If

            startList = StreamRd.ReadLine().Trim()  'skip the default level folder listing
            ' The link-setting line is read but not applied; Form2_Load takes that setting from
            ' Form1.hiddenLnk.
            startList = StreamRd.ReadLine().Trim()
        Loop
        StreamRd.Close()
        FileStr.Close()
    End Sub

    ''' <summary>
    ''' Reads the mode first, then rebuilds both list boxes and the three lists from path.txt,
    ''' dropping anything added earlier.
    ''' </summary>
    Private Sub loadTextFilePath()
        loadTextFileStartupMode()

        If System.IO.File.Exists(Application.StartupPath & "\" & filename) = False Then
            MsgBox("找不到檔案 - path.txt，程式強制關閉。", MsgBoxStyle.Exclamation, "檔案路徑錯誤")
            Me.Close()
        Else
            ListBoxServer.Items.Clear()
            ListBoxClient.Items.Clear()

            serverList.Clear()
            clientList.Clear()
            originalList.Clear()

            Dim lineObj As String = ""

            Dim FileStr As New System.IO.FileStream(Application.StartupPath & "\" & filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim StreamRd As New System.IO.StreamReader(FileStr, System.Text.Encoding.UTF8)
            Do While StreamRd.Peek <> -1
                lineObj = StreamRd.ReadLine().Trim()
                originalList.Add(lineObj)

                ' The separator line never reaches a list box; it only raises hasMultipathString
                ' and stays in originalList.
                If String.Compare(lineObj, "++++++++++++++++Remote Path++++++++++++++++") <> 0 Then
                    ' A colon at position 2 marks a drive path such as C:\Movie, and a leading / a
                    ' local folder such as /home/films. A leading \\ marks a share path. Any other
                    ' line is kept only in originalList.
                    If InStr(lineObj, ":") = 2 Or InStr(lineObj, "/") = 1 Then
                        ' InStr is 1-based, so "C:\Movie" gives 2 for the colon and is a server
                        ' path, while "\\nas\films" gives 1 for the backslashes and goes to the
                        ' client side.
                        ListBoxServer.Items.Add(lineObj)
                        serverList.Add(lineObj)
                    ElseIf InStr(lineObj, "\\") = 1 Then
                        ListBoxClient.Items.Add(lineObj)
                        clientList.Add(lineObj)
                    End If
                Else
                    hasMultipathString = True
                End If

            Loop
            StreamRd.Close()
            FileStr.Close()
        End If

        ' The level control starts from Form1's current value, not from the skipped line of
        ' startupMode.dat.
        defaultFolderLv.Value = Form1.defaultFolderLv
    End Sub

    ''' <summary>
    ''' Writes three lines that loadTextFileStartupMode reads back in this same order, and mirrors
    ''' each value into Form1.
    ''' </summary>
    Private Sub writeToStartupModeFile()
        Dim modeStr As String = ""
        Dim FileStr As System.IO.FileStream

        ' Truncate empties an existing file and Create makes a new one, so no old content
        ' survives.
        If System.IO.File.Exists(Application.StartupPath & "\" & "startupMode.dat") = True Then
            FileStr = New System.IO.FileStream(Application.StartupPath & "\" & "startupMode.dat", System.IO.FileMode.Truncate, System.IO.FileAccess.Write)
        Else
            FileStr = New System.IO.FileStream(Application.StartupPath & "\" & "startupMode.dat", System.IO.FileMode.Create, System.IO.FileAccess.Write)
        End If
        Dim StreamWd As New System.IO.StreamWriter(FileStr, System.Text.Encoding.UTF8)
        If cbMutipath.Checked = False Then
            StreamWd.WriteLine("single")
            modeStr = "Single Path Mode"
        Else
            StreamWd.WriteLine("multipath")
            modeStr = "Combined Multipath Mode"
        End If
        ' Form1 gets the checkbox state at once, while this form's startupMode keeps the mode it
        ' loaded.
        Form1.startupMode = cbMutipath.Checked

        ' Concatenating with "" writes the level's numeric value as text.
        StreamWd.WriteLine("" & defaultFolderLv.Value)

        If chbHiddenLnk.Checked = True Then
            StreamWd.WriteLine("hiddenLnk")
            Form1.hiddenLnk = True
        Else
            StreamWd.WriteLine("showLnk")
            Form1.hiddenLnk = False
        End If

        StreamWd.Close()
        FileStr.Close()

        Me.Text = "Personal Film Searcher - " & modeStr
    End Sub

    ''' <summary>
    ''' Clears the separator flag before loading so it reflects only the current read.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        hasMultipathString = False

        Call loadTextFilePath()

        Dim nowMode As String = "Single Path Mode"
        If startupMode = True Then
            nowMode = "Combined Multipath Mode"
        End If

        ' The heading shows the mode read from disk, which may differ from the checkbox once the
        ' user changes it.
        Label5.Text = "Path Setting - " & nowMode

        If Form1.hiddenLnk = True Then
            chbHiddenLnk.Checked = True
        Else
            chbHiddenLnk.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Only the list box changes; serverList is not touched here, and the save reads the list boxes
    ''' directly.
    ''' </summary>
    Private Sub btnServerAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServerAdd.Click
        If tbServerPath.Text.Trim.Length > 0 Then
            ListBoxServer.Items.Add(tbServerPath.Text.Trim)
            tbServerPath.Text = ""
        End If
    End Sub

    Private Sub btnClientAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientAdd.Click
        If tbClientPath.Text.Trim.Length > 0 Then
            ListBoxClient.Items.Add(tbClientPath.Text.Trim)
            tbClientPath.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the list box without the selected row, using serverList as scratch; with rows A, B,
    ''' C and B selected, the result is A, C and A becomes selected.
    ''' </summary>
    Private Sub btnServerDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServerDel.Click
        If ListBoxServer.SelectedIndex >= 0 Then
            Dim i As Integer
            serverList.Clear()

            For i = 0 To ListBoxServer.Items.Count - 1
                If i <> ListBoxServer.SelectedIndex Then
                    serverList.Add(ListBoxServer.Items.Item(i).ToString)
                End If
            Next

            ListBoxServer.Items.Clear()

            For i = 0 To serverList.Count - 1
                ListBoxServer.Items.Add(serverList(i).ToString())
            Next

            ' Selecting the first row lets repeated Delete key presses keep removing entries.
            If ListBoxServer.Items.Count > 0 Then
                ListBoxServer.SelectedIndex = 0
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rebuild as the server side, using clientList as scratch.
    ''' </summary>
    Private Sub btnClientDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientDel.Click
        If ListBoxClient.SelectedIndex >= 0 Then
            Dim i As Integer
            clientList.Clear()

            For i = 0 To ListBoxClient.Items.Count - 1
                If i <> ListBoxClient.SelectedIndex Then
                    clientList.Add(ListBoxClient.Items.Item(i).ToString)
                End If
            Next

            ListBoxClient.Items.Clear()

            For i = 0 To clientList.Count - 1
                ListBoxClient.Items.Add(clientList(i).ToString())
            Next

            If ListBoxClient.Items.Count > 0 Then
                ListBoxClient.SelectedIndex = 0
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Call writeToFile(filename)
    End Sub

    ''' <summary>
    ''' Writes path.txt from the list boxes, then writes startupMode.dat even when the multipath
    ''' check fails.
    ''' </summary>
    Private Sub writeToFile(ByVal fileName As String)
        Dim bookmarkError As Boolean = False
        Dim FileStr As System.IO.FileStream

        If System.IO.File.Exists(Application.StartupPath & "\" & fileName) = True Then
            FileStr = New System.IO.FileStream(Application.StartupPath & "\" & fileName, System.IO.FileMode.Truncate, System.IO.FileAccess.Write)
        Else
            FileStr = New System.IO.FileStream(Application.StartupPath & "\" & fileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
        End If

        Dim StreamWd As New System.IO.StreamWriter(FileStr, System.Text.Encoding.UTF8)

        Dim aryTmpServer As Integer = 0
        If startupMode = True Then
            ' Multipath needs either no client paths or as many client paths as server paths; 3
            ' servers with 3 or 0 clients pass, 3 with 2 fail.
            If (ListBoxClient.Items.Count > 0 And ListBoxClient.Items.Count = ListBoxServer.Items.Count) Or ListBoxClient.Items.Count = 0 Then
                For aryTmpServer = 0 To ListBoxServer.Items.Count - 1
                    StreamWd.WriteLine(ListBoxServer.Items.Item(aryTmpServer).ToString)
                Next

                ' The separator is written even with no client paths, so the loader still finds
                ' it.
                StreamWd.WriteLine("++++++++++++++++Remote Path++++++++++++++++")

                For aryTmpServer = 0 To ListBoxClient.Items.Count - 1
                    StreamWd.WriteLine(ListBoxClient.Items.Item(aryTmpServer).ToString)
                Next
            Else
                ' On a failed check the file is restored from originalList, the error is shown and
                ' the form stays open.
                For aryTmpServer = 0 To originalList.Count - 1
                    StreamWd.WriteLine(originalList.Item(aryTmpServer).ToString)
                Next
                bookmarkError = True
                MsgBox("In combine multipath mode, the number of the client paths must be as same as the number of server paths.", MsgBoxStyle.Critical, "Save Error")
            End If
        Else
            Dim i, serverCount, clientCount As Integer
            serverCount = 0
            clientCount = 0
            i = 0
            serverCount = ListBoxServer.Items.Count
            clientCount = ListBoxClient.Items.Count

            Dim seq As Integer
            ' Single mode interleaves the two lists up to the longer count.
            If serverCount >= clientCount Then
                seq = serverCount
            Else
                seq = clientCount
            End If

            ' The decreasing counts keep each index inside its list; with 3 servers and 1 client
            ' the output is S0, C0, S1, S2.
            For i = 0 To seq - 1
                If serverCount > 0 Then
                    StreamWd.WriteLine(ListBoxServer.Items.Item(i).ToString)
                    serverCount = serverCount - 1
                End If
                If clientCount > 0 Then
                    StreamWd.WriteLine(ListBoxClient.Items.Item(i).ToString)
                    clientCount = clientCount - 1
                End If
            Next
        End If

        StreamWd.Close()
        FileStr.Close()

        Call writeToStartupModeFile()

        ' Only a successful save shows confirmation, clears byClose and closes the form.
        If bookmarkError = False Then
            MsgBox("Path Setting is Successfully Changed.", MsgBoxStyle.Information, "Saved successful")
            Form1.byClose = False
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Enter adds the typed path; e.Handled keeps the key from reaching the text box, and the
    ''' handler ignores its Nothing arguments.
    ''' </summary>
    Private Sub tbServerPath_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbServerPath.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            btnServerAdd_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub tbClientPath_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tbClientPath.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            btnClientAdd_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the selected server row through the same rebuild as the button.
    ''' </summary>
    Private Sub ListBoxServer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBoxServer.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            Call btnServerDel_Click(Nothing, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Delete removes the selected client row the same way.
    ''' </summary>
    Private Sub ListBoxClient_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBoxClient.KeyDown
        If e.KeyCode = Keys.Delete Then
            e.Handled = True
            Call btnClientDel_Click(Nothing, Nothing)
        End If
    End Sub
End Class
