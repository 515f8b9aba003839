' Captures 16-bit stereo PCM from a winmm wave-in device, or takes mono blocks pushed by
' URLAudioClient. Each block passes through line-in volume scaling, optional notch filtering,
' level analysis and MP3 encoding for either the source client (Type 1) or the web server (Type
' 2). The constructor opens the device with an auto-reset event, queues pinned headers and starts
' a background thread. WaveInQueueProc waits on that event, takes each header once the device has
' filled it and calls WaveProcess, which copies the block, runs ProcessAudio and hands PCM to
' ConvertPCMToMP3, whose MP3Data event forwards frames to the matching service. Dispose has to
' stop the thread and release the URL block before the device is reset and its buffers are freed.
Option Compare Text
Option Explicit On

Imports System.Runtime.InteropServices
Imports ProScan.Audio

Public Class WaveIn
    Implements IDisposable

    ''' <summary>
    ''' Encoder built in the constructor for 2 or 1 channels. WaveProcess feeds it, and its MP3Data
    ''' event is handled by ConvertPCMToMP3_MP3Data.
    ''' </summary>
    Private _ConvertPCMToMP3 As ConvertPCMToMP3
    Private _WaveFormat As Wave.WAVEFORMATEX
    ''' <summary>
    ''' One header per device buffer. The array stays pinned through _HeaderHandle for the life of
    ''' the capture, and each lpData is an unmanaged block of _BufferSize Shorts.
    ''' </summary>
    Private _WaveHeader() As Wave.WAVEHDR
    Private _HeaderHandle As GCHandle
    Private _WavePtr As IntPtr
    ''' <summary>
    ''' Last winmm return code; every call checked here treats 0 as success.
    ''' </summary>
    Private _Result As Integer
    ''' <summary>
    ''' Loop index shared by the constructor's setup loop and the capture thread. The thread is
    ''' started only after setup has finished using it.
    ''' </summary>
    Private _CountBuffer As Integer
    ''' <summary>
    ''' Event the device signals after filling a buffer; WaveInQueueProc waits on it.
    ''' </summary>
    Private _lEventHandle As IntPtr
    ''' <summary>
    ''' Cleared by Dispose and on a failed start. The capture thread and URLAudioReceived check it
    ''' so they stop touching buffers during shutdown.
    ''' </summary>
    Private _Running As Boolean
    ''' <summary>
    ''' 1 feeds the source client and 2 the web server. It selects the line-in levels, lockout flag,
    ''' GUI codes and the encoder's destination.
    ''' </summary>
    Private _Type As Integer
    Private _DeviceID As Integer
    Private _ChannelMode As String
    Private _SamplesPerSec As Integer
    Private _Buffers As Integer
    ''' <summary>
    ''' Count of Shorts (interleaved samples) in one block, even after the constructor. Device
    ''' buffers are twice this in bytes.
    ''' </summary>
    Private _BufferSize As Integer
    Private _MP3BitRate As Integer
    Private _MP3Resample As Boolean
    Private _BufferStereo() As Short
    Private _BufferMono() As Short

    ''' <summary>
    ''' Latest audio-monitor state from ProcessAudio: 0 is normal, 1 to 12 are stereo alerts and 13
    ''' to 20 mono alerts.
    ''' </summary>
    Public _AudioStateChange As Integer
    ''' <summary>
    ''' WaveProcess rebuilds this whenever FiltersList changes; it is Nothing while the list is
    ''' empty.
    ''' </summary>
    Private Notch1 As NotchFilter
    ''' <summary>
    ''' Created on the first spectrum block, sized from that block, and kept until Dispose.
    ''' </summary>
    Private FFT1 As FFT

    ''' <summary>
    ''' The winmm wave-in calls below return 0 on success and a nonzero error code otherwise, which
    ''' the constructor reports in ErrorMessage.
    ''' </summary>
    <DllImport("winmm.dll", EntryPoint:="waveInOpen", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Function waveInOpen(ByRef WaveInPtr As IntPtr, _
         ByVal uDeviceID As Integer, _
         ByRef lpFormat As Wave.WAVEFORMATEX, _
         ByVal dwCallback As IntPtr, _
         ByVal dwInstance As Integer, _
         ByVal dwFlags As Integer) As Integer
    End Function

    <DllImport("winmm.dll", EntryPoint:="waveInAddBuffer", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Function waveInAddBuffer(ByVal WaveInPtr As IntPtr, ByRef pwh As Wave.WAVEHDR, ByVal cbwh As Integer) As Integer
    End Function

    <DllImport("winmm.dll", EntryPoint:="waveInReset", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Function waveInReset(ByVal WaveInPtr As IntPtr) As Integer
    End Function

    <DllImport("winmm.dll", EntryPoint:="waveInClose", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Function waveInClose(ByVal WaveInPtr As IntPtr) As Integer
    End Function

    <DllImport("winmm.dll", EntryPoint:="waveInStart", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Function waveInStart(ByVal WaveInPtr As IntPtr) As Integer
    End Function

    <DllImport("winmm.dll", EntryPoint:="waveInUnprepareHeader", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Function waveInUnprepareHeader(ByVal WaveInPtr As IntPtr, ByRef pwh As Wave.WAVEHDR, ByVal cbwh As Integer) As Integer
    End Function

    <DllImport("winmm.dll", EntryPoint:="waveInPrepareHeader", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Function waveInPrepareHeader(ByVal WaveInPtr As IntPtr, ByRef pwh As Wave.WAVEHDR, ByVal cbwh As Integer) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="CreateEventA", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Function CreateEvent(ByVal lpEventAttributes As IntPtr, ByVal bManualReset As Boolean, ByVal bInitialState As Boolean, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpName As String) As IntPtr
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WaitForSingleObject", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Function WaitForSingleObject(ByVal Handle As IntPtr, ByVal MilliSeconds As Integer) As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="ResetEvent", CallingConvention:=CallingConvention.Winapi, CharSet:=CharSet.Ansi, ExactSpelling:=True, SetLastError:=True)> Private Shared Sub ResetEvent(ByVal hWnd As IntPtr)
    End Sub

    Private _QueueThread As System.Threading.Thread
    Private _URLAudioPtr As IntPtr
    ''' <summary>
    ''' Guards _URLAudioPtr. URLAudioReceived holds it for a whole block, and Dispose holds it while
    ''' freeing the block.
    ''' </summary>
    Private ReadOnly _URLAudioLock As New Object
    ''' <summary>
    ''' Code and payload of the last meter update, kept so ForceUpdateGUI can resend them.
    ''' </summary>
    Private _LastMeterCode As Integer
    Private _LastMeterData As Integer()

    ''' <summary>
    ''' Type is 1 for the source client and 2 for the web server. Opens capture device DeviceID
    ''' (-1 = the system's choice; -2 = URL audio, which has no device) as 16-bit stereo with Buffers
    ''' buffers of BufferSize samples, creates the MP3 encoder for ChannelMode ("Stereo" or mono)
    ''' at MP3BitRate kbit/s (resampled to ResampleRate when it is above 0), and starts the
    ''' capture thread. A failure is returned in ErrorMessage; the caller then disposes the object.
    ''' </summary>
    Public Sub New(ByVal Type As Integer, ByVal DeviceID As Integer, ByVal ChannelMode As String, ByVal SamplesPerSec As Integer, ByVal MP3BitRate As Integer, ByVal ResampleRate As Integer, ByVal Buffers As Integer, ByVal BufferSize As Integer, ByRef ErrorMessage As String)
        _Type = Type
        _DeviceID = DeviceID
        _ChannelMode = ChannelMode
        _SamplesPerSec = SamplesPerSec
        _MP3BitRate = MP3BitRate
        ' Only records whether a ResampleRate above 0 was given; the rate itself goes straight to
        ' the encoder.
        _MP3Resample = ResampleRate > 0
        _Buffers = Buffers
        ' The blocks are handled as interleaved left/right pairs, so an odd size (11025 Hz * 0.2 =
        ' 2205) is cut to whole pairs.
        _BufferSize = BufferSize - (BufferSize Mod 2)
        ' Example: BufferSize 2205 gives 2204 Shorts, which is 1102 stereo frames, so _BufferMono
        ' holds 1102 samples and each device buffer 4408 bytes.
        ReDim _BufferStereo(_BufferSize - 1)
        ReDim _BufferMono(CInt(_BufferSize / 2) - 1)
        ErrorMessage = String.Empty

        Try
            ' Under Option Compare Text this check ignores case, so "stereo" also selects two
            ' channels; any other value gives a mono encoder.
            _ConvertPCMToMP3 = New ConvertPCMToMP3(If(_ChannelMode = "Stereo", 2, 1), _SamplesPerSec, _MP3BitRate, ResampleRate)
            ' Once the handler is attached, encoded frames go to the service chosen by _Type.
            AddHandler _ConvertPCMToMP3.MP3Data, AddressOf ConvertPCMToMP3_MP3Data
        Catch ex As Exception
            ErrorMessage = "MP3 Encoder: " & ex.Message
            Return
        End Try

        If _DeviceID = -2 Then
            ' URL audio has no device: URLAudioClient hands over its blocks.
            _URLAudioPtr = Marshal.AllocHGlobal(_BufferSize * 2)
            ' No device or capture thread exists in this mode; WaveProcess runs on whatever thread
            ' raises AudioReceived.
            _Running = True
            AddHandler URLAudioClient.AudioReceived, AddressOf URLAudioReceived
            Return
        End If

        Try
            With _WaveFormat
                .wFormatTag = CShort(Wave.WAVE_FORMAT_PCM)
                .nChannels = 2
                .nSamplesPerSec = _SamplesPerSec
                .wBitsPerSample = 16
                ' Two channels of 16 bits give nBlockAlign of 4 bytes per frame; at 11025 Hz
                ' nAvgBytesPerSec is then 44100.
                .nBlockAlign = CShort(.nChannels * .wBitsPerSample / 8)
                .nAvgBytesPerSec = .nSamplesPerSec * .nBlockAlign
            End With
            ' Auto-reset event the device sets after each filled buffer. The name is "" because
            ' Mono's VBByRefStr marshalling fails on Nothing.
            _lEventHandle = CreateEvent(IntPtr.Zero, False, False, "")
            ' CALLBACK_EVENT makes the device signal _lEventHandle rather than call into managed
            ' code. A nonzero result leaves the object half built for Dispose to clean up.
            _Result = waveInOpen(_WavePtr, _DeviceID, _WaveFormat, _lEventHandle, 0, Wave.CALLBACK_EVENT)
            If _Result <> 0 Then
                ErrorMessage = "waveInOpen Error " & _Result
                Return
            End If

            ' The device writes dwFlags and dwBytesRecorded into the headers after waveInAddBuffer
            ' returns, so the array is pinned before any header is handed over.
            ReDim _WaveHeader(_Buffers - 1)
            _HeaderHandle = GCHandle.Alloc(_WaveHeader, GCHandleType.Pinned)
            For _CountBuffer = 0 To _Buffers - 1
                With _WaveHeader(_CountBuffer)
                    ' dwBufferLength is in bytes, two per Short. dwUser records the header's
                    ' index.
                    .lpData = Marshal.AllocHGlobal(_BufferSize * 2)
                    .dwBufferLength = _BufferSize * 2
                    .dwUser = New IntPtr(_CountBuffer)
                End With
                ' Each header is prepared and then queued at once. A failure at buffer n leaves
                ' the earlier buffers queued; Dispose resets and frees them.
                _Result = waveInPrepareHeader(_WavePtr, _WaveHeader(_CountBuffer), Marshal.SizeOf(_WaveHeader(_CountBuffer)))
                If _Result = 0 Then
                    _Result = waveInAddBuffer(_WavePtr, _WaveHeader(_CountBuffer), Marshal.SizeOf(_WaveHeader(_CountBuffer)))
                End If
                If _Result <> 0 Then
                    ErrorMessage = "waveInPrepareHeader/AddBuffer Error " & _Result
                    Return
                End If
            Next

            _Running = True
            _Result = waveInStart(_WavePtr)
            If _Result <> 0 Then
                _Running = False
                ErrorMessage = "waveInStart Error " & _Result
                Return
            End If
            ' The thread is created only after waveInStart succeeds. IsBackground lets the process
            ' end even while the thread is still waiting.
            _QueueThread = New System.Threading.Thread(AddressOf WaveInQueueProc)
            _QueueThread.IsBackground = True
            _QueueThread.Name = "WaveIn " & _Type
            _QueueThread.Start()

        Catch ex As Exception
            _Running = False
            ' An exception is also reported through ErrorMessage instead of leaving the
            ' constructor.
            ErrorMessage = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Sends the last meter levels again, for a tab that has just been shown (UpdateGUI1 only
    ''' updates the visible tab).
    ''' </summary>
    Public Sub ForceUpdateGUI()
        ' Nothing is sent until ProcessAudio has produced a first meter update.
        If _LastMeterData IsNot Nothing Then
            RaiseEvent UpdateGUI(_LastMeterCode, _LastMeterData)
        End If
    End Sub

    ''' <summary>
    ''' A block of URL audio (mono): each sample goes to both channels of the stereo block that
    ''' WaveProcess reads, as a sound card opened in stereo delivers it.
    ''' </summary>
    Private Sub URLAudioReceived(ByVal Buffer As Short())
        SyncLock _URLAudioLock
            ' Checked under the lock Dispose takes before freeing _URLAudioPtr, so a block
            ' arriving during shutdown is dropped instead of being written to freed memory.
            If Not _Running OrElse _URLAudioPtr = IntPtr.Zero Then
                Return
            End If
            ' Mono sample i fills stereo slots 2i and 2i+1. With 2204 Shorts at most 1102 input
            ' samples are used: extra input is dropped, and a short input leaves the rest zero,
            ' which is silence.
            Dim Samples(_BufferSize - 1) As Short
            For i As Integer = 0 To Math.Min(Buffer.Length, _BufferSize \ 2) - 1
                Samples(2 * i) = Buffer(i)
                Samples(2 * i + 1) = Buffer(i)
            Next
            Marshal.Copy(Samples, 0, _URLAudioPtr, _BufferSize)
            ' WaveProcess runs inside the lock, so Dispose waits until the whole block, including
            ' its GUI events, has been handled.
            WaveProcess(_URLAudioPtr)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Hands the encoder's MP3 frames to the service this capture feeds.
    ''' </summary>
    Private Sub ConvertPCMToMP3_MP3Data(ByVal Data As Byte())
        Select Case _Type
            Case 1  'Source Client
                ' The service is read once into a local so the Nothing check and the call use the
                ' same object, even if the form swaps the field in between.
                Dim SourceClient As SourceClient = fMain.SourceClient1
                If SourceClient IsNot Nothing Then
                    SourceClient.AudioMP3(Data)
                End If
            Case 2  'WebServer
                Dim WebServer As WebServer = fMain.WebServer1
                If WebServer IsNot Nothing Then
                    WebServer.AudioMP3(Data)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Runs on the background capture thread until _Running is cleared or ProgramClosing is set.
    ''' Headers are walked in the order they were queued, which is the order the device fills them,
    ''' so blocks reach WaveProcess in time order. An exception ends the current pass, and the loop
    ''' resumes at the wait.
    ''' </summary>
    Private Sub WaveInQueueProc()
        Dim ex As Exception

        Do
            Try
                If Not _Running Then
                    Return
                End If

                'Wait for buffers to fill
                WaitForSingleObject(_lEventHandle, 1000)
                ' The 1000 ms timeout only bounds the wait; the done flags, not the event, decide
                ' when a buffer is ready. ResetEvent clears any signal that arrived while this
                ' pass was running.
                ResetEvent(_lEventHandle)

                'Check each buffer for completeness
                For _CountBuffer = 0 To _Buffers - 1
                    If Not _Running Then
                        Return
                    End If

                    'Wait for buffer to fill
                    Do While ((_WaveHeader(_CountBuffer).dwFlags And 1) <> 1)
                        System.Threading.Thread.Sleep(1)
                        If Not _Running Then
                            Return
                        End If
                    Loop

                    If Not _Running Then
                        Return
                    End If

                    ' Once the program is closing, the thread leaves without processing or
                    ' requeuing this buffer.
                    If ProgramClosing Then
                        'Exit Thread
                        Return
                    End If

                    'Process the completed wave data
                    WaveProcess(_WaveHeader(_CountBuffer).lpData)

                    ' Checked again so a buffer is not requeued after Dispose has begun, since
                    ' Dispose resets the device and frees every buffer.
                    If Not _Running Then
                        Return
                    End If

                    'Add buffer back to device queue
                    _Result = waveInAddBuffer(_WavePtr, _WaveHeader(_CountBuffer), Marshal.SizeOf(_WaveHeader(_CountBuffer)))
                    If _Result <> 0 Then
                    End If
                Next _CountBuffer

            Catch ex
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Handles one block of _BufferSize interleaved Shorts at Ptr, from the capture thread or from
    ''' URLAudioReceived. The order is test tone, notch filter, then ProcessAudio, which applies the
    ''' line-in volume and builds the mono mix, so loopback and the encoder both get filtered,
    ''' scaled audio.
    ''' </summary>
    Private Sub WaveProcess(ByVal Ptr As IntPtr)
        ' Per-instance signature of the filter list used to build Notch1. It starts as Nothing,
        ' which VB string comparison treats as equal to an empty string, so an empty FiltersList
        ' builds nothing on the first block.
        Static LastFilters As String
        Dim LeftDBPeak As Integer
        Dim RightDBPeak As Integer

        'Exit subroutine if not fully started for the first time since startup
        If Not ProgramFinishedLoading Then
            ' Blocks arriving before startup completes are dropped; the capture thread still
            ' requeues their buffers.
            Return
        End If

        'Copy Wave Buffer
        Marshal.Copy(Ptr, _BufferStereo, 0, _BufferStereo.Length)

        'Radio Test Tones
        If CaptureTestToneOn = True AndAlso ((AudioTestService = "Source Client" AndAlso _Type = 1 AndAlso fMain.SourceClient1 Is Nothing) OrElse (AudioTestService = "Web Server" AndAlso _Type = 2 AndAlso fMain.WebServer1 Is Nothing)) Then
            ' The tone overwrites the captured block only while the service under test is not
            ' running, so meters and loopback can be checked without sending the tone out.
            ToneGenerator(TestToneType, _BufferStereo, TestToneFrequency, TestToneLevel, _SamplesPerSec, False, 2)
        End If

        'FMusic Filters
        Dim Filters As String = String.Empty
        ' The entries are joined into one string so that a change in the list's values or order
        ' forces Notch1 to be rebuilt.
        For Each Filter As String In FiltersList
            Filters &= Filter
        Next
        If LastFilters <> Filters Then
            If Notch1 IsNot Nothing Then
                Notch1.Dispose()
                Notch1 = Nothing
            End If
            LastFilters = Filters
            If FiltersList.Count > 0 Then
                ' Built for 2 channels because it always runs on the interleaved stereo block,
                ' even in mono mode.
                Notch1 = New NotchFilter(2, _SamplesPerSec, FiltersList)
            End If
        End If
        If Notch1 IsNot Nothing Then
            Notch1.ProcessEq(_BufferStereo)
        End If

        ' ProcessAudio changes _BufferStereo in place and fills _BufferMono. Arrays are references
        ' even when passed ByVal, so both fields hold the scaled audio afterwards.
        Call ProcessAudio(_BufferStereo, _BufferMono, LeftDBPeak, RightDBPeak)

        'Audio Loopback for testing
        If AudioLoopback = True AndAlso ((AudioTestService = "Source Client" AndAlso _Type = 1) OrElse (AudioTestService = "Web Server" AndAlso _Type = 2)) Then
            ' Loopback plays the same stereo or mono buffer the encoder is about to get, after
            ' volume scaling but before any lockout silencing.
            Select Case _ChannelMode
                Case "Stereo"
                    fMain.PlaybackProcessing(1, _BufferStereo, _ChannelMode, _SamplesPerSec, _MP3BitRate)
                Case Else
                    fMain.PlaybackProcessing(1, _BufferMono, _ChannelMode, _SamplesPerSec, _MP3BitRate)
            End Select
        End If

        'Process Wave Buffer For Different Destinations
        Select Case _Type
            ' Encoding happens only while the target service exists; otherwise the block serves
            ' only the meters and loopback.
            Case 1  'Source Client
                If fMain.SourceClient1 IsNot Nothing Then
                    Select Case _ChannelMode
                        Case "Stereo"
                            If BroadcastLockoutFlagSC Then
                                For i As Integer = 0 To _BufferStereo.Length - 1    'Send silence instead of sound, but keep the MP3 stream open.
                                    _BufferStereo(i) = 0
                                Next
                            End If
                            ' Buffer size matches the channel count the encoder was built with:
                            ' stereo passes all _BufferSize Shorts, mono passes the half-length
                            ' mix.
                            If _ConvertPCMToMP3 IsNot Nothing Then
                                _ConvertPCMToMP3.mp3Encode(_BufferStereo)
                            End If
                        Case Else
                            If BroadcastLockoutFlagSC Then
                                For i As Integer = 0 To _BufferMono.Length - 1    'Send silence instead of sound, but keep the MP3 stream open.
                                    _BufferMono(i) = 0
                                Next
                            End If
                            If _ConvertPCMToMP3 IsNot Nothing Then
                                _ConvertPCMToMP3.mp3Encode(_BufferMono)
                            End If
                    End Select
                End If

            Case 2  'WebServer
                If fMain.WebServer1 IsNot Nothing Then
                    Select Case _ChannelMode
                        Case "Stereo"
                            If BroadcastLockoutFlagWS Then
                                For i As Integer = 0 To _BufferStereo.Length - 1    'Send silence instead of sound, but keep the MP3 stream open.
                                    _BufferStereo(i) = 0
                                Next
                            End If
                            If _ConvertPCMToMP3 IsNot Nothing Then
                                _ConvertPCMToMP3.mp3Encode(_BufferStereo)
                            End If
                        Case Else
                            If BroadcastLockoutFlagWS Then
                                For i As Integer = 0 To _BufferMono.Length - 1    'Send silence instead of sound, but keep the MP3 stream open.
                                    _BufferMono(i) = 0
                                Next
                            End If
                            If _ConvertPCMToMP3 IsNot Nothing Then
                                _ConvertPCMToMP3.mp3Encode(_BufferMono)
                            End If
                    End Select
                End If
        End Select

    End Sub
    ''' <summary>
    ''' Scales both channels by their line-in level, builds the mono mix and measures each block's
    ''' positive peak in dB. Peaks go into history lists held in Static locals; in an instance
    ''' method these belong to the object, so the two services keep separate histories. The lists
    ''' are averaged over selectable windows for meters and indicators and scanned for silence, long
    ''' low or hot levels and clipping. The result sets _AudioStateChange and raises UpdateGUI for
    ''' alerts, meters and the scope or spectrum.
    ''' </summary>
    Private Sub ProcessAudio(ByVal BufferStereo() As Short, ByVal BufferMono() As Short, ByRef LeftDBPeak As Integer, ByRef RightDBPeak As Integer)
        Static LevelStopWatch As New MyStopWatch
        Static LeftDBPeakList As New List(Of Integer)
        Static LeftChannelNormalList As New List(Of Boolean)
        Static RightDBPeakList As New List(Of Integer)
        Static RightChannelNormalList As New List(Of Boolean)
        Static AudioLevelClock As Long
        Static AudioLevelLoopCount As Long
        Static AudioLevelState As Integer
        Static LastLeftMeterLevel As Integer
        Static LastRightMeterLevel As Integer
        Dim LongLevelLeft As Boolean
        Dim LongLevelRight As Boolean
        Dim AlternateClippingLeft As Boolean
        Dim AlternateClippingRight As Boolean
        Dim HotLevelLeft As Boolean
        Dim HotLevelRight As Boolean
        Dim Output As Short
        Dim LeftChannelDB() As Double
        Dim RightChannelDB() As Double
        Dim LeftChannelSilent As Boolean
        Dim RightChannelSilent As Boolean
        Dim LeftLineLevel As Integer
        Dim RightLineLevel As Integer
        Dim MeterRangeStart As Integer
        Dim IndicatorRangeStart As Integer
        Dim SilenceRangeStart As Integer
        Dim LongLevelRangeStart As Integer
        Dim CounterL As Integer
        Dim CounterR As Integer
        Dim LeftLevelMax As Integer
        Dim RightLevelMax As Integer
        Dim MeterSum As Double
        Dim MeterCount As Integer
        Dim IndicatorSum As Double
        Dim IndicatorCount As Integer
        Dim LongLevelSum As Double
        Dim LongLevelCount As Integer
        Dim LeftMeterLevel As Integer
        Dim RightMeterLevel As Integer
        Dim LeftIndicatorLevel As Integer
        Dim RightIndicatorLevel As Integer
        Dim AudioLevelLoopLength As Integer

        Dim LeftChannelList As New List(Of Integer)
        ReDim LeftChannelDB(CInt(_BufferSize / 2) - 1)
        LeftChannelSilent = True
        Dim RightChannelList As New List(Of Integer)
        ReDim RightChannelDB(CInt(_BufferSize / 2) - 1)
        RightChannelSilent = True

        ' Clock and count build up from the first block, so AudioLevelLoopLength is 1000 over the
        ' mean time per block. Read as milliseconds, that is blocks per second: 100 ms per block
        ' gives 10. Every history window below is that many entries per second.
        AudioLevelClock += CLng(LevelStopWatch.Peek)
        LevelStopWatch.Reset()
        AudioLevelLoopCount += 1
        If AudioLevelClock > 0 Then
            AudioLevelLoopLength = CInt(1000 / (AudioLevelClock / AudioLevelLoopCount))
        Else
            ' Until any time has been measured, 10 blocks per second is assumed.
            AudioLevelLoopLength = 10
        End If

        Select Case _Type
            Case 1  'Source Client
                LeftLineLevel = LeftLineInLevelSC
                RightLineLevel = RightLineInLevelSC
            Case 2  'Web Server
                LeftLineLevel = LeftLineInLevelWS
                RightLineLevel = RightLineInLevelWS
        End Select
        ' Gains are at most 1, so scaled samples stay within Short range.
        Dim LeftVolume As Double = ScaleInVolume(LeftLineLevel)
        Dim RightVolume As Double = ScaleInVolume(RightLineLevel)

        ' Even indexes hold left samples and odd indexes right. CounterL and CounterR index the
        ' per-channel arrays, so each frame's mono sample is written when its right half is
        ' reached, after the left half.
        For Counter As Integer = 0 To BufferStereo.Length - 1
            If Counter Mod 2 = 0 Then
                Output = CShort(BufferStereo(Counter) * LeftVolume)
                BufferStereo(Counter) = Output
                LeftChannelDB(CounterL) = Output
                LeftChannelList.Add(Output)
                ' Only positive samples count toward the peak; a block with none leaves
                ' LeftLevelMax at 0.
                If Output > 0 AndAlso Output > LeftLevelMax Then
                    LeftLevelMax = Output
                End If
                CounterL += 1
            Else
                Output = CShort(BufferStereo(Counter) * RightVolume)
                BufferStereo(Counter) = Output
                RightChannelDB(CounterR) = Output
                ' Each half is taken as a Double before rounding, so the sum fits a Short: left
                ' 1000 and right 3000 give 2000, and 30000 with 30000 gives 30000.
                BufferMono(CounterR) = CShort(BufferStereo(Counter) / 2 + BufferStereo(Counter - 1) / 2)
                RightChannelList.Add(Output)
                If Output > 0 AndAlso Output > RightLevelMax Then
                    RightLevelMax = Output
                End If
                CounterR += 1
            End If
        Next Counter

        If LeftLevelMax > 0 Then
            ' Peak in whole dB below full scale. A maximum of 16384 gives 20*log10(32767/16384),
            ' about 6.02, so -6; 32767 gives 0. A block with no positive sample reads as -96.
            LeftDBPeak = CInt(20 * Math.Log10(32767 / LeftLevelMax)) * -1
        Else
            LeftDBPeak = -96
        End If
        MeterSum = 0
        IndicatorSum = 0
        MeterCount = 0
        IndicatorCount = 0

        'Create list of left scaled audio peaks
        LeftDBPeakList.Add(LeftDBPeak)
        ' The list keeps at most 1200 seconds' worth of blocks at the current rate; once full, the
        ' oldest entry leaves for each new one.
        If LeftDBPeakList.Count > AudioLevelLoopLength * 1200 Then  '1200 = 20 mins.
            LeftDBPeakList.RemoveAt(0)
        End If

        ' Each window keeps the indexes above Count - L*seconds - 2, which is the last L*seconds+1
        ' entries. With 50 entries and L = 10, the 1 second setting starts at 38 and averages
        ' indexes 39 to 49. Setting 0 keeps only the newest peak.
        Select Case LevelMeters
            Case 0
                MeterRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 0 - 2
            Case 1  '1/2 sec.
                MeterRangeStart = CInt(LeftDBPeakList.Count - AudioLevelLoopLength * 0.5) - 2
            Case 2  '1 sec.
                MeterRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 1 - 2
            Case 3  '5 sec.
                MeterRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 5 - 2
            Case 4  '10 min.
                MeterRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 600 - 2
        End Select

        Select Case LevelIndicators
            Case 0
                IndicatorRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 0 - 2
            Case 1  '1/2 sec.
                IndicatorRangeStart = CInt(LeftDBPeakList.Count - AudioLevelLoopLength * 0.5) - 2
            Case 2  '1 sec.
                IndicatorRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 1 - 2
            Case 3  '5 sec.
                IndicatorRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 5 - 2
            Case 4  '10 min.
                IndicatorRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 600 - 2
        End Select

        ' SilenceRangeStart reaches -2 only when the list holds its full 20 minutes.
        ' LongLevelRangeStart rises above -1 only once more than ten minutes are held.
        SilenceRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 1200 - 2
        LongLevelRangeStart = LeftDBPeakList.Count - AudioLevelLoopLength * 600 - 2

        For Index As Integer = 0 To LeftDBPeakList.Count - 1
            If Index > MeterRangeStart Then
                MeterSum += LeftDBPeakList.Item(Index)
                MeterCount += 1
            End If
            If Index > IndicatorRangeStart Then
                IndicatorSum += LeftDBPeakList.Item(Index)
                IndicatorCount += 1
            End If
            ' A channel counts as live if any peak in the window is above -51 dB and its line-in
            ' level is above 0. With a level of 0 it always stays silent.
            If LeftLineLevel > 0 AndAlso Index > SilenceRangeStart AndAlso LeftDBPeakList.Item(Index) > -51 Then
                LeftChannelSilent = False
            End If
            ' Only blocks louder than -51 dB enter the long-level average, so quiet gaps do not
            ' pull it down.
            If Index > LongLevelRangeStart AndAlso LeftDBPeakList.Item(Index) > -51 Then
                LongLevelSum += LeftDBPeakList.Item(Index)
                LongLevelCount += 1
            End If
        Next Index
        ' Until the history covers the full 20 minutes, a channel with a nonzero level is never
        ' reported silent.
        If LeftLineLevel > 0 AndAlso SilenceRangeStart < -2 Then
            LeftChannelSilent = False
        End If

        If MeterCount > 0 Then
            LeftMeterLevel = CInt(MeterSum / MeterCount)
        End If
        If IndicatorCount > 0 Then
            LeftIndicatorLevel = CInt(IndicatorSum / IndicatorCount)
        End If
        ' The long-level checks wait until more than ten minutes of peaks are held. A mean of -31
        ' dB or lower flags a low level, and -9 dB or higher flags a hot one.
        If LongLevelCount > 0 AndAlso LongLevelRangeStart > -1 Then
            If LongLevelSum / LongLevelCount <= -31 Then     'Long low audio levels
                LongLevelLeft = True
            End If
            If LongLevelSum / LongLevelCount >= -9 Then      'Hot audio levels
                HotLevelLeft = True
            End If
        End If

        Dim LoopCounter As Integer

        LoopCounter = 0
        ' Clipping counts samples equal to the block's positive maximum while the peak is above
        ' -30 dB; reaching 1% of the channel's samples sets the flag. With 1102 samples that takes
        ' 12 hits, because 11 is below 11.02.
        For Each Output In LeftChannelList
            If LeftDBPeak > -30 AndAlso LeftLevelMax = Output Then
                LoopCounter += 1
            End If
            If LoopCounter >= LeftChannelList.Count * 0.01 Then
                AlternateClippingLeft = True
                Exit For
            End If
        Next
        ' Each block's flag is kept for 10 seconds' worth of blocks, and the channel reports
        ' clipping if any of them is set, so a short burst holds the alert that long.
        LeftChannelNormalList.Add(AlternateClippingLeft)
        If LeftChannelNormalList.Count > AudioLevelLoopLength * 10 Then '10 sec.
            LeftChannelNormalList.RemoveAt(0)
        End If
        AlternateClippingLeft = False

        For Each items In LeftChannelNormalList
            If items = True Then
                AlternateClippingLeft = True
                Exit For
            End If
        Next


        If RightLevelMax > 0 Then
            RightDBPeak = CInt(20 * Math.Log10(32767 / RightLevelMax)) * -1
        Else
            RightDBPeak = -96
        End If
        ' The right channel repeats the left-channel steps on its own lists. The sums are reset
        ' first because they still hold the left totals.
        MeterSum = 0
        IndicatorSum = 0
        MeterCount = 0
        IndicatorCount = 0
        LongLevelSum = 0
        LongLevelCount = 0

        'Create list of right scaled audio peaks
        RightDBPeakList.Add(RightDBPeak)
        If RightDBPeakList.Count > AudioLevelLoopLength * 1200 Then  '1200 = 20 mins.
            RightDBPeakList.RemoveAt(0)
        End If

        SilenceRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 1200 - 2
        LongLevelRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 600 - 2

        Select Case LevelMeters
            Case 0
                MeterRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 0 - 2
            Case 1  '1/2 sec.
                MeterRangeStart = CInt(RightDBPeakList.Count - AudioLevelLoopLength * 0.5) - 2
            Case 2  '1 sec.
                MeterRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 1 - 2
            Case 3  '5 sec.
                MeterRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 5 - 2
            Case 4  '10 min.
                MeterRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 600 - 2
        End Select

        Select Case LevelIndicators
            Case 0
                IndicatorRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 0 - 2
            Case 1  '1/2 sec.
                IndicatorRangeStart = CInt(RightDBPeakList.Count - AudioLevelLoopLength * 0.5) - 2
            Case 2  '1 sec.
                IndicatorRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 1 - 2
            Case 3  '5 sec.
                IndicatorRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 5 - 2
            Case 4  '10 min.
                IndicatorRangeStart = RightDBPeakList.Count - AudioLevelLoopLength * 600 - 2
        End Select

        For Index As Integer = 0 To RightDBPeakList.Count - 1
            If RightLineLevel > 0 AndAlso Index > SilenceRangeStart AndAlso RightDBPeakList.Item(Index) > -51 Then
                RightChannelSilent = False
            End If
            If Index > MeterRangeStart Then
                MeterSum += RightDBPeakList.Item(Index)
                MeterCount += 1
            End If
            If Index > IndicatorRangeStart Then
                IndicatorSum += RightDBPeakList.Item(Index)
                IndicatorCount += 1
            End If
            If Index > LongLevelRangeStart AndAlso RightDBPeakList.Item(Index) > -51 Then
                LongLevelSum += RightDBPeakList.Item(Index)
                LongLevelCount += 1
            End If
        Next Index
        If RightLineLevel > 0 AndAlso SilenceRangeStart < -2 Then
            RightChannelSilent = False
        End If

        If MeterCount > 0 Then
            RightMeterLevel = CInt(MeterSum / MeterCount)
        End If
        If IndicatorCount > 0 Then
            RightIndicatorLevel = CInt(IndicatorSum / IndicatorCount)
        End If
        If LongLevelCount > 0 AndAlso LongLevelRangeStart > -1 Then
            If LongLevelSum / LongLevelCount <= -31 Then     'Long low audio levels
                LongLevelRight = True
            End If
            If LongLevelSum / LongLevelCount >= -9 Then      'Hot audio levels
                HotLevelRight = True
            End If
        End If

        LoopCounter = 0
        For Each Output In RightChannelList
            If RightDBPeak > -30 AndAlso RightLevelMax = Output Then
                LoopCounter += 1
            End If
            If LoopCounter >= RightChannelList.Count * 0.01 Then
                AlternateClippingRight = True
                Exit For
            End If
        Next
        RightChannelNormalList.Add(AlternateClippingRight)
        If RightChannelNormalList.Count > AudioLevelLoopLength * 10 Then  '10 sec.
            RightChannelNormalList.RemoveAt(0)
        End If
        AlternateClippingRight = False

        For Each items In RightChannelNormalList
            If items = True Then
                AlternateClippingRight = True
                Exit For
            End If
        Next


        ' Only the first matching condition is kept, so silence outranks long low levels, then hot
        ' levels, then clipping. Stereo mode uses codes 1 to 12 and checks both-channel cases
        ' before single ones.
        Select Case _ChannelMode
            Case "Stereo"
                If MonitorSource = True AndAlso LeftChannelSilent = True AndAlso RightChannelSilent = True Then
                    _AudioStateChange = 1
                ElseIf MonitorSource = True AndAlso LeftChannelSilent = True Then
                    _AudioStateChange = 2
                ElseIf MonitorSource = True AndAlso RightChannelSilent = True Then
                    _AudioStateChange = 3

                ElseIf MonitorLongLevel = True AndAlso LongLevelLeft = True AndAlso LongLevelRight = True Then
                    _AudioStateChange = 4
                ElseIf MonitorLongLevel = True AndAlso LongLevelLeft = True Then
                    _AudioStateChange = 5
                ElseIf MonitorLongLevel = True AndAlso LongLevelRight = True Then
                    _AudioStateChange = 6

                ElseIf MonitorHotlevel = True AndAlso HotLevelLeft = True AndAlso HotLevelRight = True Then
                    _AudioStateChange = 7
                ElseIf MonitorHotlevel = True AndAlso HotLevelLeft = True Then
                    _AudioStateChange = 8
                ElseIf MonitorHotlevel = True AndAlso HotLevelRight = True Then
                    _AudioStateChange = 9

                ElseIf MonitorClipping = True AndAlso AlternateClippingLeft = True AndAlso AlternateClippingRight = True Then
                    _AudioStateChange = 10
                ElseIf MonitorClipping = True AndAlso AlternateClippingLeft = True Then
                    _AudioStateChange = 11
                ElseIf MonitorClipping = True AndAlso AlternateClippingRight = True Then
                    _AudioStateChange = 12
                Else
                    _AudioStateChange = 0
                End If
            ' In mono mode code 14 means both channels carry audio. The long, hot and clipping
            ' checks test the left channel before the right.
            Case Else
                If MonitorSource = True AndAlso LeftChannelSilent = True AndAlso RightChannelSilent = True Then
                    _AudioStateChange = 13
                ElseIf MonitorSource = True AndAlso LeftChannelSilent = False AndAlso RightChannelSilent = False Then
                    _AudioStateChange = 14
                ElseIf MonitorLongLevel = True AndAlso LongLevelLeft = True Then
                    _AudioStateChange = 15
                ElseIf MonitorLongLevel = True AndAlso LongLevelRight = True Then
                    _AudioStateChange = 16
                ElseIf MonitorHotlevel = True AndAlso HotLevelLeft = True Then
                    _AudioStateChange = 17
                ElseIf MonitorHotlevel = True AndAlso HotLevelRight = True Then
                    _AudioStateChange = 18
                ElseIf MonitorClipping = True AndAlso AlternateClippingLeft = True Then
                    _AudioStateChange = 19
                ElseIf MonitorClipping = True AndAlso AlternateClippingRight = True Then
                    _AudioStateChange = 20
                Else
                    _AudioStateChange = 0
                End If
        End Select

        Dim MonitorTimeValid As Boolean
        ' MonitorTime 1 limits alerts to a window around 18:00. Value is the time since 18:00
        ' today, so minutes above -1 and below 60 cover 17:59 to 19:00. MonitorTime 2 allows
        ' alerts at any hour; other values send none.
        If MonitorTime = 1 Then
            Dim Time As Date = Now
            Dim Value As TimeSpan = Time.Subtract(Time.Date.AddHours(18))
            If Value.TotalMinutes > -1 AndAlso Value.TotalMinutes < 60 Then
                MonitorTimeValid = True
            End If
        End If

        If MonitorTime = 2 OrElse MonitorTimeValid = True Then
            ' A message goes out only when the state differs from the last one recorded.
            ' AudioLevelState changes only inside the allowed time, so a change made outside it is
            ' reported once the window opens.
            If AudioLevelState = _AudioStateChange Then
            Else
                Dim Prefix As String = String.Empty
                Dim ServiceName As String = String.Empty
                Dim Message As String = String.Empty

                Select Case _Type
                    Case 1  'Source Client
                        Prefix = "SC"
                        ServiceName = "Source Client"
                    Case 2  'Web Server
                        Prefix = "WS"
                        ServiceName = "Web Server"
                End Select

                Select Case _AudioStateChange
                    Case 0
                        Message = "Audio Abnormity Cleared"
                    Case 1
                        Message = "Audio Not Detected On Left And Right Channels." & vbCrLf & "Insure volume control for left and right channels are up, check audio cable from scanner to sound card, and check the Windows Mixer settings."
                    Case 2
                        Message = "Audio Not Detected On Left Channel." & vbCrLf & "Select mono mode or insure volume control for left channel is up, check audio cable from scanner to sound card, and check the Windows Mixer settings."
                    Case 3
                        Message = "Audio Not Detected On Right Channel." & vbCrLf & "Select mono mode or insure volume control for right channel is up, check audio cable from scanner to sound card, and check the Windows Mixer settings."
                    Case 4
                        Message = "Audio Long Levels Detected On Left And Right Channels." & vbCrLf & "Insure volume control for left and right channels are up, turn up the scanner volume, and/or the Windows Mixer input level."
                    Case 5, 15
                        Message = "Audio Long Levels Detected On Left Channel." & vbCrLf & "Insure volume control for left channel is up, turn up the scanner volume, and/or the Windows Mixer input level."
                    Case 6, 16
                        Message = "Audio Long Levels Detected On Right Channel." & vbCrLf & "Insure volume control for right channel is up, turn up the scanner volume, and/or the Windows Mixer input level."
                    Case 7
                        Message = "Audio Hot Levels Detected On Left And Right Channels." & vbCrLf & "Turn down the scanner volume and/or the Windows Mixer input level."
                    Case 8, 17
                        Message = "Audio Hot Levels Detected On Left Channel." & vbCrLf & "Turn down the scanner volume and/or the Windows Mixer input level."
                    Case 9, 18
                        Message = "Audio Hot Levels Detected On Right Channel." & vbCrLf & "Turn down the scanner volume and/or the Windows Mixer input level."
                    Case 10
                        Message = "Audio Clipping Detected On Left And Right Channels." & vbCrLf & "Turn down the scanner volume and/or the Windows Mixer input level."
                    Case 11, 19
                        Message = "Audio Clipping Detected On Left Channel." & vbCrLf & "Turn down the scanner volume and/or the Windows Mixer input level."
                    Case 12, 20
                        Message = "Audio Clipping Detected On Right Channel." & vbCrLf & "Turn down the scanner volume and/or the Windows Mixer input level."
                    Case 13
                        Message = "Audio Not Detected On Left And Right Channels." & vbCrLf & "Insure volume control for left or right channel is up, check audio cable from scanner to sound card, and check the Windows Mixer settings."
                    Case 14
                        Message = "Audio Detected On Left And Right Channels." & vbCrLf & "Select stereo mode or turn down the RadioFeed volume control on unused channel."
                End Select
                RaiseEvent UpdateGUI(UpdateGUICodes.AudioMonitor, New String() {Prefix, Message})
                ' State 0 is the only message containing "Cleared", so it gets the cleared balloon
                ' title. Line breaks are folded into spaces for the balloon text.
                If Message.Contains("Cleared") Then
                    RaiseEvent UpdateGUI(UpdateGUICodes.BalloonTip, New String() {"RadioFeed Audio Quality Analyzer Potential Problem Detected - Cleared", ServiceName & " audio service:" & vbCrLf & vbCrLf & Message.Replace(vbCrLf, "  ")})
                Else
                    RaiseEvent UpdateGUI(UpdateGUICodes.BalloonTip, New String() {"RadioFeed Audio Quality Analyzer Potential Problem Detected", "The Audio Quality Analyzer detected a potential audio problem with the " & ServiceName & " audio service:" & vbCrLf & vbCrLf & Message.Replace(vbCrLf, "  ")})
                End If
            End If
            AudioLevelState = _AudioStateChange
        End If

        Static myStopWatch1 As New MyStopWatch
        ' Meter updates are throttled: they run only once this per-instance stopwatch's Peek
        ' passes 50. Each one goes out only if a meter level changed or a test tone is on for this
        ' service.
        If myStopWatch1.Peek > 50 Then
            If LastLeftMeterLevel <> LeftMeterLevel OrElse LastRightMeterLevel <> RightMeterLevel OrElse (CaptureTestToneOn AndAlso AudioTestService = "Source Client" AndAlso _Type = 1) OrElse (CaptureTestToneOn AndAlso AudioTestService = "Web Server" AndAlso _Type = 2) Then
                ' Payload: service, the two meter bar values (dB + 90, the form's meter scale:
                ' it shows a meter value less 90 as dB), then the two indicator levels in dB.
                Select Case _Type
                    Case 1  'Source Client
                        _LastMeterCode = UpdateGUICodes.AudioMeterSC
                    Case 2  'Web Server
                        _LastMeterCode = UpdateGUICodes.AudioMeterWS
                End Select
                _LastMeterData = New Integer() {_Type, LeftMeterLevel + 90, RightMeterLevel + 90, LeftIndicatorLevel, RightIndicatorLevel}
                RaiseEvent UpdateGUI(_LastMeterCode, _LastMeterData)
            End If
            LastLeftMeterLevel = LeftMeterLevel
            LastRightMeterLevel = RightMeterLevel
            myStopWatch1.Reset()
        End If

        ' Scope mode 1 sends this block's scaled samples as they are. The channel arrays hold
        ' sample values, not dB.
        Select Case ScopeMode
            Case 1    'Virtual Oscilloscope
                Select Case _Type
                    Case 1  'Source Client
                        RaiseEvent UpdateGUI(UpdateGUICodes.Spectrum1, New Object() {1, _SamplesPerSec, LeftChannelDB, RightChannelDB})
                    Case 2  'Web Server
                        RaiseEvent UpdateGUI(UpdateGUICodes.Spectrum2, New Object() {2, _SamplesPerSec, LeftChannelDB, RightChannelDB})
                End Select
            Case 2, 3, 4    '2 = Virtual Spectrum Analyzer, 3 = Virtual Sonogram
                ' A block of 80 samples per channel is too short for the spectrum. Blocks are
                ' appended to per-instance caches, and 320 samples are taken from the front once
                ' that many are held; until then Exit Select skips the spectrum for the block.
                If LeftChannelDB.Length = 80 Then
                    Static LeftWaveCache() As Double = New Double() {}
                    ReDim Preserve LeftWaveCache(LeftWaveCache.Length + LeftChannelDB.Length - 1)
                    Array.Copy(LeftChannelDB, 0, LeftWaveCache, LeftWaveCache.Length - LeftChannelDB.Length, LeftChannelDB.Length)

                    Static RightWaveCache() As Double = New Double() {}
                    ReDim Preserve RightWaveCache(RightWaveCache.Length + RightChannelDB.Length - 1)
                    Array.Copy(RightChannelDB, 0, RightWaveCache, RightWaveCache.Length - RightChannelDB.Length, RightChannelDB.Length)

                    If LeftWaveCache.Length < 320 Then
                        Exit Select
                    End If
                    Dim TempWaveCacheLeftA(319) As Double
                    Array.Copy(LeftWaveCache, 0, TempWaveCacheLeftA, 0, 320)
                    Dim TempWaveCacheLeftB(LeftWaveCache.Length - 320 - 1) As Double
                    Array.Copy(LeftWaveCache, 320, TempWaveCacheLeftB, 0, LeftWaveCache.Length - 320)
                    LeftWaveCache = TempWaveCacheLeftB
                    LeftChannelDB = TempWaveCacheLeftA

                    If RightWaveCache.Length < 320 Then
                        Exit Select
                    End If
                    Dim TempWaveCacheRightA(319) As Double
                    Array.Copy(RightWaveCache, 0, TempWaveCacheRightA, 0, 320)
                    Dim TempWaveCacheRightB(RightWaveCache.Length - 320 - 1) As Double
                    Array.Copy(RightWaveCache, 320, TempWaveCacheRightB, 0, RightWaveCache.Length - 320)
                    RightWaveCache = TempWaveCacheRightB
                    RightChannelDB = TempWaveCacheRightA
                End If
                ' The FFT needs a power-of-two length, so other lengths are resized to 1 <<
                ' Log2(length), keeping the leading samples.
                If IsPowerOfTwo(LeftChannelDB.Length) = False Then
                    Dim t As Integer = 1 << Log2(LeftChannelDB.Length)
                    ReDim Preserve LeftChannelDB(t - 1)
                End If
                If IsPowerOfTwo(RightChannelDB.Length) = False Then
                    Dim t As Integer = 1 << Log2(RightChannelDB.Length)
                    ReDim Preserve RightChannelDB(t - 1)
                End If
                ' FFT1 is sized to half the first length it sees and reused for every later block.
                If FFT1 Is Nothing Then
                    FFT1 = New FFT(CInt(LeftChannelDB.Length / 2))
                End If
                If FFT1 IsNot Nothing Then
                    LeftChannelDB = FFT1.ProcessFFT(LeftChannelDB)
                    RightChannelDB = FFT1.ProcessFFT(RightChannelDB)
                    Select Case _Type
                        Case 1  'Source Client
                            RaiseEvent UpdateGUI(UpdateGUICodes.Spectrum1, New Object() {1, _SamplesPerSec, LeftChannelDB, RightChannelDB})
                        Case 2  'Web Server
                            RaiseEvent UpdateGUI(UpdateGUICodes.Spectrum2, New Object() {2, _SamplesPerSec, LeftChannelDB, RightChannelDB})
                    End Select
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Maps a line-in setting onto a linear gain, after clamping it to 0 to 30. Each step below 30
    ''' is 1 dB down: 30 gives 1.0, 24 about 0.50 and 10 gives 0.1, while 0 mutes the channel.
    ''' </summary>
    Private Function ScaleInVolume(ByVal Value As Integer) As Double
        If Value < 0 Then
            Value = 0
        End If
        If Value > 30 Then
            Value = 30
        End If
        If Value <> 0 Then
            Return Math.Pow(10, (Value - 30) / 20)
        Else
            Return 0.0
        End If
    End Function

    ''' <summary>
    ''' Data depends on Code: a String() of prefix and message, an Integer() of service and meter
    ''' values, or an Object() holding the service, the sample rate and two Double arrays.
    ''' </summary>
    Public Event UpdateGUI(ByVal Code As Integer, ByVal Data As Object)

