Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports GARRIVIK

''' <summary>
''' Runs every test on one WinForms thread, writes the files Form1 reads beside the test host
''' (Application.StartupPath), loads Form1's default instance as the program does and answers
''' the dialogs it opens.
''' </summary>
Public Module ProgramHelper
    ''' <summary>The texts of the message boxes shown during the current test.</summary>
    Public Messages As New List(Of String)
    ''' <summary>A test's own answer to a modal dialog; returns True when it handled it.</summary>
    Public Answer As Func(Of Form, Boolean)

    Private ReadOnly work As New BlockingCollection(Of Action)
    Private ReadOnly madeFiles As New List(Of String)
    Private uiThread As Thread
    Private dialogTimer As System.Windows.Forms.Timer

    Public ReadOnly Property StartupFile(ByVal name As String) As String
        Get
            Return Path.Combine(Application.StartupPath, name)
        End Get
    End Property

    ''' <summary>Runs body on the UI thread; Form1 is closed after it, whatever happens.</summary>
    Public Sub OnUI(ByVal body As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(Sub()
                                      For Each item As Action In work.GetConsumingEnumerable()
                                          item()
                                      Next
                                  End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
            AddHandler AppDomain.CurrentDomain.DomainUnload, AddressOf RemoveMadeFiles
        End If
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim
        work.Add(Sub()
                     Messages.Clear()
                     Answer = Nothing
                     Try
                         body()
                     Catch ex As Exception
                         failure = ExceptionDispatchInfo.Capture(ex)
                     Finally
                         For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
                             open.Close()
                         Next
                         done.Set()
                     End Try
                 End Sub)
        done.Wait()
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    ''' <summary>
    ''' Writes path.txt and startupMode.dat beside the test host, with the extension lists and
    ''' images that ship with the program, and shows Form1 as My.MyApplication does.
    ''' </summary>
    Public Function LoadForm1(ByVal pathLines As String, Optional ByVal startupMode As String = "single", Optional ByVal level As Integer = 2, Optional ByVal lnk As String = "showLnk", Optional ByVal videoExtensions As String = Nothing) As Form1
        Dim shipped As String = AppDomain.CurrentDomain.BaseDirectory
        For Each name As String In {"videoExtensionList.txt", "imageExtensionList.txt", "image/GARRIVIK.ico", "image/meta.data"}
            Directory.CreateDirectory(Path.GetDirectoryName(StartupFile(name)))
            File.Copy(Path.Combine(shipped, name), StartupFile(name), True)
        Next
        If videoExtensions IsNot Nothing Then WriteStartupFile("videoExtensionList.txt", videoExtensions)
        WriteStartupFile("path.txt", pathLines)
        WriteStartupFile("startupMode.dat", startupMode & vbLf & level & vbLf & lnk)
        For Each name As String In {"searchString.dat", "searchString2.dat", "list.jpg"}
            File.Delete(StartupFile(name))
        Next
        madeFiles.AddRange({"videoExtensionList.txt", "imageExtensionList.txt", "image/GARRIVIK.ico", "image/meta.data", "searchString.dat", "searchString2.dat", "list.jpg"})
        If dialogTimer Is Nothing Then
            dialogTimer = New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler dialogTimer.Tick, AddressOf AnswerDialogs
            dialogTimer.Start()
        End If
        Dim main As Form1 = GARRIVIK.My.MyProject.Forms.Form1
        main.Show()
        Return main
    End Function

    Private Sub WriteStartupFile(ByVal name As String, ByVal text As String)
        File.WriteAllText(StartupFile(name), text)
        madeFiles.Add(name)
    End Sub

    ''' <summary>Lets timers and the program's own message loops run for a while.</summary>
    Public Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        While Now < until
            Application.DoEvents()
            Thread.Sleep(10)
        End While
    End Sub

    ''' <summary>Types keywords in the search box (搜尋) and waits for the search to run.</summary>
    Public Sub Search(ByVal main As Form1, ByVal keywords As String)
        main.TextBox2.Text = keywords
        Pump(700)
    End Sub

    ''' <summary>Makes a new folder tree holding the given files (paths with /) and returns its root.</summary>
    Public Function Tree(ByVal ParamArray files As String()) As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "garrivik-" & Guid.NewGuid().ToString("N").Substring(0, 8))
        For Each name As String In files
            Dim full As String = Path.Combine(root, name)
            Directory.CreateDirectory(Path.GetDirectoryName(full))
            File.WriteAllText(full, name)
        Next
        madeFiles.Add(root)
        Return root
    End Function

    ''' <summary>The share-style path.txt line (\\tmp\x) that reaches a folder under MONO_IOMAP.</summary>
    Public Function Share(ByVal folder As String) As String
        Return "\\" & folder.TrimStart("/"c).Replace("/", "\")
    End Function

    Public Function Items(ByVal list As ListBox) As String()
        Return list.Items.Cast(Of Object).Select(Function(item) item.ToString).ToArray
    End Function

    ''' <summary>Calls a handler of the program that no control here can raise, such as a drop.</summary>
    Public Sub Raise(ByVal target As Object, ByVal handler As String, ByVal sender As Object, ByVal e As EventArgs)
        target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {sender, e})
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each open As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not open.Modal OrElse Not open.Visible OrElse (Answer IsNot Nothing AndAlso Answer(open)) Then Continue For
            If open.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(open)))
                open.DialogResult = DialogResult.Yes
            End If
        Next
    End Sub

    Private Sub RemoveMadeFiles(ByVal sender As Object, ByVal e As EventArgs)
        For Each name As String In madeFiles.Distinct
            Dim full As String = If(Path.IsPathRooted(name), name, StartupFile(name))
            If File.Exists(full) Then File.Delete(full)
            If Directory.Exists(full) Then Directory.Delete(full, True)
        Next
        If Directory.Exists(StartupFile("image")) Then Directory.Delete(StartupFile("image"))
    End Sub
End Module
