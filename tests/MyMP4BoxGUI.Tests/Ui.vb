Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs test code on one UI thread with a message loop, as the program's own windows need, and
''' answers the modal boxes and file dialogs the program opens.
''' </summary>
Public Module Ui
    Private mContext As SynchronizationContext

    ''' <summary>The program's main window, its default instance on the UI thread.</summary>
    Public ReadOnly Property Main As frmMain
        Get
            Dim window As frmMain = My_MP4Box_GUI.My.MyProject.Forms.frmMain
            If Not window.IsHandleCreated Then window.Show()
            Return window
        End Get
    End Property

    Public ReadOnly Property Queue As frmQueue
        Get
            Return My_MP4Box_GUI.My.MyProject.Forms.frmQueue
        End Get
    End Property

    Public Sub Run(ByVal action As Action)
        If mContext Is Nothing Then Start()
        ' A program whose main window has closed is started again, as its user would. The empty
        ' call first lets a loop that is ending end.
        mContext.Send(Sub(state) Thread.Yield(), Nothing)
        If ProgramEnds > mStarts Then
            mStarts = ProgramEnds
            mContext.Send(Sub(state) Application.ExitThread(), Nothing)
        End If
        WaitUntilReady()
        Dim failure As Exception = Nothing
        mContext.Send(Sub(state)
                          Try
                              action()
                          Catch ex As Exception
                              failure = ex
                          End Try
                      End Sub, Nothing)
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>The status bar's text when the tests first reached the started program.</summary>
    Public StartStatus As String
    ''' <summary>How many times the program's own message loop has ended (its main window closed).</summary>
    Public ProgramEnds As Integer
    Private mStarts As Integer

    ''' <summary>
    ''' Starts the program as its own start does, through MyApplication.Run, on the UI thread.
    ''' </summary>
    Private Sub Start()
        Dim ready As New ManualResetEvent(False)
        Dim ui As New Thread(Sub()
                                 Dim anchor As New Control()
                                 anchor.CreateControl()
                                 mContext = SynchronizationContext.Current
                                 ' The program starts as on a machine with no saved settings: Mono keeps
                                 ' them under XDG_DATA_HOME.
                                 Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Media.Folder, "settings"))
                                 My_MP4Box_GUI.My.MySettings.Default.Reset()
                                 ready.Set()
                                 Do
                                     My_MP4Box_GUI.My.MyProject.Application.Run(New String() {})
                                     ProgramEnds += 1
                                     ' A plain loop serves the tests until Run starts the program again.
                                     Application.Run()
                                 Loop
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ready.WaitOne()
        mContext.Send(Sub(state) StartStatus = Main.sStatusLabel.Text, Nothing)
    End Sub

    ''' <summary>
    ''' Waits, from the test's thread, until the main window's welcome texts are done, so that no
    ''' test runs inside their waits.
    ''' </summary>
    Public Sub WaitUntilReady()
        Dim sStatus As String = Nothing
        Dim dEnd As Date = Now.AddSeconds(30)
        Do
            Thread.Sleep(100)
            mContext.Send(Sub(state) sStatus = Main.sStatusLabel.Text, Nothing)
        Loop While (sStatus.StartsWith("欢迎使用") Or sStatus.StartsWith("如果您喜欢")) And Now < dEnd
    End Sub

    ''' <summary>Keeps the message loop going until the condition holds or the time runs out.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal iSeconds As Integer = 60) As Boolean
        Dim dEnd As Date = Now.AddSeconds(iSeconds)
        While Not condition() And Now < dEnd
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' Runs the action and answers each modal box it opens, in order: a DialogResult answers a
    ''' message box, a string (paths apart by "|") a file dialog, an Action(Of Form) any other modal
    ''' window. Returns the message texts seen.
    ''' </summary>
    ''' <summary>The captions of the message boxes answered so far.</summary>
    Public ReadOnly Captions As New List(Of String)

    Public Function Answering(ByVal answers() As Object, ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim pending As New Queue(Of Object)(answers)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not box.Visible Then Continue For
                                       Dim sType As String = box.GetType().Name
                                       If sType = "MessageBoxForm" Then
                                           seen.Add(CStr(Field(box, "msgbox_text")))
                                           Captions.Add(box.Text)
                                           box.DialogResult = If(pending.Count > 0 AndAlso TypeOf pending.Peek() Is DialogResult, CType(pending.Dequeue(), DialogResult), DialogResult.Cancel)
                                       ElseIf box.Modal AndAlso pending.Count > 0 AndAlso TypeOf pending.Peek() Is Action(Of Form) Then
                                           CType(pending.Dequeue(), Action(Of Form))(box)
                                       ElseIf sType = "DialogForm" AndAlso TypeOf Field(box, "owner") Is FileDialog Then
                                           Dim dialog As FileDialog = Field(box, "owner")
                                           If pending.Count = 0 OrElse Not TypeOf pending.Peek() Is String Then
                                               seen.Add("file dialog: " & dialog.Title)
                                               box.DialogResult = DialogResult.Cancel
                                               Continue For
                                           End If
                                           Dim paths() As String = CStr(pending.Dequeue()).Split("|"c)
                                           Dim names As ComboBox = Field(dialog, "fileNameComboBox")
                                           names.Text = If(paths.Length = 1, paths(0), String.Join(" ", paths.Select(Function(s) """" & s & """")))
                                           CType(Field(dialog, "openSaveButton"), Button).PerformClick()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    Private Function Field(ByVal target As Object, ByVal sName As String) As Object
        Dim t As Type = target.GetType()
        While t IsNot Nothing
            Dim f As FieldInfo = t.GetField(sName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If f IsNot Nothing Then Return f.GetValue(target)
            t = t.BaseType
        End While
        Return Nothing
    End Function

    ''' <summary>Drops files on a control, as Explorer would.</summary>
    Public Sub Drop(ByVal target As Control, ParamArray ByVal paths() As String)
        Dim data As New DataObject(DataFormats.FileDrop, paths)
        Dim args As New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        Dim raise As MethodInfo = GetType(Control).GetMethod("OnDragEnter", BindingFlags.Instance Or BindingFlags.NonPublic)
        raise.Invoke(target, {args})
        If args.Effect <> DragDropEffects.None Then GetType(Control).GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {args})
    End Sub
End Module
