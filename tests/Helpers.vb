' Test helpers: one thread for every Windows Forms call (WinForms under Mono is not safe from a
' second thread), an answerer for the modal boxes the program raises, the tag stand-in started
' through stubs/tag.sh, and the program's main window started as the application framework
' starts it.
Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Ui
    Private ReadOnly pQueue As New BlockingCollection(Of Action)
    Private pThread As Thread
    Private ReadOnly pErrors As New List(Of Exception)

    ''' <summary>Runs work on the UI thread and waits for it; a failure is rethrown here.</summary>
    Public Sub Run(ByVal work As Action)
        If pThread Is Nothing Then
            pThread = New Thread(Sub()
                                     AddHandler Application.ThreadException, Sub(s, e) pErrors.Add(e.Exception)
                                     For Each item As Action In pQueue.GetConsumingEnumerable()
                                         item()
                                     Next
                                 End Sub)
            pThread.IsBackground = True
            pThread.SetApartmentState(ApartmentState.STA)
            pThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            pQueue.Add(Sub()
                           Try
                               Dialogs.Watch()
                               pErrors.Clear()
                               work()
                               If pErrors.Count > 0 Then failure = pErrors(0)
                           Catch ex As Exception
                               failure = ex
                           End Try
                           done.Set()
                       End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>Pumps messages until the condition holds; False if it did not within the time.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 15) As Boolean
        Dim limit As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    Public Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Module

''' <summary>
''' Answers modal forms as they open. Each queued answer is offered every modal form in turn and
''' used once, when it returns True; any other box is closed with its OK or Yes button, and its
''' text is kept in Seen.
''' </summary>
Public Module Dialogs
    Private ReadOnly pAnswers As New List(Of Func(Of Form, Boolean))
    Public ReadOnly Seen As New List(Of String)
    Private WithEvents pTimer As System.Windows.Forms.Timer
    Private ReadOnly pAnswered As New HashSet(Of Form)

    ''' <summary>Starts answering; answers that an earlier run left unused are dropped.</summary>
    Public Sub Watch()
        pAnswers.Clear()
        If pTimer IsNot Nothing Then Exit Sub
        pTimer = New System.Windows.Forms.Timer With {.Interval = 50}
        pTimer.Start()
    End Sub

    Public Sub Answer(ByVal answer As Func(Of Form, Boolean))
        pAnswers.Add(answer)
    End Sub

    Private Sub pTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles pTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Modal OrElse Not f.Visible OrElse pAnswered.Contains(f) Then Continue For
            pAnswered.Add(f)
            Dim taken As Func(Of Form, Boolean) = pAnswers.FirstOrDefault(Function(a) a(f))
            If taken IsNot Nothing Then
                pAnswers.Remove(taken)
            Else
                Seen.Add(f.Text & ": " & MessageOf(f))
                If Not Click(f, "OK", "&OK", "Yes", "&Yes") Then f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
            End If
        Next
    End Sub

    ''' <summary>Clicks the first button of the form whose text is one of the names.</summary>
    Public Function Click(ByVal f As Control, ParamArray names() As String) As Boolean
        For Each c As Control In f.Controls
            If TypeOf c Is Button AndAlso names.Contains(c.Text) Then
                ' Posted, so that a box the click opens runs after this timer tick has ended.
                c.BeginInvoke(New MethodInvoker(AddressOf CType(c, Button).PerformClick))
                Return True
            End If
            If Click(c, names) Then Return True
        Next
        Return False
    End Function

    ''' <summary>The text of a message box, which Mono draws itself rather than in a label.</summary>
    Public Function MessageOf(ByVal f As Form) As String
        For Each field As FieldInfo In f.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance)
            If field.FieldType Is GetType(String) AndAlso field.Name.ToLower().Contains("text") Then
                Return CStr(field.GetValue(f))
            End If
        Next
        Return ""
    End Function
End Module

''' <summary>The tag stand-in, run by stubs/tag.sh on a fresh state file (a virgin tag).</summary>
Public Module TagStandIn
    Public Const Port As String = "/dev/ttyUSB0"

    Public ReadOnly Property Root As String
        Get
            Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until File.Exists(Path.Combine(dir, "stubs", "tag.sh"))
                dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
            Loop
            Return dir
        End Get
    End Property

    Public Function Start(Optional ByVal state As String = Nothing) As String
        [Stop]()
        If state Is Nothing Then state = Path.Combine(Path.GetTempPath(), "tag-" & Guid.NewGuid().ToString("N") & ".bin")
        Script("start", state)
        Return state
    End Function

    Public Sub [Stop]()
        Script("stop")
    End Sub

    ''' <summary>Pauses (True) or resumes the stand-in, as a tag that stops answering and then answers again.</summary>
    Public Sub Pause(ByVal paused As Boolean)
        Dim pid As String = File.ReadAllText(Path.Combine(Root, "stubs", "build", "run", Path.GetFileName(Port), "tag.pid")).Trim()
        Process.Start("kill", If(paused, "-STOP ", "-CONT ") & pid).WaitForExit()
    End Sub

    Private Sub Script(ParamArray args() As String)
        Dim p As Process = Process.Start(New ProcessStartInfo("bash", """" & Path.Combine(Root, "stubs", "tag.sh") & """ " & String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False})
        p.WaitForExit()
        If p.ExitCode <> 0 Then Throw New Exception("tag.sh " & args(0) & " failed")
    End Sub
End Module

''' <summary>
''' The program's main window, started once as the application framework starts it: the
''' framework's OnCreateMainForm picks the main form, which is then shown.
''' </summary>
Public Module Host
    Private pMain As Form

    ''' <summary>The program's default form instances (frmSummary and the rest).</summary>
    Friend ReadOnly Property Forms As G5_Host.My.MyProject.MyForms
        Get
            Return G5_Host.My.MyProject.Forms
        End Get
    End Property

    Public Function Main() As frmMDIMain
        If pMain Is Nothing Then
            If Not File.Exists(TagStandIn.Port) Then TagStandIn.Start()
            G5_Host.My.MySettings.Default.CommPort = TagStandIn.Port
            Dim app As New G5_Host.My.MyApplication
            Ui.Invoke(app, "OnCreateMainForm")
            pMain = CType(GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app), Form)
            pMain.Show()
            Application.DoEvents()
        End If
        Return CType(pMain, frmMDIMain)
    End Function

    ''' <summary>Starts a fresh virgin tag and connects to it; returns the stand-in's state file.</summary>
    Public Function ConnectNewTag() As String
        Main()
        Dim state As String = TagStandIn.Start()
        Assert.False(cComms.Connect(False), "Connect failed: " & String.Join(" | ", Dialogs.Seen))
        Return state
    End Function

    ''' <summary>
    ''' Starts a fresh tag whose saved image (ID block at 0, life note at 2176, flash from 2304)
    ''' the edit changes first, and connects to it; returns the stand-in's state file.
    ''' </summary>
    Public Function ConnectNewTag(ByVal edit As Action(Of Byte())) As String
        Main()
        Dim state As String = TagStandIn.Start()
        TagStandIn.Stop()
        Dim image() As Byte = File.ReadAllBytes(state)
        edit(image)
        File.WriteAllBytes(state, image)
        TagStandIn.Start(state)
        Assert.False(cComms.Connect(False), "Connect failed: " & String.Join(" | ", Dialogs.Seen))
        Return state
    End Function
End Module

''' <summary>Answers for the program's file dialogs, input boxes and Yes/No boxes.</summary>
Public Module Answers
    ''' <summary>Types the path into the next file dialog and accepts it.</summary>
    Public Sub ChooseFile(ByVal path As String)
        Dialogs.Answer(Function(f)
                           If f.GetType().Name <> "DialogForm" Then Return False
                           f.Controls.OfType(Of ComboBox).Where(Function(c) c.GetType() Is GetType(ComboBox)).OrderBy(Function(c) c.Top).First().Text = path
                           Return Dialogs.Click(f, "Save", "Open")
                       End Function)
    End Sub

    ''' <summary>Types the text into the next input box and presses OK.</summary>
    Public Sub Type(ByVal text As String)
        Dialogs.Answer(Function(f)
                           Dim box As TextBox = f.Controls.OfType(Of TextBox).FirstOrDefault()
                           If box Is Nothing Then Return False
                           box.Text = text
                           Return Dialogs.Click(f, "OK", "&OK")
                       End Function)
    End Sub

    ''' <summary>Presses the button on the next message box whose text holds the words.</summary>
    Public Sub Reply(ByVal words As String, ByVal button As String)
        Dialogs.Answer(Function(f) Dialogs.MessageOf(f).Contains(words) AndAlso Dialogs.Click(f, button))
    End Sub
End Module

''' <summary>A planned deployment written to the stand-in through the program's deploy form.</summary>
Public Module Deployment
    ''' <summary>
    ''' Plans one block (see PlanOneBlock) and deploys it with frmdeploy's Deploy button.
    ''' </summary>
    Public Function DeployOneBlock(Optional ByVal fastRate As Integer = 0) As DateTime
        Dim start As DateTime = PlanOneBlock(fastRate)
        cComms.NoTag_Setup = False
        Dim deploy As New frmdeploy
        deploy.Show()
        deploy.btnDeploy.PerformClick()
        Return start
    End Function

    ''' <summary>
    ''' Plans one block of a day from 00:00 the day after tomorrow, pressure and temperature at 12
    ''' bits every 10 s (fastRate in 1/32768 s, 0 for none).
    ''' </summary>
    Public Function PlanOneBlock(Optional ByVal fastRate As Integer = 0) As DateTime
        Dim start As DateTime = DateTime.Today.AddDays(2)
        Dim block As New mdGlobals.DataSet
        ReDim block.Resolution(7)
        block.StartDOC = (start - mdGlobals.G_DatumDate).Days
        block.StopDOC = block.StartDOC + 1
        block.Rate = 10
        block.Frate = fastRate
        block.Sensors = 6
        block.Resolution(1) = 12
        block.Resolution(2) = 12
        block.packets = 86400 \ 10 \ 4
        block.Size = block.packets * 12
        mdGlobals.DataBlocks = {block}
        mdGlobals.RegimeStart = start
        mdGlobals.HostFLogPtr = block.Size + cIDBlock.TimeSeriesOffset
        Return start
    End Function

    ''' <summary>Downloads the connected tag to the .bin file with the download button, declining deep sleep.</summary>
    Public Sub Download(ByVal bin As String)
        Answers.ChooseFile(bin)
        Answers.Reply("deep sleep", "No")
        Ui.Invoke(Host.Main(), "DownloadTag", Host.Main().btn_Download, EventArgs.Empty)
    End Sub

    ''' <summary>Sets the stand-in's clock through RAM, as the engineering Set Ram tool does.</summary>
    Public Sub SetTagClock(ByVal time As DateTime)
        Assert.False(cComms.WriteData("", &H207, 60 - time.Second, mdGlobals.eWriteOptions.Write_Only))
        Assert.False(cComms.WriteData("", &H20A, 1440 - (time.Hour * 60 + time.Minute), mdGlobals.eWriteOptions.Write_Validate))
        Assert.False(cComms.WriteData("", &H20C, (time.Date - mdGlobals.G_DatumDate).Days, mdGlobals.eWriteOptions.Write_Validate))
    End Sub
End Module
