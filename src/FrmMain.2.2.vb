' Fills the main form's rich text box with a formatted release history, checks a remote
' comma-separated record for a newer release, posts a usage record, tears the form down in a fixed
' order when it closes, and seeds a lockout text file if none exists. The history is built by
' inserting text at the caret and switching the selection's formatting between inserts, so the
' order of property assignments decides how each piece looks. The update check and the usage
' report both embed the literal release number 2.7, the same number that heads the history.
' Closing can be cancelled before any teardown begins. Once teardown starts, each step still runs
' even if an earlier one fails. The two watcher fields declared here are touched only at close,
' where their Changed and Deleted handlers are detached.
Imports System.IO
Imports System.Management
Imports ProScan

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Watcher whose Changed and Deleted events go to UIDLookupFileChanged; the form detaches both
    ''' handlers in FormClosing when the watcher exists.
    ''' </summary>
    Private fwatcher2 As FileSystemWatcher
    ''' <summary>
    ''' Watcher whose Changed and Deleted events go to ChannelLookupFileChanged; it is detached in
    ''' FormClosing the same way as fwatcher2.
    ''' </summary>
    Private fwatcher3 As FileSystemWatcher

    ''' <summary>
    ''' Appends the history at RichTextBox1's current caret. Each SelectedText assignment replaces
    ''' the selection with the new text and leaves the caret after it, so any Selection property set
    ''' between inserts applies to the text inserted next. Every release follows one pattern: a
    ''' title at indent 0, a date, bulleted items at indent 10 (a violet label, then the description
    ''' in the starting colour), then bullets off and an empty paragraph. New releases are added by
    ''' copying that block at the top of the chosen Case.
    ''' </summary>
    Private Sub WriteVersionHistory()

        ' Regular-style copy of whatever font is at the caret when the method starts. Once it is
        ' assigned to the selection, nothing sets a different font again, so all later text, later
        ' titles included, is regular.
        Dim DefaultFont As Font = New Font(RichTextBox1.SelectionFont, FontStyle.Regular)
        ' Captured before any colour change, so descriptions can switch back from the label colour
        ' to the box's starting colour rather than a fixed one.
        Dim DefaultColor As Color = RichTextBox1.SelectionColor
        Dim ColorLabel As Color = Color.DarkViolet

        ' Gap in pixels between each bullet glyph and its text; it applies to every bulleted
        ' paragraph written below.
        RichTextBox1.BulletIndent = 10

        ' The constant selector chooses which of the two complete histories below is written. With
        ' 2 it is the multi-release list.
        Select Case 2

            Case 2

                ' Titles sit flush left. Each later release repeats this reset because the bullets
                ' of the release before it leave the indent at 10.
                RichTextBox1.SelectionIndent = 0
                ' The title is inserted before the font switch, so in this first release only the
                ' title keeps the caret's starting font.
                RichTextBox1.SelectedText = "Version 2.7"
                RichTextBox1.SelectionFont = DefaultFont
                ' The date shares the title's paragraph. vbCr ends that paragraph before bullets
                ' are turned on, so the title line itself is never bulleted.
                RichTextBox1.SelectedText = "   02/09/2014" & vbCr
                ' Bullet and indent are set before the first item so both apply to the paragraph
                ' about to be inserted.
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                ' The label colour is set just before the label word and restored right after it,
                ' so only that one word is violet and the rest of the item keeps the starting
                ' colour.
                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                ' Each item ends with vbCr, which makes it its own bulleted paragraph. The next
                ' label therefore starts a fresh bullet.
                RichTextBox1.SelectedText = " - Broadcastify My Feed button.  Click to see your feed details on the Broadcastify web site." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Comm. ports higher then 9 wasn't opening." & vbCr

                ' Bullets go off before the lone vbCr, giving an unbulleted blank line between
                ' releases.
                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERION 2.6
                RichTextBox1.SelectionIndent = 0
                ' Same title, date, items and blank-line sequence as the first release. Here the
                ' title is already in the regular font, because SelectionFont still holds
                ' DefaultFont.
                RichTextBox1.SelectedText = "Version 2.6"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   02/08/2014" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Scanners Text Tag Support - BCD536HP, BCD436HP, & BC346XTC." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Program Title/ Caption - Now can display info in the Caption area using a Custom Formatter such as Scanner Type, Directory, Time, Frequency, Channel Name, etc." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                ' Label words are plain literals coloured the same way. Besides Added, Fixed and
                ' Changed, this one reads Improved, and any new word works without other changes.
                RichTextBox1.SelectedText = "Improved"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Changed option for automatically connecting the Source Client & starting the Web Server when program loads." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Improved"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Changed the RS-232 Serial Port .Net framework control to my own as it was causing high CPU cycles for a few users." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr

                'VERSION 2.5
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 2.5"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   05/30/2013" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                ' A release may carry a single item. The bullet on/off pair still wraps it, so the
                ' blank line that follows stays unbulleted.
                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Source Client - Current Listeners count." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 2.4
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 2.4"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   03/24/2013" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Scanners Text Tag Support - BCT8, BC898T, & PRO-2052." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Text Tags - Digital channels text tags on the RS/GRE scanners." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 2.3
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 2.3"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   02/24/2013" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Improved the Spectrum Analyzer display and performance." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Notch filter - Perfect for filtering out the 50/60 Hz AC hum or any undesired frequency.  The Notch Filter button is located in the Audio tab." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Scanners Text Tag Support - PSR-310 & PSR-410." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 2.2
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 2.2"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   10/14/2012" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                ' The longest run of items in one bullet block. Adding an item means inserting the
                ' four-statement label/colour/text group before the bullet-off line, keeping the
                ' colour reset so the following description is not violet.
                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Scanner Text Tag Support - HomePatrol.  Requires the HomePatrol Extreme upgrade for the serial communications feature." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Now can change the stream name part of the URL." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Now any media player can play a password protected audio stream.  Put the password in after the URL stream name followed by space, %20, or +." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Web page automatic update interval option.  Updates parameter page, current listeners, peak listeners, and client connections(administration page)." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - User customization of the web server page by editing the style.css file." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Administrator password & administration page.  At the moment, only shows the client connections." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Better looking HTTP error messages." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Web page link showing a list of parameters that can be retrieved by external programs." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web server - Display metadata in RealPlayer using a workaround due to a RealPlayer bug." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Burst buffer for eliminating buffering when media players start to playback." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                ' Doubled quotes inside a Visual Basic string literal produce one quote character,
                ' so the box shows the link name in quotes.
                RichTextBox1.SelectedText = " - Web Server - On Win XP under certain conditions, port number in the ""Listen Live"" link wasn't included." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr

                'VERSION 2.1
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 2.1"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   12/12/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Audio Scopes - Added mode to turn off scopes with a double click." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                ' The Changed label is coloured exactly like Added and Fixed; only the literal
                ' differs.
                RichTextBox1.SelectedText = "Changed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Source Client - Stream to Broadcastify now can change the stream name." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Changed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Source Client - Current listeners wasn't showing with Shoutcast version 2 servers." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr

                'VERSION 2.0
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 2.0"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   12/09/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Audio scopes.  Double click to change mode." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Password protect audio stream option." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Broadcast Lock Out indicator." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Text Tags - Digital channels text tags on the PRO-106, PRO-197, PSR-500, & PSR-600." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.14
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.14"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   10/01/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Enter in ""?"" after URL shows variables and parameters." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Minimized notification area balloon style text tags." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Changed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Web Page cosmetics." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Program maximized when program closed would not position correctly when program loads." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.13
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.13"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   08/07/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Added connection grid showing connected media players." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Text tags on the PRO-106, PRO-197, PSR-500, & PSR-600." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr

                'VERSION 1.12
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.12"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   07/25/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Scanners Text Tag Support - PRO-18 & PRO-107." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - XT Models - UID was flashing." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.11
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.11"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   07/12/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Test tab with a few extras such as a tone generator, loopback control, and display scanner data." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Text tags on the PRO-106, PRO-197, PSR-500, & PSR-600 not in sync with the audio." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.10
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.10"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   06/28/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Text tags was lagging the audio." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.9
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.9"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   06/23/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Metatadata in the program caption/title area option." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Text tags on the PRO-106, PRO-197, PSR-500, & PSR-600." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.8
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.8"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   06/01/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Source Client / Web Server - Broadcast lockout frequencies and talk group ID's option." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Source Client - Current listener count." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.7
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.7"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   03/13/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Source Client - Shoutcast servers current listeners count wasn't reporting." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.6
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.6"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   03/13/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Source Client - Wasn't sending stream name to the Broadcastify server effecting the way the stream name was appearing in the media player." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Source Client - Possible disconnects caused by retrieving the current listeners count under certain conditions." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr

                'VERSION 1.5
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.5"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   02/21/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Check For Newer Versions option." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Source Client - Possible garbled audio condition if Broadcastify server type selected and stereo selected." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Non DMA Scanners - Text tags had extra spaces." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.4
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.4"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   01/30/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Scanners Text Tag Support - PRO-106, PRO-197, PSR-500, & PSR-600." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.3
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.3"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   01/25/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Added"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Web Server - Shows the local and outside IP addresses." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Changed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Broadcastify Auto Configure only way to configure.  Manual method no longer permitted to prevent mis-configurations." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.2
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.2"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   01/23/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Changed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Selecting Broadcastify server type in the Source Client locks the Samples Per Second at 22050 and MP3 Bitrate at 16(Mono) / 32(Stereo) kbps." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Changed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Broadcastify Auto Configure in the Source Cient can now pick feed by description instead of mount if running multiple feeds." & vbCr

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Fixed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - Win 7 not writing the configuration and log files if installed in the ""Program Files (x86)"" folder." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr

                'VERSION 1.1
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.1"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   01/17/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Changed"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = " - RadioFeed now targets the Microsoft .NET 2.0 Framework instead of 4.0." & vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr


                'VERSION 1.0
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.0"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   01/17/2011" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                ' This item has only its label, with no " - " description. The vbCr on its own
                ' closes the bulleted paragraph.
                RichTextBox1.SelectedText = "Initial Release"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr

                ' Visual Basic cases never fall through, so control leaves the Select here either
                ' way.
                Exit Select


            ' A separate one-release history built with the same formatting steps. It is written
            ' only when the selector equals 3.
            Case 3

                'VERSION 1.0
                RichTextBox1.SelectionIndent = 0
                RichTextBox1.SelectedText = "Version 1.0"
                RichTextBox1.SelectionFont = DefaultFont
                RichTextBox1.SelectedText = "   05/01/2014" & vbCr
                RichTextBox1.SelectionBullet = True
                RichTextBox1.SelectionIndent = 10

                RichTextBox1.SelectionColor = ColorLabel
                RichTextBox1.SelectedText = "Initial Release"
                RichTextBox1.SelectionColor = DefaultColor
                RichTextBox1.SelectedText = vbCr

                RichTextBox1.SelectionBullet = False
                RichTextBox1.SelectedText = vbCr

                Exit Select

        End Select


    End Sub

    ''' <summary>
    ''' Downloads a comma-separated record from Helper.URL10. If NewerVersion reports that the
    ''' record's third field is newer than 2.7, it downloads a second string from Helper.URL11 with
    ''' the action=rf query and hands it to UpdateGUI tagged ThreadGUI.UpdateVersion.
    ''' </summary>
    Private Sub GetCurrentVersion()

        Dim strTmp As String
        ' Static, so the flag keeps its value between calls. It marks a check as in progress.
        Static GettingCurrentVersion As Boolean = False

        ' Returns at once while a check is running, so an overlapping call does no second
        ' download.
        If GettingCurrentVersion = True Then
            Exit Sub
        End If

        GettingCurrentVersion = True

        strTmp = General.HttpDownloadString(Helper.URL10, Nothing)

        ' Example: a reply "a,b,2.8" splits into three fields, and VerList(2) is "2.8".
        Dim VerList As String() = strTmp.Split(New Char() {","c})

        ' A reply with fewer than three fields is ignored; for example, one with no commas gives a
        ' single field and nothing further happens.
        If Not VerList Is Nothing AndAlso VerList.Length > 2 Then
            ' The local release number is the literal 2.7, matching the newest history title and
            ' the version field in WriteUsage, so all three change together.
            If NewerVersion("2.7", VerList(2)) = True Then
                ' The action=rf query value is the same one WriteUsage appends to its own address.
                UpdateGUI(ThreadGUI.UpdateVersion, HttpDownloadString(Helper.URL11 & "?action=rf", Nothing))
            End If
        End If

        ' Clears the guard so the next call can check again.
        GettingCurrentVersion = False

    End Sub

    ''' <summary>
    ''' Posts one userdata record to Helper.ROOT_AUTHORITY with action=rf, made of the hardware
    ''' signature, the OS version string and version=2.7, joined by commas. Commas are removed from
    ''' the two variable parts so each stays one field. For example, a signature "AB,CD" is sent as
    ''' "ABCD", giving userdata=ABCD,&lt;os text&gt;,version=2.7.
    ''' </summary>
    Private Sub WriteUsage(ByVal RegName1 As Object)

        HTTPUploadString(Helper.ROOT_AUTHORITY & "?action=rf", "userdata=" &
                         HardwareSigniture.Replace(",", String.Empty) & "," & Environment.OSVersion.VersionString.Replace(",", String.Empty) & ",version=2.7")

    End Sub


    Private Sub FrmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Any statement that fails is skipped and execution goes on with the next one, so a fault
        ' in one teardown step neither stops the rest nor blocks the close.
        On Error Resume Next

        ' Confirmation is asked only when CheckBox11 is ticked and at least one of SourceClient1
        ' or WebServer1 is not Nothing. Otherwise closing goes straight to teardown.
        If CheckBox11.Checked Then

            If Not SourceClient1 Is Nothing OrElse Not WebServer1 Is Nothing Then

                ' The prompt gets one line per running component. With both present it reads
                ' "Source Client Running", "Web Server Running", a blank line, then the close
                ' question.
                Dim Tmp1 As String = String.Empty

                If Not SourceClient1 Is Nothing Then
                    Tmp1 += "Source Client Running" & vbCr
                End If

                If Not WebServer1 Is Nothing Then
                    Tmp1 += "Web Server Running" & vbCr
                End If

                ' Cancel sets e.Cancel and returns before any state changes, so the form stays
                ' open with everything still running.
                If MessageBoxEx.Show(Me, Tmp1 & vbCr & "Close RadioFeed" & vbCr & vbCr & "Are You Sure?", "RadioFeed", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                    e.Cancel = True
                    Exit Sub
                End If

            End If

        End If

        ' Set only after the confirmation, so a cancelled close leaves the normal cursor.
        Me.Cursor = Cursors.WaitCursor

        ' Raised before any resource is released, so it is already set during each teardown step
        ' below.
        ProgramClosing = True

        ' Hidden first so the tray icon does not stay in the notification area after the process
        ' ends.
        NotifyIcon1.Visible = False

        ' The serial port is closed only when open, ahead of saving and the audio teardown.
        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If

        ' Configuration is saved after the serial port closes but while the audio inputs and web
        ' server objects still exist.
        WriteConfig()

        ' Each audio object is disposed and then set to Nothing, so any later Is Nothing test
        ' treats it as released.
        If Not WaveInSC Is Nothing Then
            WaveInSC.Dispose()
            WaveInSC = Nothing
        End If

        If Not WaveInWS Is Nothing Then
            WaveInWS.Dispose()
            WaveInWS = Nothing
        End If

        If Not PlaybackProcessing1 Is Nothing Then
            PlaybackProcessing1.Dispose()
            PlaybackProcessing1 = Nothing
        End If

        ' The server is stopped before it is disposed, and the field is cleared last.
        If Not WebServer1 Is Nothing Then
            WebServer1.StopServer(String.Empty)
            WebServer1.Dispose()
            WebServer1 = Nothing
        End If

        ' Detaching keeps TimerGeneralEvent from being run by the timer once shutdown has begun.
        RemoveHandler TimerGeneral.Elapsed, AddressOf TimerGeneralEvent

        ' Each watcher sends both Changed and Deleted to one handler, so both must be detached.
        ' The Is Nothing test skips watchers that were never created.
        If Not fwatcher1 Is Nothing Then
            RemoveHandler fwatcher1.Changed, AddressOf BroadcastLockoutFileChanged
            RemoveHandler fwatcher1.Deleted, AddressOf BroadcastLockoutFileChanged
        End If

        If Not fwatcher2 Is Nothing Then
            RemoveHandler fwatcher2.Changed, AddressOf UIDLookupFileChanged
            RemoveHandler fwatcher2.Deleted, AddressOf UIDLookupFileChanged
        End If

        If Not fwatcher3 Is Nothing Then
            RemoveHandler fwatcher3.Changed, AddressOf ChannelLookupFileChanged
            RemoveHandler fwatcher3.Deleted, AddressOf ChannelLookupFileChanged
        End If

    End Sub

    ''' <summary>
    ''' Writes the lockout file under AppPath only when it does not exist. An existing file is left
    ''' untouched, so entries the user added survive restarts.
    ''' </summary>
    Private Sub CreateBroadcastLockoutFile()

        If Not File.Exists(AppPath() & "Broadcast Lockout.txt") Then

            ' Every template line starts with # or is blank, so a new file holds no active entries
            ' until the user adds lines without that character. The examples in the text show a
            ' decimal frequency, a numeric talk group, a dashed ID, a value with an h suffix and a
            ' channel name.
            Dim Tmp1 As String = "# BROADCAST LOCKOUT FILE (SOURCE CLIENT & WEB SERVER)" & vbCrLf & vbCrLf &
                "# Add Frequencies, Talk Group ID's, or Channel Names not to broadcast." & vbCrLf &
                "# Don't use # pound character.  Lines starting with the pound character are comment lines and are ignored." & vbCrLf & vbCrLf &
                "# EXAMPLES:" & vbCrLf &
                "# 484.5875" & vbCrLf &
                "# 4208" & vbCrLf &
                "# 0-01-002" & vbCrLf &
                "# 11Fh" & vbCrLf &
                "# Ontario PD" & vbCrLf &
                vbCrLf

            ' WriteAllText creates the file, or overwrites it if it appeared between the Exists
            ' check and this call.
            File.WriteAllText(AppPath() & "Broadcast Lockout.txt", Tmp1)

        End If

    End Sub

End Class
