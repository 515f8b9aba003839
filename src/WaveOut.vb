''' <summary>
''' Plays 16-bit stereo PCM through the Windows waveOut functions in Native. The constructor opens
''' the device and prepares a ring of _Buffers headers, each with its own unmanaged block.
''' WaveOutPlay copies samples into the next header in turn and queues it; while that header is
''' still queued, the block is dropped. Close, reached through
''' Dispose or a new InitWaveOut, resets the device and releases the headers and blocks.
''' _WaveOutRunning is set only after every header is prepared, so a failed open leaves playback
''' doing nothing.
''' </summary>
Public Class WaveOut
    Implements IDisposable

    Private _WaveOutRunning As Boolean
    Private _WaveFormat As Native.WAVEFORMATEX
    Private _WaveHeader(-1) As Native.WAVEHDR
    ''' <summary>
    ''' Pins _WaveHeader so the headers stay at fixed addresses while the device holds them.
    ''' </summary>
    Private _HeaderHandle As Runtime.InteropServices.GCHandle
    Private _WavePtr As IntPtr
    Private _Result As Int32
    ''' <summary>
    ''' Index of the next header to fill; it wraps to 0 after the last one.
    ''' </summary>
    Private _CountBuffer As Int32
    Private _DeviceID As Integer
    Private _SamplesPerSec As Integer
    Private _Buffers As Integer

    Public Sub New(ByVal DeviceID As Integer, ByVal SamplesPerSec As Integer, ByVal Buffers As Integer, ByVal Type As Integer)
        _DeviceID = DeviceID
        _SamplesPerSec = SamplesPerSec
        _Buffers = Buffers
        InitWaveOut()
    End Sub

    ''' <summary>
    ''' Opens as the constructor above does; ErrorRet is True when the device did not open.
    ''' </summary>
    Public Sub New(ByVal DeviceID As Integer, ByVal SamplesPerSec As Integer, ByVal Buffers As Integer, ByRef ErrorRet As Boolean)
        Me.New(DeviceID, SamplesPerSec, Buffers, 0)
        ErrorRet = Not _WaveOutRunning
    End Sub

    Sub WaveOutPlay(ByVal Buffer As Short())
        If _WaveOutRunning = False Then Exit Sub
        If _WaveHeader Is Nothing Then Exit Sub
        If _WavePtr = IntPtr.Zero Then Exit Sub
        If _CountBuffer >= _Buffers Then _CountBuffer = 0
        If _WaveHeader(_CountBuffer).lpData = IntPtr.Zero Then Exit Sub
        ' The device still holds this header, so its block cannot be reused yet.
        If (_WaveHeader(_CountBuffer).dwFlags And Wave.WHDR_INQUEUE) <> 0 Then Exit Sub
        If _WaveOutRunning = False Then Exit Sub
        Try
            ' Samples are interleaved left and right shorts, so the byte length is twice the
            ' count. They must fit the block from InitWaveOut: at 44100 samples per second that
            ' block is 352800 bytes, which holds at most 176400 shorts, or two seconds of audio.
            Runtime.InteropServices.Marshal.Copy(Buffer, 0, _WaveHeader(_CountBuffer).lpData, Buffer.Length)
            _WaveHeader(_CountBuffer).dwBufferLength = Buffer.Length * 2
            If _WaveOutRunning = False Then Exit Sub
            _Result = Native.waveOutWrite(_WavePtr, _WaveHeader(_CountBuffer), Runtime.InteropServices.Marshal.SizeOf(_WaveHeader(_CountBuffer)))
            If _Result <> 0 Then
            End If
            _CountBuffer += 1
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InitWaveOut()
        Close()
        Try
            ReDim _WaveHeader(_Buffers - 1)
            With _WaveFormat
                .wFormatTag = CShort(Wave.WAVE_FORMAT_PCM)
                .nChannels = 2
                .nSamplesPerSec = _SamplesPerSec
                .wBitsPerSample = 16
                ' Block align is 2 channels times 2 bytes, giving 4 bytes per frame, and the byte
                ' rate is the sample rate times 4. Each block below holds twice that, or two
                ' seconds.
                .nBlockAlign = (.nChannels * (.wBitsPerSample / 8))
                .nAvgBytesPerSec = (.nSamplesPerSec * .nBlockAlign)
            End With
            _Result = Native.waveOutOpen(_WavePtr, _DeviceID, _WaveFormat, IntPtr.Zero, 0, Wave.CALLBACK_NULL)
            If _Result <> 0 Then Exit Sub
            _HeaderHandle = Runtime.InteropServices.GCHandle.Alloc(_WaveHeader, Runtime.InteropServices.GCHandleType.Pinned)
            For _CountBuffer = 0 To _Buffers - 1
                With _WaveHeader(_CountBuffer)
                    .lpData = Runtime.InteropServices.Marshal.AllocHGlobal(_WaveFormat.nAvgBytesPerSec * 2)
                    .dwUser = New IntPtr(_CountBuffer)
                    .dwBufferLength = (_WaveFormat.nAvgBytesPerSec * 2)
                    .dwBytesRecorded = 0
                    .dwFlags = 0
                    .dwLoops = 0
                    .lpNext = IntPtr.Zero
                    .reserved = 0
                End With
                _Result = Native.waveOutPrepareHeader(_WavePtr, _WaveHeader(_CountBuffer), Runtime.InteropServices.Marshal.SizeOf(_WaveHeader(_CountBuffer)))
                If _Result <> 0 Then Exit Sub
            Next
            _CountBuffer = 0
            _WaveOutRunning = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Close()
        On Error Resume Next
        _WaveOutRunning = False
        If _WavePtr <> IntPtr.Zero Then
            ' Reset stops playback and returns every queued header, which must happen before the
            ' headers can be unprepared and their memory freed.
            Native.waveOutReset(_WavePtr)
            If _HeaderHandle.IsAllocated = True Then _HeaderHandle.Free()
            For _CountBuffer = 0 To _Buffers - 1
                Native.waveOutUnprepareHeader(_WavePtr, _WaveHeader(_CountBuffer), Runtime.InteropServices.Marshal.SizeOf(_WaveHeader(_CountBuffer)))
                Runtime.InteropServices.Marshal.FreeHGlobal(_WaveHeader(_CountBuffer).lpData)
            Next
            Native.waveOutClose(_WavePtr)
            _WavePtr = IntPtr.Zero
            _WavePtr = Nothing
            _WaveHeader = Nothing
        End If
    End Sub

    Private disposedValue As Boolean = False        ' To detect redundant calls

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes repeated Dispose calls close the device only once.
        If Not Me.disposedValue Then
            disposedValue = True
            Close()
        End If
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
