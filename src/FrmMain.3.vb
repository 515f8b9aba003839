Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Net.NetworkInformation

Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Xml.Serialization
Imports ProScan1
Imports ProScan1.EncoderModule
Imports ProScan1.ServerModule

Partial Public Class FrmMain
    Inherits BaseForm
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Builds the release notes inside RichTextBox1 by setting the caret's formatting and then
    ''' inserting text at the caret, so the order of the assignments is the document itself. Each
    ''' SelectedText assignment replaces the current selection and leaves the caret just after the
    ''' new text, and that text takes whatever font, color and bullet state was set last. Each
    ''' release is written as three parts: a header paragraph, a run of bulleted entry paragraphs
    ''' that each start with a violet category word, and an empty unbulleted paragraph that
    ''' separates it from the next release. The only object the method allocates that needs
    ''' releasing is the regular-style font, and it is disposed at the end once no more text will be
    ''' written.
    ''' </summary>
    Private Sub WriteVersionHistory()

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '++++++++++++++++++++++++++++++++++++++++++ WRITE VERSION HISTORY +++++++++++++++++++++++++++++++++++++++++++++
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Dim DefaultFont As New System.Drawing.Font(RichTextBox1.SelectionFont, FontStyle.Regular)
        ' DefaultFont, declared just above, takes the family and size of the caret's current font
        ' and forces the style to Regular. DefaultColor records the caret's current color. Both
        ' are read before anything is inserted, so they reflect the control's state on entry.
        ' SelectionFont can be Nothing when a selection spans several fonts, so the method expects
        ' a collapsed caret or a single-font selection when it is called.
        Dim DefaultColor As Color = RichTextBox1.SelectionColor
        ' Every category word is drawn in this one color whatever the word is, including Fixed,
        ' Changed, Removed, Improved, Monitoring and Initial Release. The color is chosen by where
        ' a string sits in the sequence, not by what it says.
        Dim AddedColor As Color = Color.DarkViolet

        ' BulletIndent is the space in pixels that follows a bullet. With 10 here and a paragraph
        ' indent of 10 on the next line, an entry starts 10 pixels in, draws its bullet, and
        ' begins its text 10 pixels past it.
        RichTextBox1.BulletIndent = 10
        ' SelectionIndent applies to the paragraph at the caret. Paragraphs created later by
        ' inserting vbCr inherit it, so this one assignment indents every header, entry and spacer
        ' line that follows.
        RichTextBox1.SelectionIndent = 10

        ' The first assignment replaces any text that is selected on entry, and everything after
        ' it lands at the caret. Calling the method a second time therefore inserts a second full
        ' copy. Text appears in call order, so a new release block belongs before this header if
        ' it is to show first. This header is inserted before the font changes, so it uses
        ' whatever font the caret had on entry.
        RichTextBox1.SelectedText = "Version 9.0"
        ' From here on, every font assignment in the method uses this same regular-style object,
        ' so the date and all entries share it.
        RichTextBox1.SelectionFont = DefaultFont
        ' The three leading spaces separate the release date from the header on the same line. The
        ' vbCr ends the header paragraph and moves the caret onto a new, empty paragraph.
        RichTextBox1.SelectedText = "   06/27/2026" & vbCr
        ' Bullets are switched on only after the header's vbCr, so they apply to the new empty
        ' paragraph and never to the header. Each entry's trailing vbCr creates another paragraph,
        ' which inherits the bullet.
        RichTextBox1.SelectionBullet = True


        ' Each entry is written as two insertions: the category word in AddedColor, then the
        ' description in DefaultColor. For example, "Added" is 5 characters, so the line shows 5
        ' violet characters followed by default-colored text, all on one bulleted line.
        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        ' The color has to go back to DefaultColor before the description. The caret keeps the
        ' last color set, so without this step the description, and every later header and date,
        ' would come out violet.
        RichTextBox1.SelectionColor = DefaultColor
        ' Inside a VB string literal, a doubled quote produces one quote character, so the log
        ' file name appears in quotation marks on screen. The trailing vbCr closes this entry's
        ' paragraph and opens the next bulleted one.
        RichTextBox1.SelectedText = " - Web Server Let's Encrypt Certificate Auto Renewal option. See the ""Web Server Certificates Log.txt"" file For all New, renewal, And auto renewal activity." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The wording, including its capitalisation, is displayed exactly as written. Nothing in
        ' this method normalises, checks or translates the strings.
        RichTextBox1.SelectedText = " - UID Lookup.txt file now accepts a range Of UIDs." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The ampersand inside the quotes is literal text. Only the ampersand outside the quotes
        ' joins the vbCr to the description.
        RichTextBox1.SelectedText = " - Source Client & Web Server - Peak Listeners now shows time of occurrence." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' This is the release's last entry, so its vbCr leaves the caret on an empty bulleted
        ' paragraph, which the next line turns off.
        RichTextBox1.SelectedText = " - SDS150, UBCD160DN, & UBCD260DN scanners support." & vbCr
        ' SelectionBullet is paragraph formatting. Setting it to False affects only the empty
        ' paragraph at the caret, which becomes the blank spacer between releases.
        RichTextBox1.SelectionBullet = False
        ' This vbCr opens a fresh paragraph with bullets still off, ready for the next header.
        ' Without it, the next header would be typed into the spacer paragraph itself and no blank
        ' line would separate the two releases.
        RichTextBox1.SelectedText = vbCr


        ' This header and all later ones are inserted after DefaultFont was applied in the first
        ' block, so they appear in the regular-style font. Only the first header can use a
        ' different font.
        RichTextBox1.SelectedText = "Version 8.2"
        ' Each block sets its own font, color and bullet state, so blocks can be moved or copied
        ' as units. A block that left out these assignments would inherit whatever the block above
        ' it had left at the caret.
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   04/02/2025" & vbCr
        ' A release with a single entry still needs the on/off pair around it, because the bullet
        ' state stays on until it is turned off explicitly.
        RichTextBox1.SelectionBullet = True


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' "Fixed" uses the same color variable as "Added". Categories are told apart only by their
        ' strings, and nothing here treats them differently.
        RichTextBox1.SelectedText = " - BCD536HP And SDS200 RTSP LAN audio wasn't working with the MediaMTX media server." & vbCr

        ' This release's bullet run is a single paragraph. The off switch and the spacer that
        ' follow are the same as in releases with several entries.
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        ' When this header is written, the caret sits at the start of the paragraph opened by the
        ' previous spacer's vbCr, with bullets off and DefaultColor and DefaultFont in effect.
        ' Every header relies on that state.
        RichTextBox1.SelectedText = "Version 8.1"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   07/22/2024" & vbCr
        RichTextBox1.SelectionBullet = True


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' Option names mentioned in descriptions are plain text and are not linked to any settings
        ' code, so renaming an option elsewhere leaves this text unchanged.
        RichTextBox1.SelectedText = " - Dark Mode option. Option located in the Startup options." & vbCr

        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 8.0"
        RichTextBox1.SelectionFont = DefaultFont
        ' The date string is inserted verbatim. It is never parsed or compared, so its format is
        ' only a convention that the blocks share.
        RichTextBox1.SelectedText = "   05/29/2024" & vbCr
        RichTextBox1.SelectionBullet = True


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The commas and ampersands in the model list are ordinary characters. The list is one
        ' string and is never split.
        RichTextBox1.SelectedText = " - UBC125XLT, UBC126AT, UBCD436PT, & UBCD536PT scanners support." & vbCr

        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 7.1"
        RichTextBox1.SelectionFont = DefaultFont
        ' The header and the date always share one paragraph, because the header string carries no
        ' vbCr and the date insertion supplies the line break.
        RichTextBox1.SelectedText = "   03/05/2024" & vbCr
        RichTextBox1.SelectionBullet = True


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Each description starts with " - ", so the category word and its description read as one
        ' phrase. Dropping the leading space would run the two together, because nothing else adds
        ' a separator.
        RichTextBox1.SelectedText = " - Metadata wasn't working when using Another Program Caption or the File option." & vbCr

        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        ' This release has four entries. Each follows the word-then-description pattern, and only
        ' the last one is followed by the bullet-off step.
        RichTextBox1.SelectedText = "Version 7.0"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   02/23/2024" & vbCr
        RichTextBox1.SelectionBullet = True


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - BC125AT, BCD160DN, & BCD260DN scanners support." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        ' "Changed" is 7 characters, so on this line the first 7 characters are violet and the
        ' rest use DefaultColor.
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Upgraded the Web Server built in audio player." & vbCr


        ' Blank source lines between entries insert nothing. Only SelectedText assignments add
        ' text to the control, so the empty lines in the code have no effect on screen.
        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - The Let's Encrypt function broke in the Web Server due to a change on the Let's Encrypt side." & vbCr


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - The Web Server feature was causing the program to lock up intermittently." & vbCr

        ' The bullet-off and spacer pair always comes after the release's last vbCr. Placing it
        ' before that vbCr would leave the last entry without its bullet, because the change would
        ' apply to that entry's own paragraph.
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 6.1"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   01/07/2023" & vbCr
        ' Any entry line added to a block must sit between this assignment and the block's
        ' bullet-off line, or it will be drawn without a bullet.
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server Connections tab wasn't showing the connections." & vbCr

        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        ' Blocks are independent of the version number in the header. Nothing orders or validates
        ' headers, so the visible order comes entirely from the order of these assignments.
        RichTextBox1.SelectedText = "Version 6.0"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   12/17/2022" & vbCr
        RichTextBox1.SelectionBullet = True


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server secure (https) support." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Reverse Proxy support." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - IPv6 Support." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Numbers such as 0.8 are part of the displayed text and are neither formatted nor
        ' localised.
        RichTextBox1.SelectedText = " - Low latency (0.8 second) audio player on the Web Server web page." & vbCr


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Memory leak when using the Web Server and Source Client when the mp3 Bitrate is set to 64 kbps or higher." & vbCr


        RichTextBox1.SelectionColor = AddedColor
        ' "Removed" gets the same violet as the other categories because AddedColor is the only
        ' highlight color this method defines.
        RichTextBox1.SelectedText = "Removed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Single quotes inside a double-quoted VB string need no escaping. Only double quotes must
        ' be doubled.
        RichTextBox1.SelectedText = " - 'Display & Metadata Delay' option on the Web Server web page as it's no longer needed." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        ' Here the spacer above is followed directly by this header, with no bullet or color
        ' change in between. The state left by the previous block's last two lines is exactly what
        ' this header needs.
        RichTextBox1.SelectedText = "Version 5.0"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   04/03/2021" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server secure (https) support with a 'Get a Let's Encrypt Certificate' function." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' A long description is still one paragraph. It contains no vbCr until the end, so it gets
        ' exactly one bullet however many screen lines it wraps across.
        RichTextBox1.SelectedText = " - BCD536HP & SDS200 LAN - Option 'Show Popup Message if Detected Loss of LAN Audio After 30 Seconds'. Option to turn on & off located in the URL Setup dialog window." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - BCD536HP & SDS200 LAN - Option 'Restart Scanner Upon Loss of LAN Audio After 5 Minutes'. Option located in the URL Setup dialog window." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' %SI is shown literally. This method performs no placeholder substitution on any string.
        RichTextBox1.SelectedText = " - Custom Formatter %SI-Site Name to the BCDx36HP & SDSx00 scanner types." & vbCr


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Web page Audio Player status indicator." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - RadioFeed now targets the .NET Framework 4.8. Runs on Win 7 SP1 and above." & vbCr

        ' "Fixed" after "Changed" within one release shows that entries are not grouped by
        ' category. They appear in the order they are written.
        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - BCD536HP & SDS200 LAN - Latency increased over time when using the Loopback function." & vbCr
        ' Whether or not a blank source line separates this from the last entry, only the order of
        ' assignments decides the result.
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 4.6"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   05/18/2020" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The same description also appears in another release further down. Nothing checks for
        ' duplicate lines, so each block writes exactly what it contains.
        RichTextBox1.SelectedText = " - Source Client - Current Listeners count." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server HTML5 Audio Player wasn't working correctly." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Removed the burst buffer to reduce latency." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 4.5"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   09/02/2019" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Audio MP3 encoding was producing intermittent audio corruption. Affected the Recorder, Web Server, Source Client, & RSOIP." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - PowerShell Scripting was starting program with errors." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' A description can mention another release's version as plain text. It is not tied to the
        ' header strings in any way.
        RichTextBox1.SelectedText = " - Web Server Serve Folders & Files broke in version 4.4." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 4.4"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   08/17/2019" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' One-entry blocks like this one still go through all five steps: header, font, date,
        ' bullet on, then entry. Dropping any step changes the formatting of what follows.
        RichTextBox1.SelectedText = " - Source Client was intermittently disconnecting from the server when using the BCD536HP Wi-Fi and SDS200 LAN." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 4.3"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   08/11/2019" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Support for SDS100, SDS200, SDS100E, SDS200E, UBCD3600XLT, & USDS100 scanners." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The file name in the string is only displayed. This method never touches the file
        ' system.
        RichTextBox1.SelectedText = " - Web Server - Now can add HTML, JavaScript, & Styles using the Web_Server_User_HTML.htm file." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - HTML Head Title text box so the web browser tab or title area will show customized text." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client Current Listeners stopped working when connected to Broadcastify." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client wasn't reconnecting with the Auto Reconnect option on." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        ' From here on, blocks have no blank source line before the header, which has no visible
        ' effect. The spacer paragraph comes from the vbCr on the line above, not from source
        ' layout.
        RichTextBox1.SelectedText = "Version 4.2"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   07/30/2017" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Metadata File Option to read all lines, 1st line, & last line." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client Stream Name text box wasn't showing when set to Broadcastify." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' "15 db" is text only. No unit or numeric handling happens here.
        RichTextBox1.SelectedText = " - BCD536HP Wi-Fi Audio Gain 15 db wasn't consistent." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 4.1"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   05/15/2017" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server Metadata Delay setting was changing the Delay on all Web Browser instances." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Edge and IE browsers cosmetic problem." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client intermittent disconnects." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' This last entry's vbCr, followed by the bullet switch and the spacer, gives the same
        ' three-paragraph ending that every block uses.
        RichTextBox1.SelectedText = " - Source Client Auto Reconnect wasn't working if connection was lost." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 4.0"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   11/27/2016" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The caret has just left a bulleted header-free paragraph, so this entry and the rest of
        ' the block inherit the bullet set a few lines above without setting it again.
        RichTextBox1.SelectedText = " - Separate Broadcast Lockout files for the Source Client and Web Server features." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - BCD536HP and BCD436HP Option to display trunking system names." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server Metadata Delay option on the web page." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        ' "Changed" sits between "Added" and "Fixed" entries. The color switch is the same for
        ' every category, so mixing them needs no extra steps.
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server Update Interval option moved to the web page." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Metadata Frequency wasn't showing when the scanner type set to BCDx36HP scanners." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 3.9"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   10/18/2016" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' Every entry's description begins in DefaultColor because the category color was reset on
        ' the line above. Text that needs violet must be inserted only between a color change to
        ' AddedColor and the reset.
        RichTextBox1.SelectedText = " - Color Options - Now with more colors." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client and Web Server Metadata now has a 'Remove From Metadata' text option." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Frequency in the Web Server and Source Client Metadata wasn't showing when using Uniden DMA scanners." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Descriptions can be long. The control's text length grows with each insertion, and
        ' nothing here truncates or limits a string.
        RichTextBox1.SelectedText = " - Web Server - Using built in HTML5 Audio Player was causing erroneous Client Connections grid entries." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - BCD536HP WiFi audio automatic restart wasn't working." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 3.8"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   09/19/2016" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Show Passwords In The Clear option - Source Client and Web Server." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' Quoted option names use single quotes, which show as written. Doubled double quotes are
        ' used only where a double quote must appear.
        RichTextBox1.SelectedText = " - An option 'Wait For Internet Connection' when the program starts if the Source Client or Web Server is set to automatically start." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client 'Auto Connect' wasn't always automatically reconnecting." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 3.7"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   05/17/2016" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Option to always serve the Stream Description box or only serve when logged in with the audio stream password." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' %H is shown literally, since placeholders are not expanded here.
        RichTextBox1.SelectedText = " - %H Custom Formatter 24 hour format." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Clear Serve Folder Location button." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The two spaces after the full stop are kept as written, and the doubled quotes around
        ' the section name each become one quote character.
        RichTextBox1.SelectedText = " - Web Server - Password Logic.  See the RadioFeed Setup Instructions ""Web Server Password Logic"" section for an explanation." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - HTML Audio Player wasn't working if audio stream password protected." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 3.6"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   04/17/2016" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - HTML5 audio player embedded in web page." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The bitrate list is one string. Its commas are display punctuation and are never parsed.
        RichTextBox1.SelectedText = " - Audio - MP3 Bitrates of 56, 64, 80, 96." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Broadcast Lockout file for the Web Server & Source Client now can specify system for TGID lookup." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Button to view the application and data folders located in the Test & Extras tab." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The doubled quotes wrap the specifier, so on screen it shows as %U2 = UID After Lookup
        ' inside one pair of quotes.
        RichTextBox1.SelectedText = " - Custom Specifier ""%U2 = UID After Lookup""." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Two quoted phrases share one string. Each doubled pair becomes one quote character, so
        ' four quote characters appear on screen in total.
        RichTextBox1.SelectedText = " - Custom Specifier ""%U = UID"" changed to ""%U1 = UID Before Lookup""." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 3.5"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   11/28/2015" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' A block may list "Fixed" before "Added". The code keeps whatever order the assignments
        ' are written in and never sorts entries.
        RichTextBox1.SelectedText = " - Web Server - Home Page entry wasn't showing up on the web page." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Serve Folder button wasn't working." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client - SHOUTcast v2 support multiple streams." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        ' "Monitoring" is colored the same as every other category. Whatever string is placed
        ' between the two color assignments is highlighted, so the word itself needs no
        ' registration anywhere.
        RichTextBox1.SelectedText = "Monitoring"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Memory leak fixed." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 3.4"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   09/30/2015" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Serial Port - Win 10 broke the serial port in some cases." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' "8000 -> 22050" is display text. The arrow is just two ordinary characters.
        RichTextBox1.SelectedText = " - Resampling of MP3 audio.  Required for streaming to Broadcastify.  WiFi audio will resample 8000 -> 22050 Samples Per Second." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 3.3"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   06/28/2015" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Intermittant BCD536HP Wi-Fi audio wasn't reconnecting." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - XT Series Scanners - UID's logging was truncated to the 7th digit." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The doubled quotes produce the quotation marks around the link name. A single quote mark
        ' here would end the string literal instead.
        RichTextBox1.SelectedText = " - Web Server.  If audio stream is password protected then the ""Listen Live"" link wasn't showing." & vbCr


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client not connecting to SHOUTcast servers." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' An "Added" entry last in a block is treated exactly like any other last entry: the
        ' bullet-off step follows its vbCr.
        RichTextBox1.SelectedText = " - BCDx36HP scanners - GSI protocol command which allows commas in text tags." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 3.2"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   05/25/2015" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - BCD536HP - Wi-Fi Audio and Data." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Model names in descriptions are free text and are not checked against any list of
        ' supported devices.
        RichTextBox1.SelectedText = " - BCD546HP and BCD436HP - UID Text Tags wasn't working." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client wasn't connecting to SHOUTcast servers." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 3.1"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   03/15/2015" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Scanners Text Tag Support - BCD325P2, BCD996P2." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' This description holds two sentences but no vbCr, so it stays a single bulleted entry.
        RichTextBox1.SelectedText = " - Web Server - When serving Folders & Files, the file names now are sorted in alphabetical order within the program.  Before, the file names came as is from the OS." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - BCT8, BC898T, PRO2052 scanner support." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 3.0"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   02/15/2015" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Scanners Text Tag Support - PRO652, PRO668, PSR800, WS1040, WS1065, WS1080." & vbCr


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' Entries written after one another in the same block keep the bullet without repeating
        ' SelectionBullet = True, because each vbCr carries the paragraph format forward.
        RichTextBox1.SelectedText = " - Serial Port Auto Detect ports and scanners connected." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Performance graphs located in the Test tab." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - UID logging for the BCD536HP was showing erroneous characters." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Identical description text appears in an earlier-written block as well. Repeated wording
        ' has no effect on formatting or order.
        RichTextBox1.SelectedText = " - Scanners Text Tag Support - PRO18 & PRO107." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 2.8"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   03/16/2014" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Audio meters options." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Audio Loopback option setting retained when RadioFeed loads." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        ' "Improved" is another category word. There is no fixed list of allowed words, so a new
        ' one only needs a new string in this position.
        RichTextBox1.SelectedText = "Improved"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Audio meters changed from peak to RMS average values." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Inside a string literal, # is an ordinary character, and the doubled quotes around it
        ' show as one pair of quotes.
        RichTextBox1.SelectedText = " - Web Server - If a ""#"" character was in the file name then file wouldn't server." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 2.7"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   02/09/2014" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Broadcastify My Feed button.  Click to see your feed details on the Broadcastify web site." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The comparison in this description is text only and does not affect how ports are
        ' handled anywhere in this method.
        RichTextBox1.SelectedText = " - Comm. ports higher then 9 wasn't opening." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 2.6"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   02/08/2014" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Scanners Text Tag Support - BCD536HP, BCD436HP, & BC346XTC." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' Slashes and commas in this long description are plain characters. It is one insertion
        ' followed by one paragraph break.
        RichTextBox1.SelectedText = " - Program Title/ Caption - Now can display info in the Caption area using a Custom Formatter such as Scanner Type, Directory, Time, Frequency, Channel Name, etc." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Improved"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Changed option for automatically connecting the Source Client & starting the Web Server when program loads." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Improved"
        RichTextBox1.SelectionColor = DefaultColor
        ' Each entry leaves the caret in DefaultColor, so the spacer that follows is not colored
        ' even though the block's category words are.
        RichTextBox1.SelectedText = " - Changed the RS-232 Serial Port .Net framework control to my own as it was causing high CPU cycles for a few users." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 2.5"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   05/30/2013" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' A block with a single "Fixed" entry needs the same closing pair as larger blocks, or the
        ' next header would be bulleted.
        RichTextBox1.SelectedText = " - Source Client - Current Listeners count." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 2.4"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   03/24/2013" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Scanners Text Tag Support - BCT8, BC898T, & PRO2052." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The slash in this description is literal. Descriptions can contain any character except
        ' an unescaped double quote.
        RichTextBox1.SelectedText = " - Text Tags - Digital channels text tags on the RS/GRE scanners." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 2.3"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   02/24/2013" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Improved the Spectrum Analyzer display and performance." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The numbers in this description are display text only and are not used as a frequency
        ' anywhere in this method.
        RichTextBox1.SelectedText = " - Notch filter - Perfect for filtering out the 50/60 Hz AC hum or any undesired frequency.  The Notch Filter button is located in the Audio tab." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Scanners Text Tag Support - PSR310 & PSR410." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 2.2"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   10/14/2012" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' Every sentence of a multi-sentence description is inserted by one assignment, so the
        ' whole entry shares the single DefaultColor run that starts after the category word.
        RichTextBox1.SelectedText = " - Scanner Text Tag Support - HomePatrol.  Requires the HomePatrol Extreme upgrade for the serial communications feature." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Now can change the stream name part of the URL." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' %20 and + appear literally. This is display text, so no URL encoding or decoding
        ' happens.
        RichTextBox1.SelectedText = " - Web Server - Now any media player can play a password protected audio stream.  Put the password in after the URL stream name followed by space, %20, or +." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Web page automatic update interval option.  Updates parameter page, current listeners, peak listeners, and client connections(administration page)." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - User customization of the web server page by editing the style.css file." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' Nine entries follow in this block. Each one repeats the four-line pattern, and only the
        ' ninth is followed by the bullet-off step.
        RichTextBox1.SelectedText = " - Web Server - Administrator password & administration page.  At the moment, only shows the client connections." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Better looking HTTP error messages." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Web page link showing a list of parameters that can be retrieved by external programs." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web server - Display metadata in RealPlayer using a workaround due to a RealPlayer bug." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Burst buffer for eliminating buffering when media players start to playback." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The doubled quotes in this line show one pair of quotes around the link name on screen.
        RichTextBox1.SelectedText = " - Web Server - On Win XP under certain conditions, port number in the ""Listen Live"" link wasn't included." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 2.1"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   12/12/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Audio Scopes - Added mode to turn off scopes with a double click." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Two "Changed" entries in a row each need their own color switch, because the reset to
        ' DefaultColor after the first one removes the violet.
        RichTextBox1.SelectedText = " - Source Client - Stream to Broadcastify now can change the stream name." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client - Current listeners wasn't showing with Shoutcast version 2 servers." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 2.0"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   12/09/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Audio scopes.  Double click to change mode." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Password protect audio stream option." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Broadcast Lock Out indicator." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The same list of models appears in several blocks. Each block writes its own copy, and
        ' the blocks share no strings.
        RichTextBox1.SelectedText = " - Text Tags - Digital channels text tags on the PRO106, PRO197, PSR500, & PSR600." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.14"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   10/01/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The question mark inside the doubled quotes is shown as a quoted character.
        RichTextBox1.SelectedText = " - Web Server - Enter in ""?"" after URL shows variables and parameters." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Minimized notification area balloon style text tags." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Web Page cosmetics." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' A block's last entry decides where its bullet run ends. Adding an entry after this line
        ' but before the bullet-off step extends the run.
        RichTextBox1.SelectedText = " - Program maximized when program closed would not position correctly when program loads." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.13"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   08/07/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' From this point on, the blocks reach the oldest releases. They follow the same pattern,
        ' and nothing marks the boundary between them.
        RichTextBox1.SelectedText = " - Web Server - Added connection grid showing connected media players." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Text tags on the PRO106, PRO197, PSR500, & PSR600." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.12"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   07/25/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Scanners Text Tag Support - PRO18 & PRO107." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' A short description such as this one still needs the leading " - " written inside the
        ' string, because no separator is added automatically.
        RichTextBox1.SelectedText = " - XT Models - UID was flashing." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.11"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   07/12/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Test tab with a few extras such as a tone generator, loopback control, and display scanner data." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Descriptions of different releases can overlap in wording. Only the header above them
        ' shows which release they belong to.
        RichTextBox1.SelectedText = " - Text tags on the PRO106, PRO197, PSR500, & PSR600 not in sync with the audio." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.10"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   06/28/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' This block has one entry, so its bullet is on for exactly one paragraph.
        RichTextBox1.SelectedText = " - Text tags was lagging the audio." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.9"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   06/23/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' Descriptions are displayed with their spelling exactly as written, since the control
        ' does no checking.
        RichTextBox1.SelectedText = " - Metatadata in the program caption/title area option." & vbCr


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Text tags on the PRO106, PRO197, PSR500, & PSR600." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.8"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   06/01/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client / Web Server - Broadcast lockout frequencies and talk group ID's option." & vbCr


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client - Current listener count." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        ' This header and the next carry the same date string. Blocks are not required to have
        ' unique dates or headers.
        RichTextBox1.SelectedText = "Version 1.7"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   03/13/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client - Shoutcast servers current listeners count wasn't reporting." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.6"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   03/13/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' Long single-sentence descriptions are one insertion each, so the whole sentence shares
        ' one color run after the category word.
        RichTextBox1.SelectedText = " - Source Client - Wasn't sending stream name to the Broadcastify server effecting the way the stream name was appearing in the media player." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client - Possible disconnects caused by retrieving the current listeners count under certain conditions." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.5"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   02/21/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' An "Added" entry followed by "Fixed" entries keeps the bullet throughout, because
        ' nothing turns it off until the block's end.
        RichTextBox1.SelectedText = " - Check For Newer Versions option." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Source Client - Possible garbled audio condition if Broadcastify server type selected and stereo selected." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Non DMA Scanners - Text tags had extra spaces." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.4"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   01/30/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        ' The model list is one string, and its ampersand is literal text.
        RichTextBox1.SelectedText = " - Scanners Text Tag Support - PRO106, PRO197, PSR500, & PSR600." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.3"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   01/25/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Added"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Web Server - Shows the local and outside IP addresses." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The full stop inside the description does not end the paragraph. Only vbCr does.
        RichTextBox1.SelectedText = " - Broadcastify Auto Configure only way to configure.  Manual method no longer permitted to prevent mis-configurations." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        RichTextBox1.SelectedText = "Version 1.2"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   01/23/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        ' "16(Mono) / 32(Stereo) kbps" is display text. No values are set here.
        RichTextBox1.SelectedText = " - Selecting Broadcastify server type in the Source Client locks the Samples Per Second at 22050 and MP3 Bitrate at 16(Mono) / 32(Stereo) kbps." & vbCr

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        RichTextBox1.SelectedText = " - Broadcastify Auto Configure in the Source Cient can now pick feed by description instead of mount if running multiple feeds." & vbCr


        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Fixed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The doubled quotes around the folder name show one pair of quotes on screen.
        RichTextBox1.SelectedText = " - Win 7 not writing the configuration and log files if installed in the ""Program Files (x86)"" folder." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr


        RichTextBox1.SelectedText = "Version 1.1"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   01/17/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        RichTextBox1.SelectedText = "Changed"
        RichTextBox1.SelectionColor = DefaultColor
        ' The oldest releases come last because they are written last. The control shows the
        ' blocks top to bottom in call order.
        RichTextBox1.SelectedText = " - RadioFeed now targets the Microsoft .NET 2.0 Framework instead of 4.0." & vbCr
        RichTextBox1.SelectionBullet = False
        RichTextBox1.SelectedText = vbCr

        ' This is the final release block. It differs from the others by having one entry with no
        ' description.
        RichTextBox1.SelectedText = "Version 1.0"
        RichTextBox1.SelectionFont = DefaultFont
        RichTextBox1.SelectedText = "   01/17/2011" & vbCr
        RichTextBox1.SelectionBullet = True

        RichTextBox1.SelectionColor = AddedColor
        ' "Initial Release" takes the category color, but no description string follows it.
        RichTextBox1.SelectedText = "Initial Release"
        ' The color is restored before the line break, so the paragraph mark and anything inserted
        ' after this method returns use DefaultColor rather than violet.
        RichTextBox1.SelectionColor = DefaultColor
        ' This vbCr ends the single entry and opens an empty bulleted paragraph, which the next
        ' line turns off.
        RichTextBox1.SelectedText = vbCr
        RichTextBox1.SelectionBullet = False
        ' The final spacer leaves the caret on a new unbulleted paragraph in DefaultColor and
        ' DefaultFont. Any text added to the control after this method starts from that state.
        RichTextBox1.SelectedText = vbCr


        ' The Font built at the top is the only disposable object this method creates. It is
        ' released after the last insertion, because every block assigns it to SelectionFont.
        DefaultFont.Dispose()

    End Sub


#End Region

End Class
