Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading
Imports Newtonsoft.Json.Linq

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test's world: the service stand-in on a fresh data folder (XDG_DATA_HOME, where the
''' service control stand-in looks too), the main form on the one UI thread, and the answers to
''' the dialogs the form opens, given in order. Seen holds each dialog's text, Panes each state of
''' the progress pane.
''' </summary>
Public Class Harness
    Implements IDisposable

    Private Shared ReadOnly Work As New BlockingCollection(Of Action)
    Public ReadOnly Home As String = Path.Combine(Path.GetTempPath(), "bui" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Data As String = Path.Combine(Home, "sibackend")
    Public Form As MainForm
    Public ReadOnly Seen As New List(Of String)
    Public ReadOnly Panes As New List(Of String)
    ''' <summary>Run at each tick of the answering timer, also while a task holds the form.</summary>
    Public During As Action = Sub()
                              End Sub
    Private ReadOnly _replies As New Queue(Of KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form)))
    Private ReadOnly _handled As New HashSet(Of Form)
    Private _timer As System.Windows.Forms.Timer
    Private ReadOnly _known As New HashSet(Of Long)

    Shared Sub New()
        Dim ui As New Thread(Sub()
                                 For Each item In Work.GetConsumingEnumerable()
                                     item()
                                 Next
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
    End Sub

    ''' <summary>Runs the test's body on the UI thread against a running service.</summary>
    Public Shared Sub Run(ByVal body As Action(Of Harness), Optional ByVal startService As Boolean = True)
        Dim failure As Exception = Nothing
        Using h As New Harness(), done As New ManualResetEvent(False)
            If startService Then h.StartService()
            Work.Add(Sub()
                         Try
                             h._timer = New System.Windows.Forms.Timer With {.Interval = 50}
                             AddHandler h._timer.Tick, AddressOf h.Tick
                             h._timer.Start()
                             body(h)
                         Catch ex As Exception
                             failure = ex
                         Finally
                             h._timer.Dispose()
                             If h.Form IsNot Nothing Then h.Form.Dispose()
                             done.Set()
                         End Try
                     End Sub)
            done.WaitOne()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.ToString())
    End Sub

    Private Sub New()
        Directory.CreateDirectory(Home)
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Home)
        File.WriteAllText(Path.Combine(Home, "open.sh"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & Path.Combine(Home, "opened.log") & """" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(Home, "open.sh")).WaitForExit()
        Environment.SetEnvironmentVariable("BROWSER", Path.Combine(Home, "open.sh"))
    End Sub

    Public Shared ReadOnly Property Bin As String
        Get
            Return Path.GetDirectoryName(GetType(Harness).Assembly.Location)
        End Get
    End Property

    Public Sub StartService()
        Process.Start(Path.Combine(Bin, "SiBackendService.exe"), """" & Data & """")
        WaitFor(Function() ServiceRunning, pump:=False)
    End Sub

    Public Sub StopService()
        For Each p In Process.GetProcesses().Where(Function(x) x.Id = ServicePid)
            p.Kill()
        Next
        WaitFor(Function() Not ServiceRunning, pump:=False)
    End Sub

    Public ReadOnly Property ServicePid As Integer
        Get
            Dim pidfile = Path.Combine(Data, "service.pid")
            Return If(File.Exists(pidfile), CInt(File.ReadAllText(pidfile)), 0)
        End Get
    End Property

    Public ReadOnly Property ServiceRunning As Boolean
        Get
            Return ServicePid <> 0 AndAlso Process.GetProcesses().Any(Function(p) p.Id = ServicePid)
        End Get
    End Property

    ''' <summary>The service's state file, changed by edit and saved; the service reads it at each call.</summary>
    Public Function State(Optional ByVal edit As Action(Of JObject) = Nothing) As JObject
        Dim file = Path.Combine(Data, "state.json")
        Dim json = JObject.Parse(IO.File.ReadAllText(file))
        If edit IsNot Nothing Then
            edit(json)
            IO.File.WriteAllText(file, json.ToString())
        End If
        Return json
    End Function

    ''' <summary>Adds a database file and its record to the service.</summary>
    Public Function AddDatabase(ByVal name As String, Optional ByVal content As String = "") As String
        Dim file = Path.Combine(Data, "databases", name & ".fdb")
        IO.File.WriteAllText(file, content)
        State(Sub(s) DirectCast(s("Databases"), JArray).Add(JObject.FromObject(New With {.ID = name & "-id", .DatabaseName = name, .Description = name, .DatabasePath = file, .TransactionBacklog = 7})))
        Return file
    End Function

    ''' <summary>Opens a new main form, as the program's start does, and waits until it is ready.</summary>
    Public Sub Open(Optional ByVal ready As Boolean = True)
        If Form IsNot Nothing Then Form.Close()
        Form = New MainForm()
        Form.Show()
        If ready Then WaitFor(Function() Form.lStatus.Text = "Ready" AndAlso Not Pane.Visible)
    End Sub

    Public ReadOnly Property Pane As ProgressPane
        Get
            Return DirectCast(GetType(MainForm).GetField("_glasspane", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form), ProgressPane)
        End Get
    End Property

    Public ReadOnly Property Rows As List(Of DatabaseExt)
        Get
            Return Form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(r) DirectCast(r.DataBoundItem, DatabaseExt)).ToList()
        End Get
    End Property

    Public Function Row(ByVal name As String) As DatabaseExt
        Return Rows.FirstOrDefault(Function(r) r.DatabaseName = name)
    End Function

    ''' <summary>Makes the named row current, as a right-click on it does, and clicks the menu item.</summary>
    Public Sub RowMenu(ByVal name As String, ByVal item As ToolStripMenuItem)
        Form.DataGridView1.CurrentCell = Form.DataGridView1.Rows(Rows.IndexOf(Row(name))).Cells(0)
        item.PerformClick()
    End Sub

    Public ReadOnly Property Opened As String
        Get
            Dim log = Path.Combine(Home, "opened.log")
            Return If(File.Exists(log), File.ReadAllText(log), "")
        End Get
    End Property

    ''' <summary>Calls the service directly, as another client would.</summary>
    Public Function [Call](ByVal method As String, Optional ByVal body As String = "null") As String
        Using client As New Net.WebClient
            client.Proxy = Nothing
            Return client.UploadString("http://localhost:55503/" & method, body)
        End Using
    End Function

    ''' <summary>Clicks a control that has no PerformClick, as the mouse does.</summary>
    Public Shared Sub Click(ByVal control As Control, Optional ByVal handler As String = "OnClick", Optional ByVal e As EventArgs = Nothing)
        control.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Starts the built program as its own process, with these arguments, noting the X
    ''' windows already there so that Windows finds only the program's own.</summary>
    Public Function Launch(ByVal args As String) As Process
        _known.Clear()
        _known.UnionWith(Windows("."))
        Return Process.Start(New ProcessStartInfo(Path.Combine(Bin, "BackendUI.exe"), args) With {.UseShellExecute = False})
    End Function

    ''' <summary>The X windows named by the pattern that came after the launch, oldest first.</summary>
    Public Function Windows(ByVal name As String) As List(Of Long)
        Dim tool = Process.Start(New ProcessStartInfo("xdotool", "search --name """ & name & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim found = tool.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(id) CLng(id)).ToList()
        tool.WaitForExit()
        Return found.Where(Function(id) Not _known.Contains(id)).OrderBy(Function(id) id).ToList()
    End Function

    Public Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30, Optional ByVal pump As Boolean = True)
        Dim deadline = Date.Now.AddSeconds(seconds)
        While Not condition()
            If Date.Now > deadline Then Throw New TimeoutException("Waited in vain; dialogs: " & String.Join(" | ", Seen) & "; panes: " & String.Join(" | ", Panes))
            If pump Then Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>Answers the next message box with that button.</summary>
    Public Sub Answer(ByVal result As DialogResult)
        Reply(Function(f) f.GetType().Name = "MessageBoxForm", Sub(f) f.DialogResult = result)
    End Sub

    ''' <summary>Types text into the next input box and presses OK (Nothing: Cancel).</summary>
    Public Sub Enter(ByVal text As String)
        Reply(Function(f) f.GetType() Is GetType(Form),
              Sub(f)
                  f.Controls.OfType(Of TextBox)().First().Text = text
                  f.DialogResult = If(text Is Nothing, DialogResult.Cancel, DialogResult.OK)
              End Sub)
    End Sub

    ''' <summary>Picks that file or folder in the next file or folder dialog (Nothing: Cancel).</summary>
    Public Sub Pick(ByVal target As String)
        Reply(Function(f) f.GetType().Name = "DialogForm",
              Sub(f)
                  Dim dialog = Field(f, "owner")
                  If TypeOf dialog Is FolderBrowserDialog Then
                      If target IsNot Nothing Then DirectCast(dialog, FolderBrowserDialog).SelectedPath = target
                      DirectCast(Field(dialog, If(target Is Nothing, "cancelButton", "okButton")), Button).PerformClick()
                  ElseIf target Is Nothing Then
                      f.DialogResult = DialogResult.Cancel
                  Else
                      DirectCast(Field(dialog, "fileNameComboBox"), ComboBox).Text = target
                      DirectCast(Field(dialog, "openSaveButton"), Button).PerformClick()
                  End If
              End Sub)
    End Sub

    ''' <summary>Acts on the next dialog of type T, a form of the program.</summary>
    Public Sub Use(Of T As Form)(ByVal act As Action(Of T))
        Reply(Function(f) TypeOf f Is T, Sub(f) act(DirectCast(f, T)))
    End Sub

    Private Sub Reply(ByVal accepts As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        _replies.Enqueue(New KeyValuePair(Of Func(Of Form, Boolean), Action(Of Form))(accepts, act))
    End Sub

    Private Shared Function Field(ByVal owner As Object, ByVal name As String) As Object
        Dim t = owner.GetType()
        While t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance) Is Nothing
            t = t.BaseType
        End While
        Return t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner)
    End Function

    ''' <summary>Records the pane, then answers the topmost open dialog with the next answer that fits it.</summary>
    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        During()
        If Form IsNot Nothing AndAlso Not Form.IsDisposed AndAlso Pane IsNot Nothing AndAlso Pane.Visible Then
            Dim shown = Pane.lblBigStatus.Text & ": " & Pane.lblStatus.Text
            If Panes.Count = 0 OrElse Panes.Last() <> shown Then Panes.Add(shown)
        End If
        Dim dialog = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not _handled.Contains(f))
        If dialog Is Nothing OrElse _replies.Count = 0 OrElse Not _replies.Peek().Key(dialog) Then Return
        _handled.Add(dialog)
        Dim message = dialog.GetType().GetProperty("UIAMessage", BindingFlags.NonPublic Or BindingFlags.Instance)
        Seen.Add(If(message Is Nothing, dialog.Text, CStr(message.GetValue(dialog, Nothing))))
        Dim act = _replies.Dequeue().Value
        dialog.BeginInvoke(Sub() act(dialog))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopService()
        Try
            Directory.Delete(Home, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
