Option Compare Text

Imports System.IO
Imports System.Threading

Partial Public Class FrmMain
    Inherits BaseForm

#Region "Fields"

    ''' <summary>
    ''' Last activity state seen by ChangeIconActivity, kept so the icons are redrawn only when the
    ''' scanner's activity changes.
    ''' </summary>
    Private LastIconActivity As Boolean

#End Region

#Region "Change Icon"

    ''' <summary>
    ''' Uses the colour of the top-left pixel as the transparent colour and changes the bitmap in
    ''' place, so the PictureBox's image must be a Bitmap or the CType throws.
    ''' </summary>
    Private Sub MakeImageTransparent(ByVal Picture As PictureBox)
        Dim bmp As Bitmap = CType(Picture.Image, Bitmap)
        bmp.MakeTransparent(bmp.GetPixel(0, 0))
    End Sub



    Private Sub ChangeIconActivity()
        ' VB compares left to right, so this reads as (LastIconActivity = Activity) = False. It is
        ' true only when the stored state differs from the current one, e.g. LastIconActivity False
        ' and Activity True.
        If LastIconActivity = ScannerData1.Activity = False Then ChangeFormIconDynamically()
        LastIconActivity = ScannerData1.Activity
    End Sub

    ''' <summary>
    ''' Builds the idle icon from the ComboBox21 choice and then the active icon from it, so both
    ''' must be set before ChangeFormIconDynamically shows one of them.
    ''' </summary>
    Public Sub ChangeIcon()
        Try
            Select Case ComboBox21.Text
                Case "Normal"
                    IconNonActivity = OriginalIcon
                Case "Selected Icon"
                    Dim ico As New Icon(SelectedIcon)
                    IconNonActivity = CType(ico.Clone, Icon)
                    ico.Dispose() 'Keeps handles down.
                Case Else
                    IconNonActivity = General.DrawDisplayColorsIcon(True)
            End Select
        Catch ex As Exception
            ' Resetting the text also sends the Select Case below down the "Normal" branch, so the
            ' activity icon is drawn from the fallback icon.
            ComboBox21.Text = "Normal"
            IconNonActivity = OriginalIcon
        End Try

        ' With CheckBox26 off, activity gives no visible change because both states share one
        ' icon.
        If CheckBox26.Checked = False Then
            IconActivity = IconNonActivity
        Else
            Select Case ComboBox21.Text
                Case "Normal", "Selected Icon"
                    IconActivity = General.DrawActivityIcon(IconNonActivity, True)
                Case Else
                    IconActivity = General.DrawActivityIcon(IconNonActivity, False)
            End Select

        End If

        ChangeFormIconDynamically()
    End Sub

    ''' <summary>
    ''' Sets the window and the tray icon together from the current activity, so the two always show
    ''' the same state.
    ''' </summary>
    Private Sub ChangeFormIconDynamically()
        If ScannerData1.Activity = False Then
            Icon = IconNonActivity
            NotifyIcon1.Icon = IconNonActivity
        Else
            Icon = IconActivity
            NotifyIcon1.Icon = IconActivity
        End If
    End Sub

#End Region

