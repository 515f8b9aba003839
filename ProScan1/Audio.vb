Option Compare Text
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

Namespace ProScan.Audio

    ''' <summary>
    ''' Encodes 16-bit PCM blocks to MP3 through the LAME library in lame_enc.dll, which sits in the
    ''' program folder. Each mp3Encode call hands the frames LAME completes to the MP3Data event;
    ''' Dispose flushes the last frames through the same event and frees the encoder.
    ''' </summary>
    Public Class ConvertPCMToMP3
        Implements IDisposable

        Private Const LameLib As String = "lame_enc.dll"
        Private Const MODE_JOINT_STEREO As Integer = 1
        Private Const MODE_MONO As Integer = 3

        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_init() As IntPtr
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_set_in_samplerate(ByVal gfp As IntPtr, ByVal Value As Integer) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_set_out_samplerate(ByVal gfp As IntPtr, ByVal Value As Integer) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_set_num_channels(ByVal gfp As IntPtr, ByVal Value As Integer) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_set_mode(ByVal gfp As IntPtr, ByVal Value As Integer) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_set_brate(ByVal gfp As IntPtr, ByVal Value As Integer) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_set_bWriteVbrTag(ByVal gfp As IntPtr, ByVal Value As Integer) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_init_params(ByVal gfp As IntPtr) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_encode_buffer(ByVal gfp As IntPtr, ByVal LeftPCM() As Short, ByVal RightPCM() As Short, ByVal Samples As Integer, ByVal MP3Buffer() As Byte, ByVal MP3BufferSize As Integer) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_encode_buffer_interleaved(ByVal gfp As IntPtr, ByVal PCM() As Short, ByVal SamplesPerChannel As Integer, ByVal MP3Buffer() As Byte, ByVal MP3BufferSize As Integer) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_encode_flush(ByVal gfp As IntPtr, ByVal MP3Buffer() As Byte, ByVal MP3BufferSize As Integer) As Integer
        End Function
        <DllImport(LameLib, CallingConvention:=CallingConvention.Cdecl)> Private Shared Function lame_close(ByVal gfp As IntPtr) As Integer
        End Function

        Private _Lame As IntPtr
        Private _Channels As Integer
        Private _MP3Buffer(-1) As Byte
        ' The capture thread encodes while the GUI thread may dispose, so both take this lock and
        ' the encoder is never used after lame_close.
        Private ReadOnly _Lock As New Object

        ''' <summary>
        ''' Hands on the MP3 bytes of each encoded block (whole frames, possibly none).
        ''' </summary>
        Public Event MP3Data(ByVal Data As Byte())

        ''' <summary>
        ''' Channels is 1 (mono) or 2 (interleaved stereo). A ResampleRate above 0 makes LAME
        ''' resample to that rate; 0 keeps SampleRate. BitRate is in kbit/s. Throws when LAME
        ''' refuses the settings.
        ''' </summary>
        Public Sub New(ByVal Channels As Integer, ByVal SampleRate As Integer, ByVal BitRate As Integer, Optional ByVal ResampleRate As Integer = 0)
            _Channels = Channels
            _Lame = lame_init()
            If _Lame = IntPtr.Zero Then
                Throw New InvalidOperationException("MP3 encoder could not be initialised.")
            End If
            lame_set_in_samplerate(_Lame, SampleRate)
            If ResampleRate > 0 Then
                lame_set_out_samplerate(_Lame, ResampleRate)
            Else
                lame_set_out_samplerate(_Lame, SampleRate)
            End If
            lame_set_num_channels(_Lame, Channels)
            lame_set_mode(_Lame, If(Channels = 1, MODE_MONO, MODE_JOINT_STEREO))
            lame_set_brate(_Lame, BitRate)
            ' A stream has no place for the Xing header LAME would otherwise write at the start.
            lame_set_bWriteVbrTag(_Lame, 0)
            If lame_init_params(_Lame) < 0 Then
                lame_close(_Lame)
                _Lame = IntPtr.Zero
                Throw New ArgumentException("MP3 encoder does not accept " & Channels & " channels, " & SampleRate & " Hz, " & BitRate & " kbps.")
            End If
        End Sub

        ''' <summary>
        ''' Encodes one block: mono samples, or interleaved left/right samples for 2 channels.
        ''' </summary>
        Public Sub mp3Encode(ByVal PCM() As Short)
            Dim Count As Integer
            Dim Samples As Integer = PCM.Length \ _Channels

            SyncLock _Lock
                If _Lame = IntPtr.Zero Then
                    Return
                End If
                ' LAME's own worst case: 1.25 times the samples plus 7200 bytes.
                Dim Needed As Integer = CInt(1.25 * Samples) + 7200
                If _MP3Buffer.Length < Needed Then
                    ReDim _MP3Buffer(Needed - 1)
                End If
                If _Channels = 1 Then
                    Count = lame_encode_buffer(_Lame, PCM, PCM, Samples, _MP3Buffer, _MP3Buffer.Length)
                Else
                    Count = lame_encode_buffer_interleaved(_Lame, PCM, Samples, _MP3Buffer, _MP3Buffer.Length)
                End If
            End SyncLock

            If Count > 0 Then
                Dim Frames(Count - 1) As Byte
                Array.Copy(_MP3Buffer, Frames, Count)
                RaiseEvent MP3Data(Frames)
            End If
        End Sub

        ''' <summary>
        ''' Sends the frames still held by LAME, then frees the encoder. Later calls do nothing.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            Dim Count As Integer
            Dim Tail(7199) As Byte

            SyncLock _Lock
                If _Lame = IntPtr.Zero Then
                    Return
                End If
                Count = lame_encode_flush(_Lame, Tail, Tail.Length)
                lame_close(_Lame)
                _Lame = IntPtr.Zero
            End SyncLock

            If Count > 0 Then
                ReDim Preserve Tail(Count - 1)
                RaiseEvent MP3Data(Tail)
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Removes narrow bands around the given frequencies: one second-order notch (biquad) per
    ''' frequency and channel, run in series on interleaved 16-bit samples. Frequencies at or above
    ''' half the sample rate cannot be represented and are left out.
    ''' </summary>
    Public Class NotchFilter
        Implements IDisposable

        ' Quality of each notch: the band removed is about Frequency / Q wide at -3 dB.
        Private Const Q As Double = 8.0

        Private _Channels As Integer
        ' Normalised coefficients per notch: b0, b1, b2, a1, a2.
        Private _Coefficients As New List(Of Double())
        ' Filter memory per notch and channel: x1, x2, y1, y2.
        Private _State(,)() As Double

        Public Sub New(ByVal Channels As Integer, ByVal SampleRate As Integer, ByVal Filters As List(Of String))
            _Channels = Channels
            For Each Filter As String In Filters
                Dim Frequency As Double
                If Double.TryParse(Filter, Frequency) AndAlso Frequency > 0 AndAlso Frequency < SampleRate / 2 Then
                    Dim w0 As Double = 2 * Math.PI * Frequency / SampleRate
                    Dim Alpha As Double = Math.Sin(w0) / (2 * Q)
                    Dim a0 As Double = 1 + Alpha
                    _Coefficients.Add(New Double() {1 / a0, -2 * Math.Cos(w0) / a0, 1 / a0, -2 * Math.Cos(w0) / a0, (1 - Alpha) / a0})
                End If
            Next
            ReDim _State(_Coefficients.Count - 1, Channels - 1)
            For n As Integer = 0 To _Coefficients.Count - 1
                For c As Integer = 0 To Channels - 1
                    _State(n, c) = New Double(3) {}
                Next
            Next
        End Sub

        ''' <summary>
        ''' Filters the interleaved block in place. Filter memory carries over to the next block,
        ''' so consecutive blocks join without clicks.
        ''' </summary>
        Public Sub ProcessEq(ByVal Buffer() As Short)
            If _Coefficients.Count = 0 Then
                Return
            End If
            For i As Integer = 0 To Buffer.Length - 1
                Dim c As Integer = i Mod _Channels
                Dim x As Double = Buffer(i)
                For n As Integer = 0 To _Coefficients.Count - 1
                    Dim k() As Double = _Coefficients(n)
                    Dim s() As Double = _State(n, c)
                    Dim y As Double = k(0) * x + k(1) * s(0) + k(2) * s(1) - k(3) * s(2) - k(4) * s(3)
                    s(1) = s(0)
                    s(0) = x
                    s(3) = s(2)
                    s(2) = y
                    x = y
                Next
                If x > Short.MaxValue Then
                    x = Short.MaxValue
                ElseIf x < Short.MinValue Then
                    x = Short.MinValue
                End If
                Buffer(i) = CShort(x)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _Coefficients.Clear()
            _State = Nothing
        End Sub

    End Class

    ''' <summary>
    ''' Magnitude spectrum of real samples. New(Size) gives Size bins spanning 0 to half the
    ''' sample rate, from 2 * Size samples (fewer are zero-padded, more are cut). Each bin is the
    ''' plain DFT magnitude, so a sine of amplitude A over N samples peaks near A * N / 2.
    ''' </summary>
    Public Class FFT
        Implements IDisposable

        Private _Size As Integer
        Private _Length As Integer
        Private _Cos() As Double
        Private _Sin() As Double
        Private _Re() As Double
        Private _Im() As Double

        Public Sub New(ByVal Size As Integer)
            _Size = Size
            _Length = Size * 2
            ReDim _Cos(Size - 1)
            ReDim _Sin(Size - 1)
            ReDim _Re(_Length - 1)
            ReDim _Im(_Length - 1)
            For i As Integer = 0 To Size - 1
                _Cos(i) = Math.Cos(2 * Math.PI * i / _Length)
                _Sin(i) = -Math.Sin(2 * Math.PI * i / _Length)
            Next
        End Sub

        ''' <summary>
        ''' Returns Size magnitudes; bin k is at k * SampleRate / (2 * Size) Hz.
        ''' </summary>
        Public Function ProcessFFT(ByVal Samples() As Double) As Double()
            Dim Result(_Size - 1) As Double
            Dim Count As Integer = Math.Min(Samples.Length, _Length)

            For i As Integer = 0 To _Length - 1
                If i < Count Then
                    _Re(i) = Samples(i)
                Else
                    _Re(i) = 0
                End If
                _Im(i) = 0
            Next

            ' Bit-reversed order, then iterative radix-2 butterflies.
            Dim j As Integer = 0
            For i As Integer = 0 To _Length - 2
                If i < j Then
                    Dim t As Double = _Re(i) : _Re(i) = _Re(j) : _Re(j) = t
                End If
                Dim m As Integer = _Length >> 1
                Do While m >= 1 AndAlso (j And m) <> 0
                    j = j Xor m
                    m >>= 1
                Loop
                j = j Or m
            Next
            Dim Span As Integer = 1
            Do While Span < _Length
                Dim Stride As Integer = _Length \ (Span * 2)
                For Start As Integer = 0 To _Length - 1 Step Span * 2
                    For k As Integer = 0 To Span - 1
                        Dim wr As Double = _Cos(k * Stride)
                        Dim wi As Double = _Sin(k * Stride)
                        Dim a As Integer = Start + k
                        Dim b As Integer = a + Span
                        Dim tr As Double = _Re(b) * wr - _Im(b) * wi
                        Dim ti As Double = _Re(b) * wi + _Im(b) * wr
                        _Re(b) = _Re(a) - tr
                        _Im(b) = _Im(a) - ti
                        _Re(a) += tr
                        _Im(a) += ti
                    Next
                Next
                Span *= 2
            Loop

            For k As Integer = 0 To _Size - 1
                Result(k) = Math.Sqrt(_Re(k) * _Re(k) + _Im(k) * _Im(k))
            Next
            Return Result
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _Cos = Nothing
            _Sin = Nothing
            _Re = Nothing
            _Im = Nothing
        End Sub

    End Class

End Namespace

''' <summary>
''' Test tone generation for the capture and playback tests.
''' </summary>
Public Module DSP

    ''' <summary>
    ''' Waveform position kept per buffer, so a buffer refilled call after call plays one
    ''' continuous tone.
    ''' </summary>
    Private Class ToneState
        Public Phase As Double
        Public Random As New Random
    End Class

    Private ReadOnly ToneStates As New ConditionalWeakTable(Of Short(), ToneState)

    ''' <summary>
    ''' Fills Buffer with a "Sine", "Square", "Triangular", "Sawtooth" or "Noise" tone of Frequency
    ''' Hz at LevelDB dB below full scale (0 = peak 32767), continuing where the last call on the
    ''' same buffer stopped unless ResetPhase is True. Channels is the number of interleaved
    ''' channels in Buffer, each given the same tone. With StereoOut a Channels = 1 tone is written
    ''' to both samples of each left/right pair, so the buffer plays as stereo.
    ''' </summary>
    Public Sub ToneGenerator(ByVal ToneType As String, ByRef Buffer() As Short, ByVal Frequency As Integer, ByVal LevelDB As Integer, ByVal SampleRate As Integer, ByVal ResetPhase As Boolean, ByVal Channels As Integer, Optional ByVal StereoOut As Boolean = False)
        If Buffer Is Nothing OrElse SampleRate <= 0 Then
            Return
        End If
        If StereoOut AndAlso Channels = 1 Then
            Channels = 2
        End If
        If Channels < 1 Then
            Channels = 1
        End If

        Dim State As ToneState = ToneStates.GetValue(Buffer, Function(b) New ToneState)
        If ResetPhase Then
            State.Phase = 0
        End If
        Dim Amplitude As Double = 32767 * Math.Pow(10, LevelDB / 20)
        Dim PhaseStep As Double = Frequency / SampleRate

        For Frame As Integer = 0 To Buffer.Length \ Channels - 1
            Dim p As Double = State.Phase
            Dim Value As Double
            Select Case ToneType
                Case "Square"
                    Value = If(p < 0.5, 1.0, -1.0)
                Case "Triangular"
                    Value = If(p < 0.5, 4 * p - 1, 3 - 4 * p)
                Case "Sawtooth"
                    Value = 2 * p - 1
                Case "Noise"
                    Value = State.Random.NextDouble() * 2 - 1
                Case Else   'Sine
                    Value = Math.Sin(2 * Math.PI * p)
            End Select
            Value *= Amplitude
            If Value > Short.MaxValue Then
                Value = Short.MaxValue
            ElseIf Value < Short.MinValue Then
                Value = Short.MinValue
            End If
            For c As Integer = 0 To Channels - 1
                Buffer(Frame * Channels + c) = CShort(Value)
            Next
            State.Phase = p + PhaseStep
            State.Phase -= Math.Floor(State.Phase)
        Next
    End Sub

End Module