#Region " IDisposable Support "
    ''' <summary>
    ''' Set at the start of cleanup so any later call does nothing.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' Each cleanup step carries on past its own error. A capture whose constructor
            ' returned early, with no device or headers, still gets the remaining steps.
            On Error Resume Next
            ' Set first: the DoEvents below can run a handler that disposes this capture again,
            ' which would free the buffers twice.
            Me.disposedValue = True

            ' Free other state (managed objects).
            ' Free your own state (unmanaged objects).
            ' Set large fields to null.

            _Running = False
            Application.DoEvents()
            ' The capture thread has to leave its loop before the buffers go, or it can queue one
            ' again after waveInReset and the device would fill freed memory. Events are pumped
            ' meanwhile, as the thread may be waiting on the form.
            If _QueueThread IsNot Nothing Then
                ' The thread is given up to 300 joins of 10 ms, about three seconds, before
                ' cleanup continues regardless.
                For Wait As Integer = 1 To 300
                    If _QueueThread.Join(10) Then Exit For
                    Application.DoEvents()
                Next
            End If

            ' A URL block being processed may be waiting on the form, so events are pumped until
            ' it is done with the block memory.
            RemoveHandler URLAudioClient.AudioReceived, AddressOf URLAudioReceived
            ' Once the lock is held, no URL block can be in progress. The handler is already
            ' removed and _Running is false, so no new block will use _URLAudioPtr either.
            Do Until Threading.Monitor.TryEnter(_URLAudioLock, 10)
                Application.DoEvents()
            Loop
            If _URLAudioPtr <> IntPtr.Zero Then
                Marshal.FreeHGlobal(_URLAudioPtr)
                _URLAudioPtr = IntPtr.Zero
            End If
            Threading.Monitor.Exit(_URLAudioLock)

            ' Disposed only after the capture thread and URL path have stopped, so no further
            ' mp3Encode call can reach it.
            If _ConvertPCMToMP3 IsNot Nothing Then
                _ConvertPCMToMP3.Dispose()
                _ConvertPCMToMP3 = Nothing
            End If

            ' waveInReset hands back any buffer still queued, so the device owns none of them when
            ' each header is unprepared and its block freed. The device is closed last.
            waveInReset(_WavePtr)
            If _HeaderHandle.IsAllocated Then
                _HeaderHandle.Free()
            End If

            For CountBuffer As Integer = 0 To _Buffers - 1
                waveInUnprepareHeader(_WavePtr, _WaveHeader(CountBuffer), Marshal.SizeOf(_WaveHeader(CountBuffer)))
                Marshal.FreeHGlobal(_WaveHeader(CountBuffer).lpData)
            Next

            waveInClose(_WavePtr)
            _WavePtr = IntPtr.Zero

            _WavePtr = Nothing
            _WaveHeader = Nothing
            _lEventHandle = Nothing

            If Notch1 IsNot Nothing Then
                Notch1.Dispose()
                Notch1 = Nothing
            End If
            If FFT1 IsNot Nothing Then
                FFT1.Dispose()
                FFT1 = Nothing
            End If
            ' Sends meter values of -96 and indicator levels of 0 so the form's meters drop, then
            ' WaveInStop to signal that capture has ended.
            Select Case _Type
                Case 1  'Source Client
                    RaiseEvent UpdateGUI(UpdateGUICodes.AudioMeterSC, New Integer() {1, -96, -96, 0, 0})
                Case 2  'Web Server
                    RaiseEvent UpdateGUI(UpdateGUICodes.AudioMeterWS, New Integer() {2, -96, -96, 0, 0})
            End Select
            RaiseEvent UpdateGUI(UpdateGUICodes.WaveInStop, Nothing)
        End If

        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Tells the runtime that no finalization is needed once Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
