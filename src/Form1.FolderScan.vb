' Builds the folder list and its cached search data. updateFolderList clears the UI and the shared
' lists, then walks either the single path in TextBox1 or, in startup mode, every saved local or
' remote path. For each path it calls addNextLvFolder, which recursively adds .lnk shortcuts, and
' each folder holding a video file somewhere beneath it, to AL and AL_Table. After sorting,
' canQuickSearch decides whether AL_searchStr can be read back from searchString.dat or
' searchString2.dat beside the executable. If it can't, updateSearchStringFromDrive rebuilds it
' and writeToFile may save it. The progress bar is shared across these steps: 10 after setup, at
' most 85 from scanning, 95 after a rebuild and 100 at the end.
Imports System.IO

Partial Public Class Form1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Parent folder of each scanned folder, kept free of duplicates by the inParentList check in
	''' addNextLvFolder.
	''' </summary>
	Private ParentList As Collections.ArrayList
	''' <summary>
	''' Holds one string per AL entry, in AL's order when it was built or saved; each string is
	''' either rebuilt from disk or read line by line from the cache file.
	''' </summary>
	Private AL_searchStr As Collections.ArrayList
	''' <summary>
	''' Index of the last ComboBox1 item equal to TextBox1, ignoring case and a trailing backslash;
	''' it is -1 when nothing matches and is set only by canQuickSearch.
	''' </summary>
	Private matchComboxIndex As Integer
	''' <summary>
	''' Counted only by updateSearchStringFromDrive, so the video count appears in the labels only
	''' after a rebuild and save.
	''' </summary>
	Private TotalVideoCount As Integer
	''' <summary>
	''' When True, canQuickSearch always returns False, forcing a rebuild from disk.
	''' </summary>
	Private ActivedRewrite As Boolean
	''' <summary>
	''' Depth limit for addNextLvFolder, where level 1 is the root's direct children; a value of 2
	''' also lists grandchildren.
	''' </summary>
	Public defaultFolderLv As Integer
	''' <summary>
	''' Folders visited in the current scan, across all roots; it drives the scan progress and
	''' readFromFile's progress step.
	''' </summary>
	Private currentFolderNo As Integer
	''' <summary>
	''' When True, addNextLvFolder skips .lnk shortcut files.
	''' </summary>
	Public hiddenLnk As Boolean

	Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
	Friend WithEvents cbListAll As System.Windows.Forms.CheckBox
	Friend WithEvents lbQuickSearch As System.Windows.Forms.Label
	Friend WithEvents ComboBox1 As CustomControl1.MyComboBox

	Private Sub updateFolderList()
		Me.startToUpdateList = True

		' The argument is True unless the path starts with "\\" (a UNC share).
		loadDriveSpace(TextBox1.Text.Trim.IndexOf("\\") <> 0)
		Me.HScrollBar1.Value = 0
		Me.HScrollBar1.Maximum = 0
		Me.picBox1.Image = Nothing
		Me.picBox2.Image = Nothing
		Me.TextBox2.Text = ""

		' The selected item is kept so it can be reselected after the list is rebuilt.
		Dim str_ListBoxSelectedItem As String = ""
		If Me.ListBox1.SelectedIndex > -1 Then
			str_ListBoxSelectedItem = Me.ListBox1.SelectedItem
		End If

		Me.ListBox1.Items.Clear()
		AL.Clear()
		Me.DataGridView1.DataSource = Nothing
		AL_Table.Clear()
		ParentList.Clear()

		Dim isLocalPath As Boolean = False
		' Outside startup mode only TextBox1's path is scanned; in startup mode every path in
		' localPathList or remotePathList is, picked by whether TextBox1 is a UNC path.
		If startupMode = False Then
			ComboBox1.DropDownStyle = ComboBoxStyle.DropDown
			systemBusy(True)
			Me.ToolStripStatusLabel1.Text = "Listing Path."

			If TextBox1.Text.Trim.IndexOf("\\") <> 0 Then isLocalPath = True

			Try
				' Dropping the trailing backslash makes "D:\Videos\" and "D:\Videos" give the same
				' AL entry and lets canQuickSearch's comparison match.
				If TextBox1.Text.EndsWith("\") Then
					TextBox1.Text = TextBox1.Text.Remove(TextBox1.Text.LastIndexOf("\"), 1)
				End If

				Me.AL.Add(TextBox1.Text)
				' A bare "C:" is read with its root backslash, as the scan below does.
				Dim di As New IO.DirectoryInfo(TextBox1.Text & If(TextBox1.Text.Length = 2 AndAlso TextBox1.Text.IndexOf(":") = 1, "\", ""))
				Me.AL_Table.Rows.Add(di.FullName, di.LastWriteTime)
				Me.ProgressBar1.Value = 10
				' The cache file's line count from the last save serves as the expected folder
				' count; the +1 keeps the divisor input above zero.
				Dim EstimateBarVal As Integer = 0
				If cbListAll.Checked = False Then
					EstimateBarVal = estimateProgressBarValue("searchString.dat")
				Else
					EstimateBarVal = estimateProgressBarValue("searchString2.dat")
				End If
				Me.ToolStripStatusLabel1.Text = "Finding Folders."
				Me.currentFolderNo = 0
				' A bare "C:" would name the drive's current directory rather than its root, so
				' the root backslash is added before scanning.
				If TextBox1.Text.Length = 2 AndAlso TextBox1.Text.IndexOf(":") = 1 Then
					TextBox1.Text &= "\"
				End If
				' Scanning starts at level 1 with 75 progress steps; since the bar is already at
				' 10, scanning can lift it to 85 at most.
				addNextLvFolder(1, TextBox1.Text, EstimateBarVal + 1, 75)
				AL.Sort()
				Me.ToolStripStatusLabel1.Text = "Listing Folders."
				If Me.cbSortByLastWriteDate.Checked = True Then
					sortByLastWriteDate(True, True)
				Else
					sortByLastWriteDate(False, True)
				End If
				' On False the search strings are rebuilt from disk; on True they are loaded from
				' the cache file.
				If canQuickSearch() = False Then
					updateSearchStringFromDrive()

					Me.ToolStripStatusLabel1.Text = "Reading or Saving Data."
					' In this mode the cache is written only when TextBox1 matched ComboBox1 item
					' 0 or 1; for other paths the rebuilt strings stay in memory only.
					If matchComboxIndex = 0 Or matchComboxIndex = 1 Then
						If cbListAll.Checked = False Then
							writeToFile("searchString.dat")
						Else
							writeToFile("searchString2.dat")
						End If
					End If
				Else
					If cbListAll.Checked = False Then
						readFromFile("searchString.dat")
					Else
						readFromFile("searchString2.dat")
					End If
				End If
				Me.ProgressBar1.Value = 100
			Catch ex As Exception
				MsgBox("err01: " & ex.Message)
			End Try
			systemBusy(False)
		Else
			ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
			systemBusy(True)
			Me.ProgressBar1.Value = 0
			Me.ToolStripStatusLabel1.Text = "Listing Path."

			If TextBox1.Text.Trim.IndexOf("\\") <> 0 Then isLocalPath = True

			If TextBox1.Text.EndsWith("\") Then
				TextBox1.Text = TextBox1.Text.Remove(TextBox1.Text.LastIndexOf("\"), 1)
			End If

			Dim i As Integer = 1
			Dim tmpPathArray As New ArrayList
			Dim tmpRemoteArray As New ArrayList
			Dim updateArray As New ArrayList
			updateArray.Clear()
			' Each saved path loses any trailing backslash, and the list is rewritten in place
			' with the normalized values, keeping its order.
			If isLocalPath = True Then
				tmpPathArray.Clear()
				For i = 0 To localPathList.Count - 1
					If localPathList(i).ToString.Length - 1 = localPathList(i).ToString.LastIndexOf("\") Then
						tmpPathArray.Add(localPathList(i).ToString.Remove(localPathList(i).ToString.LastIndexOf("\"), 1))
					Else
						tmpPathArray.Add(localPathList(i).ToString)
					End If
				Next
				localPathList.Clear()
				For i = 0 To tmpPathArray.Count - 1
					localPathList.Add(tmpPathArray(i).ToString)

					updateArray.Add(tmpPathArray(i).ToString)
					Me.AL.Add(tmpPathArray(i).ToString)
					' Only drive paths such as "E:" get the root backslash; remote paths at the
					' other branch are used as stored.
					Dim di As New IO.DirectoryInfo(tmpPathArray(i).ToString & If(tmpPathArray(i).ToString.Length = 2 AndAlso tmpPathArray(i).ToString.IndexOf(":") = 1, "\", ""))
					Me.AL_Table.Rows.Add(di.FullName, di.LastWriteTime)
				Next
			Else
				tmpRemoteArray.Clear()
				For i = 0 To remotePathList.Count - 1
					If remotePathList(i).ToString.Length - 1 = remotePathList(i).ToString.LastIndexOf("\") Then
						tmpRemoteArray.Add(remotePathList(i).ToString.Remove(remotePathList(i).ToString.LastIndexOf("\"), 1))
					Else
						tmpRemoteArray.Add(remotePathList(i).ToString)
					End If
				Next
				remotePathList.Clear()
				For i = 0 To tmpRemoteArray.Count - 1
					remotePathList.Add(tmpRemoteArray(i).ToString)

					updateArray.Add(tmpRemoteArray(i).ToString)
					Me.AL.Add(tmpRemoteArray(i).ToString)
					Dim di As New IO.DirectoryInfo(tmpRemoteArray(i).ToString)
					Me.AL_Table.Rows.Add(di.FullName, di.LastWriteTime)
				Next
			End If
			Me.ProgressBar1.Value = 10
			Try
				' Emptied here so that the rebuild or the file read below refills it from scratch.
				Me.AL_searchStr.Clear()

				Dim EstimateBarVal As Integer = 0
				If cbListAll.Checked = False Then
					EstimateBarVal = estimateProgressBarValue("searchString.dat")
				Else
					EstimateBarVal = estimateProgressBarValue("searchString2.dat")
				End If
				Me.ToolStripStatusLabel1.Text = "Finding Folders."
				Me.currentFolderNo = 0
				' All roots share currentFolderNo and the same 75-step budget, so the bar moves
				' through the whole multi-root scan once.
				For i = 0 To updateArray.Count - 1
					Application.DoEvents()
					If updateArray(i).ToString.Length = 2 AndAlso updateArray(i).ToString.IndexOf(":") = 1 Then
						updateArray(i) &= "\"
					End If

					addNextLvFolder(1, updateArray(i).ToString, EstimateBarVal + 1, 75)
				Next
				AL.Sort()
				Me.ToolStripStatusLabel1.Text = "Listing Folders."
				If Me.cbSortByLastWriteDate.Checked = True Then
					sortByLastWriteDate(True, True)
				Else
					sortByLastWriteDate(False, True)
				End If
				If canQuickSearch() = False Then
					updateSearchStringFromDrive()

					Me.ToolStripStatusLabel1.Text = "Reading or Saving Data."
					' Unlike the single-path branch, here the cache is written after every
					' rebuild.
					If cbListAll.Checked = False Then
						writeToFile("searchString.dat")
					Else
						writeToFile("searchString2.dat")
					End If
				Else
					If cbListAll.Checked = False Then
						readFromFile("searchString.dat")
					Else
						readFromFile("searchString2.dat")
					End If
				End If
				Me.ProgressBar1.Value = 100
			Catch ex As Exception
				MsgBox("err01b: " & ex.Message)
			End Try
			systemBusy(False)
			ListBox1.Focus()
		End If

		' IndexOf gives -1 if the item is no longer listed, which leaves nothing selected.
		If str_ListBoxSelectedItem.Length > 0 Then
			ListBox1.SelectedIndex = ListBox1.Items.IndexOf(str_ListBoxSelectedItem)
		End If

		Me.startToUpdateList = False
	End Sub

	''' <summary>
	''' Walks path depth-first, one directory level per call. Both options enumerate only the top
	''' level, so depth comes from the recursion. Level n recurses while n+1 is at most
	''' defaultFolderLv, or 99 with cbListAll. For example, with defaultFolderLv = 2 and cbListAll
	''' off, level-1 folders recurse and level-2 folders don't.
	''' </summary>
	Private Sub addNextLvFolder(ByVal NextLvNo As Integer, ByVal path As String, ByVal totalFolderCount As Integer, ByVal totalProgressBarVal As Integer)
		Dim tmpLimit As Integer = 0
		Dim strOption As FileIO.SearchOption
		If cbListAll.Checked = True Then
			strOption = FileIO.SearchOption.SearchTopLevelOnly
			tmpLimit = 99
		Else
			strOption = FileIO.SearchOption.SearchTopLevelOnly
		End If

		' Shortcuts are added without any video check; a folder whose files can't be read just
		' contributes none.
		If Me.hiddenLnk = False Then
			'add lnk
			Try
				Dim fi_lnks As IO.FileInfo() = New IO.DirectoryInfo(path).GetFiles("*.lnk")
				Dim fi_lnk As IO.FileInfo
				For Each fi_lnk In fi_lnks
					Application.DoEvents()
					Me.AL.Add(fi_lnk.FullName)
					Me.AL_Table.Rows.Add(fi_lnk.FullName, fi_lnk.LastWriteTime)
				Next
			Catch ex As Exception
			End Try
		End If

		Try
			Dim di As String
			For Each di In My.Computer.FileSystem.GetDirectories(path, strOption)
				Application.DoEvents()
				Me.currentFolderNo += 1

				'add parentList for contentTree
				Dim folderInfo As New IO.DirectoryInfo(di)
				If Me.inParentList(folderInfo.Parent.FullName) = False Then
					ParentList.Add(folderInfo.Parent.FullName)
				End If

				Dim showTheFolder As Boolean = False

				Try
					' getAllFiles searches the whole subtree, so a folder is listed even when its
					' only video sits several levels below it.
					Dim FFiles As IO.FileInfo() = getAllFiles(New System.IO.DirectoryInfo(di))
					Dim oFile As IO.FileInfo
					For Each oFile In FFiles
						Application.DoEvents()
						If Me.isVideoFile(oFile) Then
							showTheFolder = True
							Exit For
						End If
					Next
				Catch ex As Exception
				End Try
				' The step is totalFolderCount \ totalProgressBarVal; for example 1501 \ 75 = 20,
				' so the bar gains 1 every 20 folders. With fewer than 75 expected folders
				' (including a missing cache file, which gives 0 + 1) the bar does not move.
				If totalFolderCount \ totalProgressBarVal > 0 Then
					If Me.currentFolderNo Mod (totalFolderCount \ totalProgressBarVal) = 0 And Me.ProgressBar1.Value < (totalProgressBarVal + 10) Then
						Me.ProgressBar1.Value += 1
						Me.ToolStripStatusLabel1.Text = "Finding Folders..." & Me.ProgressBar1.Value & "%"
					End If
				End If

				If showTheFolder = True Then
					Me.AL.Add(di)

					'For saving purpose
					Me.AL_Table.Rows.Add(folderInfo.FullName, folderInfo.LastWriteTime)
				End If

				If ((NextLvNo + 1 <= defaultFolderLv Or NextLvNo + 1 <= tmpLimit) And strOption <> FileIO.SearchOption.SearchAllSubDirectories) Then
					addNextLvFolder(NextLvNo + 1, di, totalFolderCount, totalProgressBarVal)
				End If
			Next
		Catch ex As Exception
		End Try

	End Sub

	' Every file below folder, in the order GetFiles with AllDirectories gives them, but a
	' subfolder that can't be read is skipped instead of failing the whole listing.
	Public Function getAllFiles(ByVal folder As IO.DirectoryInfo) As IO.FileInfo()
		Dim files As New List(Of IO.FileInfo)
		Dim folders As New List(Of IO.DirectoryInfo)
		folders.Add(folder)
		Dim i As Integer = 0
		' folders grows while it is walked, so each discovered folder is visited once,
		' breadth-first. If GetFiles fails, that folder's subfolders are never queued.
		While i < folders.Count
			Try
				files.AddRange(folders(i).GetFiles("*.*"))
				folders.AddRange(folders(i).GetDirectories())
			Catch ex As Exception
			End Try
			i += 1
		End While
		Return files.ToArray
	End Function

	''' <summary>
	''' Returns True only for a UNC path that matches a ComboBox1 item and only while ActivedRewrite
	''' is False. Tracing the condition below, a local path always gets False. A UNC path gets True
	''' for match index 0 or 1, or for a higher index only in startup mode. As a side effect it
	''' trims TextBox1's trailing backslash and shows lbQuickSearch on True.
	''' </summary>
	Private Function canQuickSearch() As Boolean
		Me.matchComboxIndex = -1
		canQuickSearch = True
		Dim tmpStr As String = ""
		If Me.ComboBox1.Items.Count <= 0 Then
			canQuickSearch = False
		Else
			Dim i As Integer
			For i = 0 To Me.ComboBox1.Items.Count - 1
				tmpStr = Me.ComboBox1.Items(i).ToString
				If tmpStr.Length - 1 = tmpStr.LastIndexOf("\") Then
					tmpStr = tmpStr.Remove(tmpStr.LastIndexOf("\"), 1)
				End If
				If Me.TextBox1.Text.EndsWith("\") Then
					Me.TextBox1.Text = Me.TextBox1.Text.Remove(Me.TextBox1.Text.LastIndexOf("\"), 1)
				End If
				If String.Compare(Me.TextBox1.Text.ToLower.Trim, tmpStr.ToLower.Trim) = 0 Then
					Me.matchComboxIndex = i
				End If
			Next
			If ((Me.TextBox1.Text.Trim.IndexOf("\\") <> 0 And (Me.matchComboxIndex = 0 Or Me.matchComboxIndex = 1 Or startupMode = True)) Or (Me.matchComboxIndex > 1 And startupMode = False)) Or ActivedRewrite = True Then
				canQuickSearch = False
			Else
				If Me.matchComboxIndex = -1 Then
					canQuickSearch = False
				End If
			End If
		End If
		lbQuickSearch.Visible = canQuickSearch
	End Function

	''' <summary>
	''' Builds one string per AL entry. A .lnk entry gives an empty string. A root entry also gives
	''' an empty string, but its top-level video files are counted. Any other folder gives the names
	''' of all image, video and .lnk files in its subtree, joined with no separator.
	''' </summary>
	Private Sub updateSearchStringFromDrive()
		Me.ToolStripStatusLabel1.Text = "Updating Data."
		Me.AL_searchStr.Clear()
		Me.TotalVideoCount = 0
		Dim i, total As Integer
		total = Me.AL.Count
		Dim showBarVal As Integer = 10
		Dim count As Integer = 0
		Dim searchStr As String = ""
		For i = 0 To Me.AL.Count - 1
			Application.DoEvents()
			Dim currentPath As String = Me.AL(i).ToString.Trim
			Dim nextPath As String = ""
			If i < Me.AL.Count - 1 Then
				nextPath = Me.AL(i + 1).ToString.Trim
			Else
				nextPath = ""
			End If
			searchStr = ""
			' InStr matches ".lnk" anywhere in the path, not only at its end.
			If InStr(currentPath, ".lnk") = 0 And isRootPath(currentPath, nextPath) = False Then
				Try
					Dim FFiles As IO.FileInfo() = getAllFiles(New System.IO.DirectoryInfo(currentPath))
					Dim oFile As IO.FileInfo
					For Each oFile In FFiles
						Application.DoEvents()
						If Me.isImageFile(oFile) = True Or Me.isVideoFile(oFile) = True Or InStr(oFile.Extension.ToLower, ".lnk") > 0 Then
							searchStr &= oFile.Name
							If Me.isVideoFile(oFile) = True Then Me.TotalVideoCount += 1
						End If
					Next
				Catch ex As Exception
				End Try
			ElseIf isRootPath(currentPath, nextPath) = True Then
				Try
					Dim FFiles As IO.FileInfo() = New System.IO.DirectoryInfo(currentPath).GetFiles("*.*", IO.SearchOption.TopDirectoryOnly)
					Dim oFile As IO.FileInfo
					For Each oFile In FFiles
						Application.DoEvents()
						If Me.isVideoFile(oFile) = True Then Me.TotalVideoCount += 1
					Next
				Catch ex As Exception
				End Try
			End If

			Me.AL_searchStr.Add(searchStr)
			count += 1
			' The step is total \ 10, so the bar gains about one point per tenth of the entries;
			' for example, 250 entries step every 25. It is then set to 95.
			If total \ showBarVal > 0 Then
				If count Mod (total \ showBarVal) = 0 And Me.ProgressBar1.Value < 95 Then
					Me.ProgressBar1.Value += 1
					Me.ToolStripStatusLabel1.Text = "Updating Data..." & Me.ProgressBar1.Value & "%"
				End If
			End If
		Next
		Me.ProgressBar1.Value = 95
		Me.ToolStripStatusLabel1.Text = ""
	End Sub

	''' <summary>
	''' Returns True when currentPath equals a ComboBox1 item of the same kind, or when the next
	''' entry in AL lies inside currentPath. This relies on AL being sorted so that children follow
	''' their parent. For example, "D:\Movies" followed by "D:\Movies\A" matches on the prefix
	''' "d:\movies\". The last entry is never a root, and nothing matches unless some combo item is
	''' of the same kind.
	''' </summary>
	Private Function isRootPath(ByVal currentPath As String, ByVal nextPath As String) As Boolean
		isRootPath = False
		If nextPath.Length = 0 Then
			Exit Function
		End If

		Dim i As Integer
		Dim isDrive As Boolean = True
		If currentPath.IndexOf("\\") = 0 Then
			isDrive = False
		End If
		Dim isMatch As Boolean
		Dim currentItem As String
		For i = 0 To ComboBox1.Items.Count - 1
			Application.DoEvents()

			isMatch = False
			' Drive items are those with ":" at index 1 or a leading "/"; UNC items start with
			' "\\".
			If isDrive = True And (ComboBox1.Items(i).ToString.IndexOf(":") = 1 Or ComboBox1.Items(i).ToString.IndexOf("/") = 0) Then
				isMatch = True
			ElseIf isDrive = False And ComboBox1.Items(i).ToString.IndexOf("\\") = 0 Then
				isMatch = True
			End If

			If isMatch = True Then
				currentItem = ComboBox1.Items(i).ToString
				If currentItem.Length - 1 = currentItem.LastIndexOf("\") Then
					currentItem = currentItem.Remove(currentItem.LastIndexOf("\"), 1)
				End If

				If String.Compare(currentPath.ToLower, currentItem.ToLower) = 0 Or (nextPath.Length >= currentPath.Length And nextPath.ToLower.IndexOf(currentPath.ToLower & Path.DirectorySeparatorChar) = 0) Then
					isRootPath = True
				End If
			End If

		Next
	End Function

	''' <summary>
	''' Overwrites fileName in the startup folder with one UTF-8 line per list item.
	''' </summary>
	Private Sub debugFile(ByVal fileName As String, ByVal debugList As Collections.ArrayList)
		Dim fstmRecord As FileStream
		If File.Exists(Application.StartupPath & "\" & fileName) Then
			fstmRecord = New FileStream(Application.StartupPath & "\" & fileName, FileMode.Truncate, FileAccess.Write)
		Else
			fstmRecord = New FileStream(Application.StartupPath & "\" & fileName, FileMode.Create, FileAccess.Write)
		End If
		Dim sw As New System.IO.StreamWriter(fstmRecord, System.Text.Encoding.UTF8)
		Dim i As Integer
		For i = 0 To debugList.Count - 1
			Application.DoEvents()

			sw.WriteLine(debugList(i))
		Next
		sw.Close()
		fstmRecord.Close()
	End Sub

	''' <summary>
	''' Writes one UTF-8 line per AL_searchStr entry, replacing any existing file. That line count
	''' is what estimateProgressBarValue later reads as the expected folder count. The progress step
	''' is count \ 5; with 400 entries the bar moves every 80 lines, adding at most about five
	''' points.
	''' </summary>
	Private Sub writeToFile(ByVal fileName As String)
		Me.ToolStripStatusLabel1.Text = "Saving Data."
		Dim fstmRecord As FileStream
		If File.Exists(Application.StartupPath & "\" & fileName) Then
			fstmRecord = New FileStream(Application.StartupPath & "\" & fileName, FileMode.Truncate, FileAccess.Write)
		Else
			fstmRecord = New FileStream(Application.StartupPath & "\" & fileName, FileMode.Create, FileAccess.Write)
		End If
		Dim count As Integer = Me.AL_searchStr.Count
		Dim divs As Integer = 5
		Dim count2 As Integer = 0
		Dim sw As New System.IO.StreamWriter(fstmRecord, System.Text.Encoding.UTF8)
		Dim i As Integer
		For i = 0 To Me.AL_searchStr.Count - 1
			Application.DoEvents()

			sw.WriteLine(Me.AL_searchStr(i))
			count2 += 1
			If count \ divs > 0 Then
				If count2 Mod (count \ divs) = 0 And Me.ProgressBar1.Value < 100 Then
					Me.ProgressBar1.Value += 1
					Me.ToolStripStatusLabel1.Text = "Saving Data..." & Me.ProgressBar1.Value & "%"
				End If
			End If
		Next
		sw.Close()
		fstmRecord.Close()
		Me.ProgressBar1.Value = 100
		Me.ToolStripStatusLabel1.Text = "Saved to " & fileName & " [" & Me.ListBox1.Items.Count & " folder(s) found]" & "[" & Me.TotalVideoCount & " video files]"
		Me.lbListInfo.Text = Me.ListBox1.Items.Count & " 個資料夾內找到 " & Me.TotalVideoCount & " 個影片檔"
	End Sub

	''' <summary>
	''' Loads each line of the cache into AL_searchStr in order, with a progress step of
	''' currentFolderNo \ 15. On any failure, such as a missing file, it shows the message and
	''' rebuilds from disk instead, without saving the result.
	''' </summary>
	Private Sub readFromFile(ByVal fileName As String)
		Me.ToolStripStatusLabel1.Text = "Reading Data."
		Dim i As Integer
		Try
			Dim fstmRecord As FileStream = New FileStream(Application.StartupPath & "\" & fileName, FileMode.Open, FileAccess.Read)
			Dim sr As System.IO.StreamReader = New StreamReader(fstmRecord, System.Text.Encoding.UTF8)
			Dim line As String = ""
			Dim estimateCount As Integer = Me.currentFolderNo
			Dim divs As Integer = 15
			i = 0
			Me.AL_searchStr.Clear()
			Do While Not sr.Peek() = -1
				Application.DoEvents()

				line = sr.ReadLine

				Me.AL_searchStr.Add(line)
				i += 1
				If estimateCount \ divs > 0 Then
					If i Mod (estimateCount \ divs) = 0 And Me.ProgressBar1.Value < 100 Then
						Me.ProgressBar1.Value += 1
						Me.ToolStripStatusLabel1.Text = "Reading Data..." & Me.ProgressBar1.Value & "%"
					End If
				End If
			Loop
			sr.Close()
			fstmRecord.Close()
			Me.ProgressBar1.Value = 100
			Me.ToolStripStatusLabel1.Text = "Loaded from " & fileName & " [" & Me.ListBox1.Items.Count & " folder(s) found]"
			Me.lbListInfo.Text = Me.ListBox1.Items.Count & " folder(s) found"
		Catch ex As Exception
			MsgBox(ex.Message & vbNewLine & vbNewLine & "系統將會直接由伺服器讀取資料. (需要較長時間).")
			updateSearchStringFromDrive()
		End Try
	End Sub

	''' <summary>
	''' Counts the file's lines. Because 0 is assigned before the file is opened, a missing or
	''' unreadable file gives 0, or the lines counted before a read error.
	''' </summary>
	Private Function estimateProgressBarValue(ByVal fileName As String) As Integer
		Me.ToolStripStatusLabel1.Text = "Estimate progress bar value"
		estimateProgressBarValue = 1000
		Try
			estimateProgressBarValue = 0
			Dim fstmRecord As FileStream = New FileStream(Application.StartupPath & "\" & fileName, FileMode.Open, FileAccess.Read)
			Dim sr As System.IO.StreamReader = New StreamReader(fstmRecord, System.Text.Encoding.UTF8)
			Do While Not sr.Peek() = -1
				Application.DoEvents()

				sr.ReadLine()
				estimateProgressBarValue += 1
			Loop
			sr.Close()
			fstmRecord.Close()
		Catch ex As Exception
		End Try
	End Function

	''' <summary>
	''' Opens the selected list item with the shell. When a picture is shown and lookForPic is True,
	''' it opens DirectoryList at the scrollbar's position instead; any error is shown in a message
	''' box.
	''' </summary>
	Public Sub openFolder(ByVal lookForPic As Boolean)
		If Not Me.ListBox1.SelectedIndex = -1 Then
			Try
				Dim folderName As String = ""
				If Me.picBox1.Image Is Nothing Or lookForPic = False Then
					folderName = "" & Me.ListBox1.SelectedItem
				Else
					folderName = "" & DirectoryList(HScrollBar1.Value)
				End If
				Dim fooFile As FileInfo = My.Computer.FileSystem.GetFileInfo(folderName)
				System.Diagnostics.Process.Start(folderName)
			Catch ex As Exception
				MsgBox(ex.Message)
			End Try
		End If
	End Sub

End Class
