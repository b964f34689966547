Imports System.Threading

''' <summary>
''' Runs the program's forms on one thread with a message loop, as the program does, and isolates
''' the run's data folder (the user's application-data folder) in a fresh folder.
''' </summary>
Public Module Ui
    Private ReadOnly _lock As New Object()
    Private _host As Form
    Public ReadOnly Root As String = IO.Path.Combine(IO.Path.GetTempPath(), "obroTor.Tests." & Process.GetCurrentProcess().Id)
    ''' <summary>
    ''' The address of the 115 web stand-in (NetDisk115Tests starts it there), set as OBROTOR_SERVER115 before
    ''' anything reads the 115 rules: they are read once per run, as in the program.
    ''' </summary>
    Public ReadOnly Server115 As String = FreeAddress115()

    Private Function FreeAddress115() As String
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim url As String = "http://127.0.0.1:" & CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Environment.SetEnvironmentVariable("OBROTOR_SERVER115", url)
        Return url
    End Function

    Private Sub EnsureStarted()
        SyncLock _lock
            If _host IsNot Nothing Then Return
            IO.Directory.CreateDirectory(Root)
            Environment.SetEnvironmentVariable("HOME", Root)
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(Root, ".config"))
            ' Mono keeps the process's first home for the desktop folder, where the file dialogs open: it is made here.
            IO.Directory.CreateDirectory(IO.Path.Combine(Root, "Desktop"))
            IO.Directory.CreateDirectory(IO.Path.Combine(Root, ".config"))
            IO.File.WriteAllText(IO.Path.Combine(Root, ".config", "user-dirs.dirs"), "XDG_DESKTOP_DIR=""" & IO.Path.Combine(Root, "Desktop") & """")
            Dim ready As New ManualResetEvent(False)
            Dim failure As Exception = Nothing
            Dim t As New Thread(Sub()
                                    Try
                                        Dim f As New Form() With {.ShowInTaskbar = False}
                                        Dim h = f.Handle
                                        _host = f
                                    Catch ex As Exception
                                        failure = ex
                                    End Try
                                    ready.Set()
                                    ' Mono paints a window that was already destroyed (a disposed form) now and then and
                                    ' fails; unhandled, that ends this loop (Application.Exit) and every later Run waits.
                                    AddHandler Application.ThreadException, Sub(s, e) Console.Error.WriteLine(e.Exception)
                                    If failure Is Nothing Then Application.Run()
                                End Sub)
            t.IsBackground = True
            t.SetApartmentState(ApartmentState.STA)
            t.Start()
            If Not ready.WaitOne(60000) Then Throw New TimeoutException("the UI thread did not start")
            If failure IsNot Nothing Then Throw New InvalidOperationException("the UI thread could not start", failure)
        End SyncLock
    End Sub

    Public Function Run(Of T)(f As Func(Of T)) As T
        EnsureStarted()
        Return CType(_host.Invoke(f), T)
    End Function

    Public Sub Run(a As Action)
        EnsureStarted()
        _host.Invoke(a)
    End Sub

    ''' <summary>Waits, while the UI thread goes on, until the condition holds on the UI thread.</summary>
    Public Function WaitUntil(cond As Func(Of Boolean), Optional timeoutMs As Integer = 20000) As Boolean
        Dim sw = Stopwatch.StartNew()
        Do
            If Run(cond) Then Return True
            If sw.ElapsedMilliseconds > timeoutMs Then Return False
            Thread.Sleep(50)
        Loop
    End Function

    Private Const Members As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.DeclaredOnly

    ''' <summary>A private field (or a WithEvents property) of an object, looked up through its base classes.</summary>
    Public Function Field(Of T)(o As Object, name As String) As T
        Dim ty As Type = o.GetType()
        Do While ty IsNot Nothing
            Dim f = ty.GetField(name, Members)
            If f IsNot Nothing Then Return CType(f.GetValue(o), T)
            Dim p = ty.GetProperty(name, Members)
            If p IsNot Nothing Then Return CType(p.GetValue(o), T)
            ty = ty.BaseType
        Loop
        Throw New MissingMemberException(name)
    End Function

    ''' <summary>Raises a control's event as the user's action does (OnClick, OnDoubleClick, OnKeyDown ...).</summary>
    Public Sub Raise(ctl As Object, onName As String, e As EventArgs)
        ctl.GetType().GetMethod(onName, Members And Not Reflection.BindingFlags.DeclaredOnly, Nothing, {e.GetType()}, Nothing).Invoke(ctl, {e})
    End Sub

    ''' <summary>A click as the user gives it: a menu item's, or a control's through OnClick.</summary>
    Public Sub Click(ctl As Object)
        If TypeOf ctl Is ToolStripItem Then
            CType(ctl, ToolStripItem).PerformClick()
        Else
            Raise(ctl, "OnClick", EventArgs.Empty)
        End If
    End Sub

    Public Function AllControls(c As Control) As List(Of Control)
        Dim l As New List(Of Control)
        For Each ch As Control In c.Controls
            l.Add(ch)
            l.AddRange(AllControls(ch))
        Next
        Return l
    End Function

    ''' <summary>Answers the next file dialog from inside its modal loop: the path typed in, then Open or Save.</summary>
    Public Sub AnswerFileDialog(file As String)
        Run(Sub()
                Dim t As New Windows.Forms.Timer() With {.Interval = 200}
                AddHandler t.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                           If TypeOf f Is obroTor.MainForm OrElse Not f.Modal Then Continue For
                                           Dim all = AllControls(f)
                                           Dim ok = all.OfType(Of Button).FirstOrDefault(Function(b) b.Text = "Open" OrElse b.Text = "Save")
                                           If ok Is Nothing Then Continue For
                                           t.Stop()
                                           For Each c In all.OfType(Of ComboBox)()
                                               c.Text = file
                                           Next
                                           ok.PerformClick()
                                       Next
                                   End Sub
                t.Start()
            End Sub)
    End Sub
End Module
