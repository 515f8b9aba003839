' Turns incoming sample blocks into speaker output. PlaybackProcesser.AudioIn scales each block by
' the left and right speaker gains, fills an interleaved stereo play buffer and a mono copy, and
' hands the stereo buffer to a WaveOut device that it opens on the first block. Each block's
' positive peaks become dB values kept in per-object histories, averaged over windows picked by
' Main.LevelMeters and Main.LevelIndicators, and sent to the form through UpdateGUI when a timer
' passes 50. Wave holds the winmm constants and layouts the playback wrapper marshals, and the
' WaveOut class under #If False shows the ring of prepared headers the device consumes.
Option Compare Text
Option Explicit On
''' <summary>
''' Groups winmm declarations and structure layouts; the structures are passed ByRef to winmm, so
''' field order and widths must match the native layouts.
''' </summary>
Public Class Wave
    Public Declare Function waveInGetNumDevs Lib "winmm.dll" () As Integer
    ''' <summary>
    ''' The A alias together with ByValTStr marshals szPname as a fixed 32-character ANSI name, and
    ''' uSize is the structure's size in bytes.
    ''' </summary>
    Public Declare Function waveInGetDevCaps Lib "winmm.dll" Alias "waveInGetDevCapsA" (ByVal uDeviceID As Integer, ByRef lpCaps As WAVEINCAPS, ByVal uSize As Integer) As Integer
    Public Const MMSYSERR_NOERROR As Integer = 0
    Public Const WAVE_MAPPER As Integer = -1
    Public Const WAVE_FORMAT_PCM As Integer = &H1
    Public Const WHDR_DONE As Integer = &H1
    ''' <summary>
    ''' WHDR_INQUEUE is the bit tested before a header's block is refilled.
    ''' </summary>
    Public Const WHDR_INQUEUE As Integer = &H10
    Public Const WOM_DONE As Integer = &H3BD
    ''' <summary>
    ''' CALLBACK_NULL is the mode the playback wrapper opens with, so no completion message arrives
    ''' and finished headers are seen only through their flags.
    ''' </summary>
    Public Const CALLBACK_NULL As Integer = &H0
    Public Const CALLBACK_WINDOW As Integer = &H10000
    Public Const CALLBACK_THREAD As Integer = &H20000
    Public Const CALLBACK_FUNCTION As Integer = &H30000
    Public Const CALLBACK_EVENT As Integer = &H50000
    Public Structure WAVEFORMATEX
        Public wFormatTag As Short
        Public nChannels As Short
        Public nSamplesPerSec As Integer
        Public nAvgBytesPerSec As Integer
        Public nBlockAlign As Short
        Public wBitsPerSample As Short
    End Structure

    ''' <summary>
    ''' Mirrors the native wave header: lpData points at unmanaged sample memory, and dwFlags is the
    ''' field the device changes while the header is queued.
    ''' </summary>
    Public Structure WAVEHDR
        Public lpData As IntPtr
        Public dwBufferLength As Integer
        Public dwBytesRecorded As Integer
        Public dwUser As IntPtr
        Public dwFlags As Integer
        Public dwLoops As Integer
        Public lpNext As IntPtr
        Public reserved As Integer
    End Structure

    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> Public Structure WAVEINCAPS
        Dim wMid As Short
        Dim wPid As Short
        Dim vDriverVersion As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=32)> Public szPname As String
        Dim dwFormats As Integer
        Dim wChannels As Short
        Dim wReserved As Short
    End Structure

    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> Public Structure WAVEOUTCAPS
        Dim wMid As Short
        Dim wPid As Short
        Dim vDriverVersion As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=32)> Public szPname As String
        Dim dwFormats As Integer
        Dim wChannels As Short
        Dim dwSupport As Integer
    End Structure
End Class

' The older copy of the class in WaveOut.vb, which builds; this one stays out of the build.
#If False Then
''' <summary>
''' Owns one waveOut handle and a fixed ring of prepared headers: New opens the device and prepares
''' every header, WaveOutPlay fills and queues the next free slot, and Dispose resets, unprepares
''' and frees in that order.
''' </summary>
Public Class WaveOut
    Implements IDisposable
    Private Declare Function waveOutOpen Lib "winmm.dll" (ByRef WaveOutPtr As IntPtr, ByVal uDeviceID As Integer, ByRef lpFormat As Wave.WAVEFORMATEX, ByVal dwCallback As IntPtr, ByVal dwInstance As Integer, ByVal dwFlags As Integer) As Integer
    Private Declare Function waveOutWrite Lib "winmm.dll" (ByVal WaveOutPtr As IntPtr, ByRef lpWaveOutHdr As Wave.WAVEHDR, ByVal uSize As Integer) As Integer
    Private Declare Function waveOutPrepareHeader Lib "winmm.dll" (ByVal WaveOutPtr As IntPtr, ByRef lpWaveOutHdr As Wave.WAVEHDR, ByVal uSize As Integer) As Integer
    Private Declare Function waveOutUnprepareHeader Lib "winmm.dll" (ByVal WaveOutPtr As IntPtr, ByRef lpWaveOutHdr As Wave.WAVEHDR, ByVal uSize As Integer) As Integer
    Private Declare Function waveOutReset Lib "winmm.dll" (ByVal WaveOutPtr As IntPtr) As Integer
    Private Declare Function waveOutClose Lib "winmm.dll" (ByVal WaveOutPtr As IntPtr) As Integer
    Private _WaveFormat As Wave.WAVEFORMATEX
    Private _WaveHeader() As Wave.WAVEHDR
    Private _HeaderHandle As System.Runtime.InteropServices.GCHandle
    Private _WavePtr As IntPtr
    Private _Result As Integer
    Private _CountBuffer As Integer
    Private _DeviceID As Integer
    Private _SamplesPerSec As Integer
    Private _Buffers As Integer

    ''' <summary>
    ''' ErrorRet becomes True if the open fails, in which case no headers are created, or if any
    ''' header fails to prepare, in which case the loop still prepares the rest.
    ''' </summary>
    Public Sub New(ByVal DeviceID As Integer, ByVal SamplesPerSec As Integer, ByVal Buffers As Integer, ByRef ErrorRet As Boolean)
        ' Resetting to the default handle leaves IsAllocated False, so Dispose skips Free when the
        ' open failed before the pin was made.
        _HeaderHandle = Nothing
        _CountBuffer = 0
        _SamplesPerSec = SamplesPerSec
        _Buffers = Buffers
        ErrorRet = False
        _WaveFormat.wFormatTag = CShort(Wave.WAVE_FORMAT_PCM)
        _WaveFormat.nChannels = 2
        _WaveFormat.nSamplesPerSec = _SamplesPerSec
        _WaveFormat.wBitsPerSample = 16
        ' Two channels of 16 bits give 2 * (16 / 8) = 4 bytes per frame; at 44100 samples per
        ' second nAvgBytesPerSec is 176400.
        _WaveFormat.nBlockAlign = CShort(_WaveFormat.nChannels * (_WaveFormat.wBitsPerSample / 8))
        _WaveFormat.nAvgBytesPerSec = _WaveFormat.nSamplesPerSec * _WaveFormat.nBlockAlign
        _Result = waveOutOpen(_WavePtr, DeviceID, _WaveFormat, 0, 0, Wave.CALLBACK_NULL)
        If _Result <> 0 Then
            ErrorRet = True
            Exit Sub
        End If
        ReDim _WaveHeader(_Buffers - 1)
        ' Pinning keeps the header array from moving while the device holds the addresses of its
        ' elements between calls.
        _HeaderHandle = System.Runtime.InteropServices.GCHandle.Alloc(_WaveHeader, System.Runtime.InteropServices.GCHandleType.Pinned)
        For _CountBuffer = 0 To _Buffers - 1
            ' Each slot gets its own unmanaged block; dwBufferLength is overwritten on every write
            ' with the real byte count.
            _WaveHeader(_CountBuffer).lpData = Runtime.InteropServices.Marshal.AllocHGlobal(125000)
            _WaveHeader(_CountBuffer).dwBufferLength = 50000
            _WaveHeader(_CountBuffer).dwFlags = 0
            _Result = waveOutPrepareHeader(_WavePtr, _WaveHeader(_CountBuffer), Runtime.InteropServices.Marshal.SizeOf(_WaveHeader(_CountBuffer)))
            If _Result <> 0 Then
                ErrorRet = True
            End If
        Next
        ' Reset so the first WaveOutPlay uses slot 0.
        _CountBuffer = 0
    End Sub
    Public Sub WaveOutPlay(ByVal Buffer As Short())
        If _WaveHeader Is Nothing Then Exit Sub
        If _WavePtr = IntPtr.Zero Then Exit Sub
        ' Slots are used round robin; with 50 buffers the call after slot 49 goes back to slot 0.
        If _CountBuffer >= _Buffers Then
            _CountBuffer = 0
        End If
        If _WaveHeader(_CountBuffer).lpData = IntPtr.Zero Then Exit Sub
        ' The device still holds this header, so its block cannot be reused yet.
        If (_WaveHeader(_CountBuffer).dwFlags And Wave.WHDR_INQUEUE) <> 0 Then Exit Sub
        Try
            Runtime.InteropServices.Marshal.Copy(Buffer, 0, _WaveHeader(_CountBuffer).lpData, Buffer.Length)
            ' Marshal.Copy with a Short array counts elements, so the byte length is twice the
            ' count: 1024 samples give 2048 bytes.
            _WaveHeader(_CountBuffer).dwBufferLength = (Buffer.Length * 2)
            _Result = waveOutWrite(_WavePtr, _WaveHeader(_CountBuffer), Runtime.InteropServices.Marshal.SizeOf(_WaveHeader(_CountBuffer)))
            If _Result <> 0 Then
                ' Error playing data
            End If
            ' The counter moves on only after the copy and write; an exception is swallowed and
            ' leaves the counter on the same slot.
            _CountBuffer = _CountBuffer + 1
        Catch ex As Exception
        End Try
    End Sub
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' On Error Resume Next keeps the release going when a step fails, for example when the
            ' open failed and _WaveHeader was never created.
            On Error Resume Next
            Me.disposedValue = True
            ' waveOutReset hands every queued header back, so the unprepare calls that follow act
            ' on headers the device no longer holds.
            waveOutReset(_WavePtr)
            For _CountBuffer = 0 To _Buffers - 1
                waveOutUnprepareHeader(_WavePtr, _WaveHeader(_CountBuffer), Runtime.InteropServices.Marshal.SizeOf(_WaveHeader(_CountBuffer)))
                Runtime.InteropServices.Marshal.FreeHGlobal(_WaveHeader(_CountBuffer).lpData)
            Next
            ' The pin is released only after every header has been unprepared and its memory
            ' freed.
            If _HeaderHandle.IsAllocated Then _HeaderHandle.Free()
            waveOutClose(_WavePtr)
            _WavePtr = IntPtr.Zero
            _WavePtr = Nothing
            _WaveHeader = Nothing
        End If
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
#End If

