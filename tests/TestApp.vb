Imports System.Threading

' The tests share the program's globals (module Main), so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the program's main form for the tests the way the program does: the files its start-up
''' check asks for lie in the program folder (under the test host that is the host's folder), the
''' data folder is a fresh one through the program's own VirtualStore rule, and the form is
''' created and shown, which runs its Load.
''' </summary>
Public Module TestApp

    ''' <summary>Exceptions that reached the UI thread's handler, where the program shows its dialog.</summary>
    Public ReadOnly Errors As New List(Of Exception)
    Private HandlerAdded As Boolean

    ''' <summary>Folder of the program and its stand-ins: the test output folder.</summary>
    Public ReadOnly Property BinFolder As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    ''' <summary>
    ''' Makes a fresh data folder where the program's VirtualStore rule finds it and returns the
    ''' root to hand to StartProgram.
    ''' </summary>
    Public Function NewDataRoot() As String
        Dim Root As String = Path.Combine(Path.GetTempPath(), "apptest-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(Root, "VirtualStore", Application.StartupPath.Substring(3)))
        Return Root
    End Function

    ''' <summary>Places the files the start-up check looks for in the program folder.</summary>
    Public Sub PlaceProgramFiles()
        For Each Name As String In {"ProScan1.dll", "lame_enc.dll"}
            Dim Target As String = Path.Combine(Application.StartupPath, Name)
            If Not File.Exists(Target) Then File.Copy(Path.Combine(BinFolder, Name), Target)
        Next
    End Sub

    ''' <summary>
    ''' Creates and shows FrmMain with a fresh data folder (or the one under DataRoot, to read its
    ''' saved settings) and returns it with its Load done.
    ''' </summary>
    Public Function StartProgram(Optional ByVal DataRoot As String = Nothing) As FrmMain
        PlaceProgramFiles()
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", If(DataRoot, NewDataRoot()))
        Main.ProgramClosing = False
        Main.ProgramFinishedLoading = False
        ' Closing the form disposes these shared pens, as the program ends after it; a test host
        ' starts the program again.
        Main.Type_1_Pen = New Pen(Color.Black, 1)
        Main.Type_3_Pen = New Pen(Color.Black, 3)
        Main.Type_4_Pen = New Pen(Color.Black, 4)
        Main.Type_1_SB = New SolidBrush(Color.Black)
        Main.Type_2_SB = New SolidBrush(Color.White)
        If Not HandlerAdded Then
            AddHandler Application.ThreadException, Sub(sender, e) Errors.Add(e.Exception)
            ' One test host runs the program many times over; threads a closed program left
            ' waiting must not hold up the next one's pool work.
            ThreadPool.SetMinThreads(64, 64)
            HandlerAdded = True
        End If
        Dim Form As New FrmMain
        Form.Show()
        Application.DoEvents()
        Return Form
    End Function

    ''' <summary>Closes the form as the user does and lets its closing events run.</summary>
    Public Sub StopProgram(ByVal Form As FrmMain)
        Form.Close()
        Application.DoEvents()
        Form.Dispose()
    End Sub

    ''' <summary>
    ''' Runs Action on the first open form of type T once Ready holds for it, from a timer that
    ''' ticks inside the modal loops and DoEvents calls the program runs.
    ''' </summary>
    Public Function WhenOpen(Of T As Form)(ByVal Ready As Func(Of T, Boolean), ByVal Action As Action(Of T)) As System.Windows.Forms.Timer
        Dim Tmr As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Tmr.Tick, Sub()
                                 Dim F As T = Application.OpenForms.OfType(Of T).FirstOrDefault
                                 If F IsNot Nothing AndAlso F.Visible AndAlso Ready(F) Then
                                     Tmr.Stop()
                                     Action(F)
                                 End If
                             End Sub
        Tmr.Start()
        Return Tmr
    End Function

    ''' <summary>Lets the form's events run until Condition holds or Seconds pass.</summary>
    Public Function WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Double = 10) As Boolean
        Dim Until As Date = Now.AddSeconds(Seconds)
        Do Until Condition()
            If Now > Until Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

End Module
