' Helpers for the main form that turn coded values into display text, make a picture's background
' transparent, and keep the window and tray icons in step with scanner activity. ChangeIcon builds
' the idle icon and, when CheckBox26 is ticked, a separate activity icon, then applies whichever
' matches the current state. ChangeIconActivity re-applies the icons only when
' ScannerData1.Activity has flipped. Both paths end in ChangeFormIconDynamically. GetTrunkMode's
' answer depends on the radio model held in _RadioType. Option Compare Text makes every string
' Select Case in this file case-insensitive, so "normal" in ComboBox21 still matches "Normal".
Option Compare Text

Imports System.Web.Services.Protocols
Imports System.Drawing.Drawing2D


Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Validation Tone Conversion"

    ''' <summary>
    ''' Maps a numeric code to display text. The input is first left-padded with zeros to three
    ''' characters, so "5" becomes "005" and returns "79.7", and "45" becomes "045" and returns
    ''' "043". Codes 001 to 038 give decimal-formatted strings, 039 to 142 give three-digit strings,
    ''' and anything else returns "OFF". That includes longer inputs such as "0012", which PadLeft
    ''' leaves untouched. A Nothing argument throws on PadLeft.
    ''' </summary>
    Private Function ValidationToneConversion_A(ByVal Data As String) As String
        Data = Data.PadLeft(3, "0"c)
        Select Case Data
            Case "001" : Return "67.0"
            Case "002" : Return "71.9"
            Case "003" : Return "74.4"
            Case "004" : Return "77.0"
            Case "005" : Return "79.7"
            Case "006" : Return "82.5"
            Case "007" : Return "85.4"
            Case "008" : Return "88.5"
            Case "009" : Return "91.5"
            Case "010" : Return "94.8"
            Case "011" : Return "97.4"
            Case "012" : Return "100.0"
            Case "013" : Return "103.5"
            Case "014" : Return "107.2"
            Case "015" : Return "110.9"
            Case "016" : Return "114.8"
            Case "017" : Return "118.8"
            Case "018" : Return "123.0"
            Case "019" : Return "127.3"
            Case "020" : Return "131.8"
            Case "021" : Return "136.5"
            Case "022" : Return "141.3"
            Case "023" : Return "146.2"
            Case "024" : Return "151.4"
            Case "025" : Return "156.7"
            Case "026" : Return "162.2"
            Case "027" : Return "167.9"
            Case "028" : Return "173.8"
            Case "029" : Return "179.9"
            Case "030" : Return "186.2"
            Case "031" : Return "192.8"
            Case "032" : Return "203.5"
            Case "033" : Return "210.7"
            Case "034" : Return "218.1"
            Case "035" : Return "225.7"
            Case "036" : Return "233.6"
            Case "037" : Return "241.8"
            Case "038" : Return "250.3"
            Case "039" : Return "023"
            Case "040" : Return "025"
            Case "041" : Return "026"
            Case "042" : Return "031"
            Case "043" : Return "032"
            Case "044" : Return "036"
            Case "045" : Return "043"
            Case "046" : Return "047"
            Case "047" : Return "051"
            Case "048" : Return "053"
            Case "049" : Return "054"
            Case "050" : Return "065"
            Case "051" : Return "071"
            Case "052" : Return "072"
            Case "053" : Return "073"
            Case "054" : Return "074"
            Case "055" : Return "114"
            Case "056" : Return "115"
            Case "057" : Return "116"
            Case "058" : Return "122"
            Case "059" : Return "125"
            Case "060" : Return "131"
            Case "061" : Return "132"
            Case "062" : Return "134"
            Case "063" : Return "143"
            Case "064" : Return "145"
            Case "065" : Return "152"
            Case "066" : Return "155"
            Case "067" : Return "156"
            Case "068" : Return "162"
            Case "069" : Return "165"
            Case "070" : Return "172"
            Case "071" : Return "174"
            Case "072" : Return "205"
            Case "073" : Return "212"
            Case "074" : Return "223"
            Case "075" : Return "225"
            Case "076" : Return "226"
            Case "077" : Return "243"
            Case "078" : Return "244"
            Case "079" : Return "245"
            Case "080" : Return "246"
            Case "081" : Return "251"
            Case "082" : Return "252"
            Case "083" : Return "255"
            Case "084" : Return "261"
            Case "085" : Return "263"
            Case "086" : Return "265"
            Case "087" : Return "266"
            Case "088" : Return "271"
            Case "089" : Return "274"
            Case "090" : Return "306"
            Case "091" : Return "311"
            Case "092" : Return "315"
            Case "093" : Return "325"
            Case "094" : Return "331"
            Case "095" : Return "332"
            Case "096" : Return "343"
            Case "097" : Return "346"
            Case "098" : Return "351"
            Case "099" : Return "356"
            Case "100" : Return "364"
            Case "101" : Return "365"
            Case "102" : Return "371"
            Case "103" : Return "411"
            Case "104" : Return "412"
            Case "105" : Return "413"
            Case "106" : Return "423"
            Case "107" : Return "431"
            Case "108" : Return "432"
            Case "109" : Return "445"
            Case "110" : Return "446"
            Case "111" : Return "452"
            Case "112" : Return "454"
            Case "113" : Return "455"
            Case "114" : Return "462"
            Case "115" : Return "464"
            Case "116" : Return "465"
            Case "117" : Return "466"
            Case "118" : Return "503"
            Case "119" : Return "506"
            Case "120" : Return "516"
            Case "121" : Return "523"
            Case "122" : Return "526"
            Case "123" : Return "532"
            Case "124" : Return "546"
            Case "125" : Return "565"
            Case "126" : Return "606"
            Case "127" : Return "612"
            Case "128" : Return "624"
            Case "129" : Return "627"
            Case "130" : Return "631"
            Case "131" : Return "632"
            Case "132" : Return "654"
            Case "133" : Return "662"
            Case "134" : Return "664"
            Case "135" : Return "703"
            Case "136" : Return "712"
            Case "137" : Return "723"
            Case "138" : Return "731"
            Case "139" : Return "732"
            Case "140" : Return "734"
            Case "141" : Return "743"
            Case "142" : Return "754"
            ' Also catches "000", so a zero code shows as OFF rather than a value.
            Case Else
                Return "OFF"
        End Select
    End Function

#End Region

#Region "Make Transparent "

    ''' <summary>
    ''' Makes every pixel with the same colour as the top-left pixel transparent, changing the
    ''' PictureBox's bitmap in place. The image must be a Bitmap: CType throws for any other Image
    ''' type, and a PictureBox with no image throws at GetPixel.
    ''' </summary>
    Private Sub MakeImageTransparent(ByVal Picture As System.Windows.Forms.PictureBox)
        Dim Bitmap1 As Bitmap = CType(Picture.Image, Bitmap)
        Bitmap1.MakeTransparent(Bitmap1.GetPixel(0, 0))
    End Sub