''' <summary>
''' Applies speaker gains, builds the stereo play buffer and a mono copy, keeps peak history for
''' averaged meters, and raises UpdateGUI. Codes: 99 open error text, 120 level array, 123 listener
''' meter array (left and right bar values as dB + 90, the form's meter scale, then left and right
''' indicator levels in dB), 124 on dispose.
''' </summary>
Public Class PlaybackProcesser
    Implements IDisposable
    ''' <summary>
    ''' Created on the first AudioIn and left Nothing after a failed open, so later blocks still
    ''' update the meters but are not played.
    ''' </summary>
    Private WaveOut1 As WaveOut
    ''' <summary>
    ''' Compared with "Stereo" under Option Compare Text, so any casing selects the stereo path and
    ''' every other value takes the mono path.
    ''' </summary>
    Private _ChannelMode As String
    Private _SamplesPerSec As Integer
    ''' <summary>
    ''' Starting empty makes the first block's length test fail and allocate; after that both
    ''' buffers are reused until the block length changes.
    ''' </summary>
    Private _BufferStereo(-1) As Short
    Private _BufferMono(-1) As Short


    Public Sub New(ByVal ChannelMode As String, ByVal SamplesPerSec As Integer)
        _ChannelMode = ChannelMode
        _SamplesPerSec = SamplesPerSec
    End Sub

    Public Delegate Sub UpdateGUIEventHandler(ByVal Code As Integer, ByVal Data As Object)
    Public Event UpdateGUI As UpdateGUIEventHandler

    ''' <summary>
    ''' Keeps the last code 123 payload, bar values already offset, so ForceUpdateGUI can resend it
    ''' without new audio; it stays Nothing until the first send.
    ''' </summary>
    Private _LastMeterData As Integer()

    ''' <summary>
    ''' Sends the last listener meter levels again, for a tab that has just been shown.
    ''' </summary>
    Public Sub ForceUpdateGUI()
        If _LastMeterData IsNot Nothing Then
            RaiseEvent UpdateGUI(123, _LastMeterData)
        End If
    End Sub

    ''' <summary>
    ''' Raises the listener meters (code 123). The bars take dB + 90.
    ''' </summary>
    Private Sub SendMeters(ByVal LeftDB As Integer, ByVal RightDB As Integer, ByVal LeftIndicatorDB As Integer, ByVal RightIndicatorDB As Integer)
        _LastMeterData = New Integer() {LeftDB + 90, RightDB + 90, LeftIndicatorDB, RightIndicatorDB}
        RaiseEvent UpdateGUI(123, _LastMeterData)
    End Sub

    ''' <summary>
    ''' Set before StartWaveOut, so the open is tried and its error reported once, not again on each
    ''' later block.
    ''' </summary>
    Private _WaveOutStarted As Boolean

    Public Sub AudioIn(ByVal BufferMonoStereo() As Short)
        Dim LeftDBPeak As Integer
        Dim RightDBPeak As Integer

        ' The device opens with the first block, not in New: an event raised in New reaches no
        ' handler yet, and the open error must reach the form.
        If Not _WaveOutStarted Then
            _WaveOutStarted = True
            StartWaveOut()
        End If

        If _ChannelMode = "Stereo" Then
            If _BufferStereo.Length <> BufferMonoStereo.Length Then
                ' Stereo input is interleaved left, right: 2048 shorts give a 1024-sample mono
                ' copy and a 2048-short play buffer.
                ReDim _BufferMono(CInt(BufferMonoStereo.Length / 2) - 1)
                ReDim _BufferStereo(BufferMonoStereo.Length - 1)
            End If
            ProcessAudioStereo(BufferMonoStereo, _BufferMono, _BufferStereo, LeftDBPeak, RightDBPeak)
        Else
            ' Mono input is duplicated into both channels: 1024 shorts give a 1024-sample mono
            ' copy and a 2048-short play buffer.
            If _BufferStereo.Length <> (BufferMonoStereo.Length * 2) Then
                ReDim _BufferMono(BufferMonoStereo.Length - 1)
                ReDim _BufferStereo((BufferMonoStereo.Length * 2) - 1)
            End If
            ProcessAudioMono(BufferMonoStereo, _BufferMono, _BufferStereo, LeftDBPeak, RightDBPeak)
        End If

        If Not WaveOut1 Is Nothing Then
            WaveOut1.WaveOutPlay(_BufferStereo)
        End If
    End Sub

    ''' <summary>
    ''' Static locals live per object across blocks: a timer for the gap between calls, the running
    ''' totals that set how many history entries make one second, and one dB history per channel.
    ''' Even indices are left samples and odd indices right samples.
    ''' </summary>
    Private Sub ProcessAudioStereo(ByVal BufferMonoStereo1() As Short, ByVal BufferMono() As Short, ByVal BufferStereo() As Short, ByRef LeftDBPeak As Integer, ByRef RightDBPeak As Integer)
        Static PlayDetectLoopTimer As New MyStopWatch   'not disposing but ok as is static
        Static PlayDetectLoopCounter As Long
        Static PlayDetectLoopTotalTime As Long
        Static LeftDBPeaks As New List(Of Integer)
        Static RightChartDBPeaks As New List(Of Double)
        Dim I As Integer
        Dim LeftDBEndLevel As Integer
        Dim LeftDBStartLevel As Integer
        Dim LeftDBPeak1 As Integer
        Dim RightDBPeak1 As Integer
        Dim LeftDBPeakAverage As Integer
        Dim RightDBPeakAverage As Integer
        Dim LeftDBIndicatorAverage As Integer
        Dim RightDBIndicatorAverage As Integer
        Dim Value1 As Short
        Dim Value2 As Short
        Dim PlayDetectLoopCountToSyncAudio As Integer
        Dim LeftSpeakerScale As Double
        Dim RightSpeakerScale As Double
        Dim LeftDBEndCircularTotal As Double
        Dim RightDBEndCircularTotal As Double
        Dim LeftDBEndCircularCount As Integer
        Dim RightDBEndCircularCount As Integer

        ' Total divided by count is the mean Peek between calls, and 1000 divided by that gives
        ' entries per unit, e.g. 30 calls totalling 3000 give a mean of 100 and a rate of 10. The
        ' mean covers every call since the object was made.
        PlayDetectLoopTotalTime += CLng(PlayDetectLoopTimer.Peek)  'get average time between audio loops
        PlayDetectLoopTimer.Reset()
        PlayDetectLoopCounter += 1
        If PlayDetectLoopTotalTime > 0 Then
            PlayDetectLoopCountToSyncAudio = CInt(1000 / (PlayDetectLoopTotalTime / PlayDetectLoopCounter))  'audio loops per second
        Else
            ' Until any time has accumulated the rate is fixed at 10, which also keeps the
            ' division above from dividing by zero.
            PlayDetectLoopCountToSyncAudio = 10
        End If
        ' Gains are read on every block, so a slider change applies from the next block.
        LeftSpeakerScale = ScaleOutVolume(Main.LeftSpeakerOut)
        RightSpeakerScale = ScaleOutVolume(Main.RightSpeakerOut)
        For I = 0 To BufferMonoStereo1.Length - 1
            If I Mod 2 = 0 Then
                Value1 = LimitShort(BufferMonoStereo1(I) * LeftSpeakerScale)
                BufferStereo(I) = Value1
                ' Only positive samples count toward the peak, so a block whose samples are all
                ' zero or negative reports -96.
                If (Value1 > 0) AndAlso (Value1 > LeftDBPeak1) Then LeftDBPeak1 = Value1
            Else
                Value2 = LimitShort(BufferMonoStereo1(I) * RightSpeakerScale)
                BufferStereo(I) = Value2
                If (Value2 > 0) AndAlso (Value2 > RightDBPeak1) Then RightDBPeak1 = Value2
                ' Runs at odd I, once both samples of the frame are scaled; I = 5 writes mono
                ' index 2. Halving each side before adding keeps the sum within Short: left 1000
                ' and right 3000 give 2000, and 32767 on both gives 32767.
                BufferMono(CInt((I - 1) / 2)) = CShort((CInt(BufferStereo(I)) / 2) + (CInt(BufferStereo(I - 1)) / 2))
            End If
        Next

        If LeftDBPeak1 > 0 Then
            ' Peak relative to full scale: a peak of 3277 gives a ratio near 10, 20 dB, reported
            ' as -20; a peak of 32767 gives 0. CInt rounds the dB before it is negated.
            LeftDBPeak = CInt(20 * Math.Log10(32767 / (LeftDBPeak1))) * -1
        Else
            LeftDBPeak = -96
        End If

        LeftDBEndCircularTotal = 0 : RightDBEndCircularTotal = 0
        LeftDBEndCircularCount = 0 : RightDBEndCircularCount = 0
        LeftDBPeaks.Add(LeftDBPeak)
        ' The history is capped at rate * 1200 entries, 12000 at a rate of 10; one entry is
        ' removed per call, so when the rate falls the list shrinks by only one per block.
        If LeftDBPeaks.Count > PlayDetectLoopCountToSyncAudio * 1200 Then LeftDBPeaks.RemoveAt(0)  'save 20 minutes worth in array
        ' Entries whose index is greater than the bound are averaged, so a setting of N seconds
        ' takes the newest rate * N + 1 entries: Count 100, rate 10 and setting 2 give bound 88
        ' and indices 89 to 99. Setting 0 takes only the newest entry, and a window longer than
        ' the history makes the bound negative so every entry counts.
        Select Case Main.LevelMeters
            Case 0 : LeftDBStartLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0) - 2  '0 seconds
            Case 1 : LeftDBStartLevel = CInt(LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0.5)) - 2 ' 1/2 seconds
            Case 2 : LeftDBStartLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 1) - 2 'adjust 1 seconds to DBEnd for previous audio output
            Case 3 : LeftDBStartLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 5) - 2 'adjust 5 seconds
            Case 4 : LeftDBStartLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 600) - 2 'adjust 600 seconds
        End Select
        Select Case Main.LevelIndicators
            Case 0 : LeftDBEndLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0) - 2  '0 second
            Case 1 : LeftDBEndLevel = CInt(LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0.5)) - 2 ' 1/2 second
            Case 2 : LeftDBEndLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 1) - 2 'adjust 1 seconds to DBEnd for current audio output
            Case 3 : LeftDBEndLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 5) - 2 'adjust 5 seconds
            Case 4 : LeftDBEndLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 600) - 2 'adjust 600 seconds
        End Select
        ' One pass fills both windows: the totals named Left collect the meter window and those
        ' named Right the indicator window, both from the left history here and from the right
        ' history in the loop further down.
        For I = 0 To LeftDBPeaks.Count - 1
            If I > LeftDBStartLevel Then
                LeftDBEndCircularTotal += LeftDBPeaks(I)
                LeftDBEndCircularCount += 1
            End If
            If I > LeftDBEndLevel Then
                RightDBEndCircularTotal += LeftDBPeaks(I)
                RightDBEndCircularCount += 1
            End If
        Next
        ' An empty window leaves its average at 0.
        If LeftDBEndCircularCount > 0 Then LeftDBPeakAverage = CInt(LeftDBEndCircularTotal / LeftDBEndCircularCount)
        If RightDBEndCircularCount > 0 Then LeftDBIndicatorAverage = CInt(RightDBEndCircularTotal / RightDBEndCircularCount)

        If RightDBPeak1 > 0 Then
            RightDBPeak = CInt(20 * Math.Log10(32767 / (RightDBPeak1))) * -1
        Else
            RightDBPeak = -96
        End If

        LeftDBEndCircularTotal = 0 : RightDBEndCircularTotal = 0
        LeftDBEndCircularCount = 0 : RightDBEndCircularCount = 0
        ' The right history holds Doubles but is filled only with whole dB values.
        RightChartDBPeaks.Add(CDbl(RightDBPeak))
        If RightChartDBPeaks.Count > PlayDetectLoopCountToSyncAudio * 1200 Then RightChartDBPeaks.RemoveAt(0)  'save 20 minutes worth in array
        Select Case Main.LevelMeters
            Case 0 : LeftDBStartLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0) - 2  '0 seconds
            Case 1 : LeftDBStartLevel = CInt(RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0.5)) - 2 ' 1/2 seconds
            Case 2 : LeftDBStartLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 1) - 2 'adjust 1 seconds to DBEnd for previous audio output
            Case 3 : LeftDBStartLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 5) - 2 'adjust 5 seconds
            Case 4 : LeftDBStartLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 600) - 2 'adjust 600 seconds
        End Select
        Select Case Main.LevelIndicators
            Case 0 : LeftDBEndLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0) - 2  '0 second
            Case 1 : LeftDBEndLevel = CInt(RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0.5)) - 2 ' 1/2 second
            Case 2 : LeftDBEndLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 1) - 2 'adjust 1 seconds to DBEnd for current audio output
            Case 3 : LeftDBEndLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 5) - 2 'adjust 5 seconds
            Case 4 : LeftDBEndLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 600) - 2 'adjust 600 seconds
        End Select
        For I = 0 To RightChartDBPeaks.Count - 1
            If I > LeftDBStartLevel Then
                LeftDBEndCircularTotal += RightChartDBPeaks(I)
                LeftDBEndCircularCount += 1
            End If
            If I > LeftDBEndLevel Then
                RightDBEndCircularTotal += RightChartDBPeaks(I)
                RightDBEndCircularCount += 1
            End If
        Next
        If LeftDBEndCircularCount > 0 Then RightDBPeakAverage = CInt(LeftDBEndCircularTotal / LeftDBEndCircularCount)
        If RightDBEndCircularCount > 0 Then RightDBIndicatorAverage = CInt(RightDBEndCircularTotal / RightDBEndCircularCount)

        Static ProcessAudioTimer2 As New MyStopWatch 'not disposing but ok as is static
        Static PreviousRightDBPeakAverage As Integer
        Static PreviousLeftDBPeakAverage As Integer
        ' Averages are computed on every block but sent only after the timer passes 50, then the
        ' timer restarts.
        If ProcessAudioTimer2.Peek > 50 Then

            ' The test looks at the meter averages alone, so a change only in an indicator average
            ' is not sent unless a test tone is on.
            If Not (PreviousRightDBPeakAverage = LeftDBPeakAverage AndAlso PreviousLeftDBPeakAverage = RightDBPeakAverage AndAlso _
                Main.CaptureTestToneOn = False AndAlso Main.PlaybackTestToneOn = False) Then
                RaiseEvent UpdateGUI(120, New Integer() {LeftDBPeakAverage, RightDBPeakAverage, LeftDBIndicatorAverage, RightDBIndicatorAverage}) 'Speed up audio spectrum meters
                SendMeters(LeftDBPeakAverage, RightDBPeakAverage, LeftDBIndicatorAverage, RightDBIndicatorAverage)
            End If

            ' PreviousRightDBPeakAverage stores the left average and PreviousLeftDBPeakAverage the
            ' right one, matching the test above; keep the two in step if either changes.
            PreviousRightDBPeakAverage = LeftDBPeakAverage
            PreviousLeftDBPeakAverage = RightDBPeakAverage
            ProcessAudioTimer2.Reset()
        End If
    End Sub

    ''' <summary>
    ''' Each input sample is written three times: into the mono copy with the larger gain and into
    ''' the left and right slots of the stereo frame with their own gains. History and averaging
    ''' follow ProcessAudioStereo but use this method's own Static lists, so a mode change starts
    ''' from separate histories.
    ''' </summary>
    Private Sub ProcessAudioMono(ByVal BufferMonoStereo1() As Short, ByVal BufferMono() As Short, ByVal BufferStereo() As Short, ByRef LeftDBPeak As Integer, ByRef RightDBPeak As Integer)
        Static PlayDetectLoopTimer As New MyStopWatch 'not disposing but ok as is static
        Static PlayDetectLoopCounter As Long
        Static PlayDetectLoopTotalTime As Long
        Static LeftDBPeaks As New List(Of Integer)
        Static RightChartDBPeaks As New List(Of Double)
        Dim MonoDBPeak As Integer
        Dim MonoDBLevel As Integer
        Dim I As Integer
        Dim LeftDBEndLevel As Integer
        Dim LeftDBStartLevel As Integer
        Dim RightDBPeak1 As Integer
        Dim LeftDBPeak1 As Integer
        Dim LeftDBPeakAverage As Integer
        Dim RightDBPeakAverage As Integer
        Dim LeftDBIndicatorAverage As Integer
        Dim RightDBIndicatorAverage As Integer
        Dim MonoPeak As Short
        Dim LeftPeak As Short
        Dim RightPeak As Short
        Dim PlayDetectLoopCountToSyncAudio As Integer
        Dim LeftSpeakerScale As Double
        Dim RightSpeakerScale As Double
        Dim MaxSpeakerScale As Double
        Dim LeftDBEndCircularTotal As Double
        Dim RightDBEndCircularTotal As Double
        Dim LeftDBEndCircularCount As Integer
        Dim RightDBEndCircularCount As Integer

        PlayDetectLoopTotalTime += CLng(PlayDetectLoopTimer.Peek)  'get average time between audio loops
        PlayDetectLoopTimer.Reset()
        PlayDetectLoopCounter += 1
        If PlayDetectLoopTotalTime > 0 Then
            PlayDetectLoopCountToSyncAudio = CInt(1000 / (PlayDetectLoopTotalTime / PlayDetectLoopCounter))  'audio loops per second
        Else
            PlayDetectLoopCountToSyncAudio = 10
        End If
        LeftSpeakerScale = ScaleOutVolume(Main.LeftSpeakerOut)
        RightSpeakerScale = ScaleOutVolume(Main.RightSpeakerOut)
        ' With gains 0.5 and 2 the mono copy is scaled by 2.
        MaxSpeakerScale = Math.Max(LeftSpeakerScale, RightSpeakerScale)

        For I = 0 To BufferMonoStereo1.Length - 1
            MonoPeak = LimitShort(BufferMonoStereo1(I) * MaxSpeakerScale)
            BufferMono(I) = MonoPeak
            If (MonoPeak > 0) AndAlso (MonoPeak > MonoDBPeak) Then MonoDBPeak = MonoPeak

            LeftPeak = LimitShort(BufferMonoStereo1(I) * LeftSpeakerScale)
            BufferStereo(I * 2) = LeftPeak
            If (LeftPeak > 0) AndAlso (LeftPeak > LeftDBPeak1) Then LeftDBPeak1 = LeftPeak

            RightPeak = LimitShort(BufferMonoStereo1(I) * RightSpeakerScale)
            BufferStereo((I * 2) + 1) = RightPeak
            If (RightPeak > 0) AndAlso (RightPeak > RightDBPeak1) Then RightDBPeak1 = RightPeak
        Next

        If LeftDBPeak1 > 0 Then
            LeftDBPeak = CInt(20 * Math.Log10(32767 / (LeftDBPeak1))) * -1
        Else
            LeftDBPeak = -96
        End If

        If MonoDBPeak > 0 Then
            ' The mono level uses the same dB formula but is kept in no history, so code 120 below
            ' carries the unaveraged block level.
            MonoDBLevel = CInt(20 * Math.Log10(32767 / (MonoDBPeak))) * -1
        Else
            MonoDBLevel = -96
        End If

        LeftDBEndCircularTotal = 0 : RightDBEndCircularTotal = 0
        LeftDBEndCircularCount = 0 : RightDBEndCircularCount = 0
        LeftDBPeaks.Add(LeftDBPeak)
        If LeftDBPeaks.Count > PlayDetectLoopCountToSyncAudio * 1200 Then LeftDBPeaks.RemoveAt(0)  'save 20 minutes worth in array
        Select Case Main.LevelMeters
            Case 0 : LeftDBStartLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0) - 2  '0 seconds
            Case 1 : LeftDBStartLevel = CInt(LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0.5)) - 2 ' 1/2 seconds
            Case 2 : LeftDBStartLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 1) - 2 'adjust 1 seconds to DBEnd for previous audio output
            Case 3 : LeftDBStartLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 5) - 2 'adjust 5 seconds
            Case 4 : LeftDBStartLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 600) - 2 'adjust 600 seconds
        End Select
        Select Case Main.LevelIndicators
            Case 0 : LeftDBEndLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0) - 2  '0 second
            Case 1 : LeftDBEndLevel = CInt(LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0.5)) - 2 ' 1/2 second
            Case 2 : LeftDBEndLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 1) - 2 'adjust 1 seconds to DBEnd for current audio output
            Case 3 : LeftDBEndLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 5) - 2 'adjust 5 seconds
            Case 4 : LeftDBEndLevel = LeftDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 600) - 2 'adjust 600 seconds
        End Select
        For I = 0 To LeftDBPeaks.Count - 1
            If I > LeftDBStartLevel Then
                LeftDBEndCircularTotal += LeftDBPeaks(I)
                LeftDBEndCircularCount += 1
            End If
            If I > LeftDBEndLevel Then
                RightDBEndCircularTotal += LeftDBPeaks(I)
                RightDBEndCircularCount += 1
            End If
        Next
        If LeftDBEndCircularCount > 0 Then LeftDBPeakAverage = CInt(LeftDBEndCircularTotal / LeftDBEndCircularCount)
        If RightDBEndCircularCount > 0 Then LeftDBIndicatorAverage = CInt(RightDBEndCircularTotal / RightDBEndCircularCount)

        If RightDBPeak1 > 0 Then
            RightDBPeak = CInt(20 * Math.Log10(32767 / (RightDBPeak1))) * -1
        Else
            RightDBPeak = -96
        End If

        LeftDBEndCircularTotal = 0 : RightDBEndCircularTotal = 0
        LeftDBEndCircularCount = 0 : RightDBEndCircularCount = 0
        RightChartDBPeaks.Add(CDbl(RightDBPeak))
        If RightChartDBPeaks.Count > PlayDetectLoopCountToSyncAudio * 1200 Then RightChartDBPeaks.RemoveAt(0)  'save 20 minutes worth in array
        Select Case Main.LevelMeters
            Case 0 : LeftDBStartLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0) - 2  '0 seconds
            Case 1 : LeftDBStartLevel = CInt(RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0.5)) - 2 ' 1/2 seconds
            Case 2 : LeftDBStartLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 1) - 2 'adjust 1 seconds to DBEnd for previous audio output
            Case 3 : LeftDBStartLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 5) - 2 'adjust 5 seconds
            Case 4 : LeftDBStartLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 600) - 2 'adjust 600 seconds
        End Select
        Select Case Main.LevelIndicators
            Case 0 : LeftDBEndLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0) - 2  '0 second
            Case 1 : LeftDBEndLevel = CInt(RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 0.5)) - 2 ' 1/2 second
            Case 2 : LeftDBEndLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 1) - 2 'adjust 1 seconds to DBEnd for current audio output
            Case 3 : LeftDBEndLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 5) - 2 'adjust 5 seconds
            Case 4 : LeftDBEndLevel = RightChartDBPeaks.Count - (PlayDetectLoopCountToSyncAudio * 600) - 2 'adjust 600 seconds
        End Select
        For I = 0 To RightChartDBPeaks.Count - 1
            If I > LeftDBStartLevel Then
                LeftDBEndCircularTotal += RightChartDBPeaks(I)
                LeftDBEndCircularCount += 1
            End If
            If I > LeftDBEndLevel Then
                RightDBEndCircularTotal += RightChartDBPeaks(I)
                RightDBEndCircularCount += 1
            End If
        Next
        If LeftDBEndCircularCount > 0 Then RightDBPeakAverage = CInt(LeftDBEndCircularTotal / LeftDBEndCircularCount)
        If RightDBEndCircularCount > 0 Then RightDBIndicatorAverage = CInt(RightDBEndCircularTotal / RightDBEndCircularCount)

        Static ProcessAudioTimer2 As New MyStopWatch
        Static PreviousMonoDBPeak As Integer
        Static PreviousLeftDBPeakAverage As Integer
        Static PreviousRightDBPeakAverage As Integer
        If ProcessAudioTimer2.Peek > 50 Then

            ' In this path code 120 carries the mono level in the first and third slots with 0 in
            ' the others, and is sent when the mono level changes or a test tone is on; code 123
            ' follows the averaged test below.
            If PreviousMonoDBPeak <> MonoDBLevel OrElse Main.CaptureTestToneOn OrElse _
                Main.PlaybackTestToneOn Then
                RaiseEvent UpdateGUI(120, New Integer() {MonoDBLevel, 0, _
                    MonoDBLevel, 0})   'Speed up audio spectrum meters
            End If
            If Not (PreviousLeftDBPeakAverage = LeftDBPeakAverage AndAlso PreviousRightDBPeakAverage = RightDBPeakAverage AndAlso _
                Main.CaptureTestToneOn = False AndAlso Main.PlaybackTestToneOn = False) Then
                SendMeters(LeftDBPeakAverage, RightDBPeakAverage, LeftDBIndicatorAverage, RightDBIndicatorAverage)
            End If

            PreviousLeftDBPeakAverage = LeftDBPeakAverage
            PreviousRightDBPeakAverage = RightDBPeakAverage
            PreviousMonoDBPeak = MonoDBLevel
            ProcessAudioTimer2.Reset()
        End If
    End Sub


    ''' <summary>
    ''' Disposes any earlier device before opening, so each processor holds at most one handle, then
    ''' opens the wave mapper with 50 buffers at the configured rate.
    ''' </summary>
    Private Sub StartWaveOut()
        Dim ErrorRet As Boolean

        If Not WaveOut1 Is Nothing Then
            WaveOut1.Dispose()
            WaveOut1 = Nothing
        End If
        WaveOut1 = New WaveOut(Wave.WAVE_MAPPER, _SamplesPerSec, 50, ErrorRet)
        ' A failure in either the open or a header prepare disposes the partly built wrapper; the
        ' error text reaches the form only once Main.ProgramFinishedLoading is True, otherwise the
        ' failure stays silent.
        If ErrorRet = True Then
            If Not WaveOut1 Is Nothing Then
                WaveOut1.Dispose()
                WaveOut1 = Nothing 'error trying to open wave out
            End If
            If Main.ProgramFinishedLoading = True Then RaiseEvent UpdateGUI(99, "Audio Device Playback Open Error.")
        End If
    End Sub

    ''' <summary>
    ''' Maps a slider value to a linear gain: the midpoint gives 1 and the top gives 10 ^ 1.5, near
    ''' 31.6, for any maximum, since (max / 2) / (max / 3) is 1.5. With a maximum of 300, a value of
    ''' 200 gives 10 ^ 0.5, near 3.16.
    ''' </summary>
    Private Function ScaleOutVolume(ByVal Value As Integer) As Double
        If Value < 0 Then Value = 0
        If Value > Main.SoundControlOutMaxValue Then Value = Main.SoundControlOutMaxValue
        ' Zero returns exactly 0 so the lowest setting mutes instead of giving the small gain the
        ' formula would give.
        If Value = 0 Then
            Return 0
        Else
            Return CDbl(Math.Pow(10, ((Value - (Main.SoundControlOutMaxValue / 2)) / (Main.SoundControlOutMaxValue / 3))))
        End If
    End Function

#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            ' On Error Resume Next lets the device still be released when a handler of code 124 or
            ' the wrapper's Dispose raises an error.
            On Error Resume Next
            Me.disposedValue = True
            ' The GUI clears the listener meters before the device is released.
            RaiseEvent UpdateGUI(124, Nothing)
            If Not WaveOut1 Is Nothing Then
                WaveOut1.Dispose()
                WaveOut1 = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