#Region "Toggle TalkGroups"

    ''' <summary>
    ''' Data is matched as an exact two-digit string, so "9" never matches "09". For example "21" is
    ''' trunked on a BC785D but not on a BC780XLT. Radio types with no branch, including both
    ''' BC346XT models, never assign a result and return False.
    ''' </summary>
    Private Function GetTrunkMode(ByVal Data As String) As Boolean
        Select Case _RadioType
            Case RadioType.BC780XLT
                Select Case Data
                    Case "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20"
                        GetTrunkMode = True
                    Case Else
                        GetTrunkMode = False
                End Select
            Case RadioType.BC785D, RadioType.BC796D, RadioType.BC250D, RadioType.BC296D
                Select Case Data
                    Case "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21"
                        GetTrunkMode = True
                    Case Else
                        GetTrunkMode = False
                End Select
            Case RadioType.BCT8, RadioType.BC898T, RadioType.PRO2052
                Select Case Data
                    Case "09", "10", "11", "12", "13", "14", "15", "16", "17", "18"
                        GetTrunkMode = True
                    Case Else
                        GetTrunkMode = False
                End Select
            Case RadioType.BC346XT
                'Do nothing.
            Case RadioType.BC346XTC
                'Do nothing.
        End Select
    End Function

#End Region

#Region "Screenshots"

#Region "Broadcastify"

    ''' <summary>
    ''' For Broadcastify the sample rate is fixed at 22050 and the bitrate at 32 (stereo) or 16
    ''' (mono), and the combos are locked so they cannot be changed.
    ''' </summary>
    Private Sub SetControlsSC()
        If ComboBox1.Text = "Broadcastify" Then
            Label14.Enabled = False
            ComboBox5.Enabled = False
            Label15.Enabled = False
            ComboBox6.Enabled = False
            SampleRateSC = 22050
            ComboBox6.Items.Clear()
            If ChannelsSC = "Stereo" Then
                ComboBox6.Items.AddRange(New String() {"32"})
                mp3BitRateSC = 32
            Else
                ComboBox6.Items.AddRange(New String() {"16"})
                mp3BitRateSC = 16
            End If
            ComboBox5.Text = CStr(SampleRateSC)
            ComboBox6.Text = CStr(mp3BitRateSC)
        Else
            Label14.Enabled = True
            ComboBox5.Enabled = True
            Label15.Enabled = True
            ComboBox6.Enabled = True
            ComboBox6.Items.Clear()
            ' Above 22050 the list starts at 32, so a stored bitrate of 8, 16 or 24 is not
            ' offered.
            If SampleRateSC > 22050 Then
                ComboBox6.Items.AddRange(New String() {"32", "40", "48", "56", "64", "80", "96"})
            Else
                ComboBox6.Items.AddRange(New String() {"8", "16", "24", "32", "40", "48", "56", "64", "80", "96"})
            End If
            ComboBox6.Text = CStr(mp3BitRateSC)
            ' An empty combo after the assignment means the stored bitrate was not taken. For
            ' example, mono at 44100 then gets 32, and mono at 22050 gets 16.
            If ComboBox6.Text = String.Empty Then
                If ChannelsSC = "Stereo" OrElse SampleRateSC > 22050 Then
                    mp3BitRateSC = 32
                Else
                    mp3BitRateSC = 16
                End If
                ComboBox6.Text = CStr(mp3BitRateSC)
            End If
        End If

        ' The capture starts only after SampleRateSC and mp3BitRateSC are settled, so it sees the
        ' values just chosen.
        StartWaveInSC(False)
    End Sub

#End Region

#Region "Web Stream"

    ''' <summary>
    ''' Applies the same bitrate list and the same fallback rules as the non-Broadcastify branch of
    ''' SetControlsSC, but for the web stream fields.
    ''' </summary>
    Private Sub SetControlsWS()
        ComboBox10.Items.Clear()
        If SampleRateWS > 22050 Then
            ComboBox10.Items.AddRange(New String() {"32", "40", "48", "56", "64", "80", "96"})
        Else
            ComboBox10.Items.AddRange(New String() {"8", "16", "24", "32", "40", "48", "56", "64", "80", "96"})
        End If
        ComboBox10.Text = CStr(mp3BitRateWS)
        If ComboBox10.Text = String.Empty Then
            If ChannelsWS = "Stereo" OrElse SampleRateWS > 22050 Then
                mp3BitRateWS = 32
            Else
                mp3BitRateWS = 16
            End If
            ComboBox10.Text = CStr(mp3BitRateWS)
        End If

        StartWaveInWS(False)
    End Sub

#End Region

#Region "Playback"

    Public Sub TestTonePlayback()
        Dim BufferSize As Integer = 44100
        ' The buffer holds CInt(44100 * 0.2) = 8820 samples, indices 0 to 8819.
        Dim ToneBuffer As Short() = New Short(CInt(BufferSize * 0.2) - 1) {}


        Do
            ' Both flags are checked before each buffer is generated, so clearing either one ends
            ' the loop after at most one more buffer.
            If ProgramClosing = True Then Exit Do

            If PlaybackTestToneOn = False Then Exit Do
            Thread.Sleep(1)

            DSP.ToneGenerator(TestToneType, ToneBuffer, TestToneFrequency, TestToneLevel, BufferSize, False, 1, True)
            PlaybackProcessing(2, ToneBuffer, "Stereo", BufferSize, 0)
        Loop

        ' Stops the same playback index, 2, that the loop fed.
        StopPlaybackProcessing(2)
    End Sub

    ''' <summary>
    ''' Slider value 0 means mute. Any other value is shown offset by 30: 30 shows "0 dB", 36 shows
    ''' "6 dB" and 10 shows "-20 dB".
    ''' </summary>
    Private Sub SetLeftSideLable(ByVal Value As Integer, ByVal Lbl As Label)
        If Value = 0 Then
            Lbl.Text = "Mute"
        Else
            Lbl.Text = CStr(Value - 30) & " dB"
        End If
    End Sub

    Private Sub SetRightSideLable(ByVal Value As Integer, ByVal Lbl As Label)
        If Value = 0 Then
            Lbl.Text = "Mute"
        Else
            ' Value - 30.0 is a Double, but whole slider values still print the same way as on the
            ' left side, e.g. 36 gives "6".
            Lbl.Text = (Value - 30.0) & " dB"
        End If
    End Sub

    ''' <summary>
    ''' Center is flagged exactly at 30, the value the labels show as 0 dB.
    ''' </summary>
    Private Sub CheckSlidersCenter()
        If TrackBar7.Value = 30.0 Then
            TrackBar7.Center = True
        Else
            TrackBar7.Center = False
        End If

        If TrackBar8.Value = 30.0 Then
            TrackBar8.Center = True
        Else
            TrackBar8.Center = False
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string while the scanner is inactive. Otherwise it prefers the talk group
    ''' and falls back to the frequency, and it stays empty if both are empty.
    ''' </summary>
    Private Function GetFreqTGID() As String
        Dim NewValue As String = String.Empty
        If ScannerData1.Activity = True Then
            If ScannerData1.TalkGroup <> String.Empty Then
                NewValue = ScannerData1.TalkGroup
            ElseIf ScannerData1.Frequency <> String.Empty Then
                NewValue = ScannerData1.Frequency
            End If
        End If

        Return NewValue
    End Function

#End Region

#End Region

End Class