#End Region

#Region "Change Icons"

    ''' <summary>
    ''' Activity state seen on the previous ChangeIconActivity call. It starts False, so the first
    ''' call swaps icons only if the scanner is already active.
    ''' </summary>
    Private bh As Boolean
    Private Sub ChangeIconActivity()
        ' Comparing before storing means the icons are re-applied only when the state changes, not
        ' on every call.
        If bh <> ScannerData1.Activity Then ChangeFormIconDynamically()
        bh = ScannerData1.Activity
    End Sub

    ''' <summary>
    ''' Rebuilds IconNonActivity from the ComboBox21 choice, derives IconActivity from it, then
    ''' applies the one matching the current activity state. Both fields are set here before
    ''' ChangeFormIconDynamically reads them, so this must run before activity-driven swaps can show
    ''' the right icons.
    ''' </summary>
    Public Sub ChangeIcon()
        Try
            Select Case ComboBox21.Text
                Case "Normal" : IconNonActivity = OriginalIcon
                Case "Selected Icon" : IconNonActivity = New Icon(SelectedIcon)
                Case Else
                    ' Any other choice renders a bitmap and converts it to an icon. Bmp is
                    ' disposed on leaving the Using block, so the icon kept must not depend on it
                    ' afterwards.
                    Using Bmp As Bitmap = CreateBitmapDisplayColors(True)
                        IconNonActivity = IconFromBitmap(Bmp)
                    End Using
            End Select

        Catch ex As Exception
            ' Any failure while building the idle icon, such as a selected icon that cannot be
            ' loaded, resets the choice to Normal so the combo text matches the fallback icon.
            ComboBox21.Text = "Normal"
            IconNonActivity = OriginalIcon
        End Try

        ' When unticked, one icon serves both states, so activity no longer changes how the window
        ' looks.
        If CheckBox26.Checked = False Then
            IconActivity = IconNonActivity
        Else

            Select Case ComboBox21.Text
                ' The second DrawActivityIcon argument is True for Normal and Selected Icon and
                ' False for the generated icon.
                Case "Normal", "Selected Icon" : IconActivity = DrawActivityIcon(IconNonActivity, True)
                Case Else : IconActivity = DrawActivityIcon(IconNonActivity, False)
            End Select

        End If

        ChangeFormIconDynamically()
    End Sub

    ''' <summary>
    ''' Shows the icon for the current ScannerData1.Activity on both the form and the tray icon, so
    ''' the two never disagree.
    ''' </summary>
    Private Sub ChangeFormIconDynamically()
        If ScannerData1.Activity = False Then
            Me.Icon = IconNonActivity
            NotifyIcon1.Icon = IconNonActivity
        Else
            Me.Icon = IconActivity
            NotifyIcon1.Icon = IconActivity
        End If
    End Sub

#End Region

#Region "Trunk Mode"

    ''' <summary>
    ''' Reports whether a code counts as trunk mode for the radio model in _RadioType. Matching is
    ''' on exact text, so "9" is not "09" and returns False. Accepted ranges differ by model:
    ''' BC780XLT takes 09 to 20, the BC250D group 10 to 21, and the BC898T group 09 to 18. For
    ''' example, "21" is True for a BC296D but False for a BC780XLT.
    ''' </summary>
    Private Function GetTrunkMode(ByVal Data As String) As Boolean

        ' A model not listed here matches no branch, so the function ends without a Return and
        ' Visual Basic gives the Boolean default, False.
        Select Case _RadioType

            Case RadioType.BC780XLT

                Select Case Data
                    Case "09" : Return True
                    Case "10" : Return True
                    Case "11" : Return True
                    Case "12" : Return True
                    Case "13" : Return True
                    Case "14" : Return True
                    Case "15" : Return True
                    Case "16" : Return True
                    Case "17" : Return True
                    Case "18" : Return True
                    Case "19" : Return True
                    Case "20" : Return True
                    Case Else : Return False
                End Select

            Case RadioType.BC250D, RadioType.BC785D, RadioType.BC796D, RadioType.BC296D

                Select Case Data
                    Case "10" : Return True
                    Case "11" : Return True
                    Case "12" : Return True
                    Case "13" : Return True
                    Case "14" : Return True
                    Case "15" : Return True
                    Case "16" : Return True
                    Case "17" : Return True
                    Case "18" : Return True
                    Case "19" : Return True
                    Case "20" : Return True
                    Case "21" : Return True
                    Case Else : Return False
                End Select

            Case RadioType.BC898T, RadioType.BCT8, RadioType.PRO2052

                Select Case Data
                    Case "09" : Return True
                    Case "10" : Return True
                    Case "11" : Return True
                    Case "12" : Return True
                    Case "13" : Return True
                    Case "14" : Return True
                    Case "15" : Return True
                    Case "16" : Return True
                    Case "17" : Return True
                    Case "18" : Return True
                    Case Else : Return False
                End Select

        End Select


    End Function

#End Region

End Class
