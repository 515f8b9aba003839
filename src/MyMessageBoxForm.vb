''' <summary>
''' Shows a modal message box built from this form's own controls, standing in for MessageBox.Show.
''' Show sets the icon, buttons, fonts, text and size, applies dark-mode colours when
''' Main.IsDarkMode is set, then runs ShowDialog and returns the DialogResult of the button that
''' closed it. SetDialogButtons records how many buttons are visible in VisibleButtonsCount, which
''' SetDialogSizes uses for the minimum width and the Resize handler uses to centre the buttons. The
''' mouse handlers let the user drag the window by a 27-pixel strip at its top, and the two Paint
''' handlers draw the border and the title background in Main.TitleColor. The _AlreadyShowing flag
''' is set by Show and cleared by FormClosed or by a failure, so that a second call made while the
''' dialog is open does nothing.
''' </summary>
Public Class MyMessageBoxForm
	Public Const MAX_HEIGHT_FACTOR As Double = 0.9
	Public Const MAX_WIDTH_FACTOR As Double = 0.7
	Private Const FONTNAME As String = "Arial"

	''' <summary>
	''' True from the start of Show until FormClosed fires, or until Show fails before the dialog
	''' opens.
	''' </summary>
	Private _AlreadyShowing As Boolean
	''' <summary>
	''' Number of visible buttons (1, 2 or 3), written by SetDialogButtons and read by
	''' SetDialogSizes and the Resize handler.
	''' </summary>
	Private VisibleButtonsCount As Integer

	''' <summary>
	''' Drag state: the MouseDown handler sets drag and stores the cursor's offset from the form's
	''' top-left corner in mousex and mousey, so the form keeps that offset while it moves.
	''' </summary>
	Private drag As Boolean
	Private mousex As Integer, mousey As Integer
	''' <summary>
	''' Font size in points for every element, taken from the owner's font with a minimum of 9;
	''' SetDialogSizes measures with it, so it must be set before that call.
	''' </summary>
	Private _fontsize As Single
	''' <summary>
	''' Show MessageBox centered to parent.
	''' </summary>
	''' <param name="owner">MessageBox is shown centered to the given window.</param>
	''' <param name="text">The text to display in the message box.</param>
	''' <param name="caption">The text to display in the title bar of the message box.</param>
	''' <param name="buttons">One of the MessageBoxButtons values that specifies which buttons to display in the message box.</param>
	''' <param name="icon">One of the MessageBoxIcon values that specifies which icon to display in the message box.</param>
	''' <param name="DefaultButton">One of the MessageBoxDefaultButton values that specifies the default button for the message box.</param>
	''' <returns>One of the System.Windows.Forms.DialogResult values.</returns>
	Public Shadows Function Show(ByVal owner As IWin32Window,
							ByVal text As String,
							ByVal caption As String,
							ByVal buttons As MessageBoxButtons,
							ByVal icon As MessageBoxIcon,
							ByVal DefaultButton As MessageBoxDefaultButton) As DialogResult

		' Reentry guard: a second call while this instance is showing returns DialogResult.None at
		' once. FormClosed, or a failure before the dialog shows, clears the flag so the instance can
		' be shown again.
		If _AlreadyShowing = True Then Return DialogResult.None
		' If the owner handle does not map to a Windows Forms control, Control.FromHandle gives
		' Nothing, reading .Font throws, and the Catch clears this flag.
		_AlreadyShowing = True

		Try
			'get font size use for msgbox elems

			_fontsize = Control.FromHandle(owner.Handle).Font.Size
			If _fontsize < 9.0 Then _fontsize = 9.0
			' Icon and buttons are set before SetDialogSizes because the icon step may move
			' RichTextBox1.Left and the button step sets VisibleButtonsCount, and the width
			' calculation reads both.
			SetDialogIcon(icon)
			SetDialogButtons(buttons, DefaultButton)
			Me.ShowInTaskbar = False
			Me.Font = New Font(FONTNAME, _fontsize)
			Me.Label1.Font = Me.Font
			Me.RichTextBox1.Font = Me.Font
			Me.Button1.Font = Me.Font
			Me.Button2.Font = Me.Font
			Me.Button3.Font = Me.Font
			Me.Label1.Text = caption
			' Mono's RichTextBox breaks lines only at LF.
			Me.RichTextBox1.Text = text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
			Me.StartPosition = FormStartPosition.CenterParent
			Me.TopMost = True
			SetDialogSizes(text, caption)

			' The dark-mode loop walks only the form's direct child controls; buttons with a red
			' or blue text colour get the highlight label colour, and the AcceptButton gets a
			' highlighted border.
			If Main.IsDarkMode Then
				Me.BackColor = DMColors.Control
				Me.ForeColor = DMColors.Text
				If Not String.IsNullOrEmpty(DarkMode.DMFont) Then Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
				Panel1.BackColor = Me.BackColor
				Me.RichTextBox1.BackColor = Me.BackColor
				Me.RichTextBox1.ForeColor = Me.ForeColor

				For Each ctl As Control In Me.Controls
					If TypeOf ctl Is Button Then
						Dim mbb As Button = CType(ctl, Button)
						mbb.FlatStyle = FlatStyle.Flat
						mbb.FlatAppearance.CheckedBackColor = DMColors.ButtonHighLight
						mbb.BackColor = DMColors.ControlLight
						mbb.FlatAppearance.BorderColor = If(Me.AcceptButton Is mbb, DMColors.ButtonHighLight, DMColors.ControlLight)
						If mbb.ForeColor = Color.Red OrElse mbb.ForeColor = Color.DarkRed OrElse mbb.ForeColor = Color.Blue OrElse mbb.ForeColor = Color.DarkBlue Then
							mbb.ForeColor = DMColors.Button_Lable_Highlight
						Else
							mbb.ForeColor = DMColors.Text
							If Not String.IsNullOrEmpty(DarkMode.DMFont) Then mbb.Font = New Font(DarkMode.DMFont, mbb.Font.Size)
						End If
					End If
				Next
			End If
			' Returns the DialogResult assigned to the clicked button by SetDialogButtons; the
			' flag is cleared later by FormClosed.
			Return Me.ShowDialog(owner)

		Catch ex As Exception
			_AlreadyShowing = False
		End Try

		' Reached only after an exception, so the caller gets None, as it does for a re-entrant
		' call.
		Return DialogResult.None
	End Function

	Private Sub SetDialogIcon(ByVal icon As MessageBoxIcon)
		Select Case icon
			Case MessageBoxIcon.Information
				PictureBox1.Image = SystemIcons.Information.ToBitmap
			Case MessageBoxIcon.Warning
				PictureBox1.Image = SystemIcons.Warning.ToBitmap
			Case MessageBoxIcon.Error
				PictureBox1.Image = SystemIcons.Error.ToBitmap
			Case MessageBoxIcon.Question
				PictureBox1.Image = SystemIcons.Question.ToBitmap
			Case Else
				' With no icon, the text box moves left into the icon's place, which also narrows
				' the width computed in SetDialogSizes.
				PictureBox1.Visible = False
				RichTextBox1.Left = PictureBox1.Left
		End Select
	End Sub
	Private Sub SetDialogButtons(ByVal Buttons As MessageBoxButtons, ByVal DefaultButton As MessageBoxDefaultButton)
		' All three buttons are hidden first, so a layout from an earlier call cannot stay
		' visible.
		Me.Button1.Visible = False
		Me.Button2.Visible = False
		Me.Button3.Visible = False

		Select Case Buttons
			Case MessageBoxButtons.AbortRetryIgnore
				VisibleButtonsCount = 3
				Me.Button1.Visible = True
				Me.Button1.Text = "&Abort"
				Me.Button1.DialogResult = DialogResult.Abort
				Me.Button2.Visible = True
				Me.Button2.Text = "&Retry"
				Me.Button2.DialogResult = DialogResult.Retry
				Me.Button3.Visible = True
				Me.Button3.Text = "&Ignore"
				Me.Button3.DialogResult = DialogResult.Ignore
				' For this layout Escape maps to Abort. In this and the YesNoCancel layout, a
				' DefaultButton other than Button1 to Button3 sets no AcceptButton.
				Me.CancelButton = Button1
				Select Case DefaultButton
					Case Windows.Forms.MessageBoxDefaultButton.Button1
						Me.Button1.Select()
						Me.AcceptButton = Me.Button1
					Case Windows.Forms.MessageBoxDefaultButton.Button2
						Me.Button2.Select()
						Me.AcceptButton = Me.Button2
					Case Windows.Forms.MessageBoxDefaultButton.Button3
						Me.Button3.Select()
						Me.AcceptButton = Me.Button3
				End Select
			Case MessageBoxButtons.OKCancel
				' Two-button layouts use Button2 and Button3 and leave Button1 hidden;
				' DefaultButton.Button1 selects Button2, and any other value selects Button3.
				VisibleButtonsCount = 2
				Me.Button2.Visible = True
				Me.Button2.Text = "OK"
				Me.Button2.DialogResult = DialogResult.OK
				Me.Button3.Visible = True
				Me.Button3.Text = "Cancel"
				Me.Button3.DialogResult = DialogResult.Cancel
				Me.CancelButton = Button3
				Select Case DefaultButton
					Case Windows.Forms.MessageBoxDefaultButton.Button1
						Me.Button2.Select()
						Me.AcceptButton = Me.Button2
					Case Else
						Me.Button3.Select()
						Me.AcceptButton = Me.Button3
				End Select
			Case MessageBoxButtons.RetryCancel
				VisibleButtonsCount = 2
				Me.Button2.Visible = True
				Me.Button2.Text = "&Retry"
				Me.Button2.DialogResult = DialogResult.Retry
				Me.Button3.Visible = True
				Me.Button3.Text = "Cancel"
				Me.Button3.DialogResult = DialogResult.Cancel
				Me.CancelButton = Button3
				Select Case DefaultButton
					Case Windows.Forms.MessageBoxDefaultButton.Button1
						Me.Button2.Select()
						Me.AcceptButton = Me.Button2
					Case Else
						Me.Button3.Select()
						Me.AcceptButton = Me.Button3
				End Select
			Case MessageBoxButtons.YesNo
				VisibleButtonsCount = 2
				Me.Button2.Visible = True
				Me.Button2.Text = "&Yes"
				Me.Button2.DialogResult = DialogResult.Yes
				Me.Button3.Visible = True
				Me.Button3.Text = "&No"
				Me.Button3.DialogResult = DialogResult.No
				Me.CancelButton = Button3
				Select Case DefaultButton
					Case Windows.Forms.MessageBoxDefaultButton.Button1
						Me.Button2.Select()
						Me.AcceptButton = Me.Button2
					Case Else
						Me.Button3.Select()
						Me.AcceptButton = Me.Button3
				End Select
			Case MessageBoxButtons.YesNoCancel
				VisibleButtonsCount = 3
				Me.Button1.Visible = True
				Me.Button1.Text = "&Yes"
				Me.Button1.DialogResult = DialogResult.Yes
				Me.Button2.Visible = True
				Me.Button2.Text = "&No"
				Me.Button2.DialogResult = DialogResult.No
				Me.Button3.Visible = True
				Me.Button3.Text = "Cancel"
				Me.Button3.DialogResult = DialogResult.Cancel
				Me.CancelButton = Button3
				Select Case DefaultButton
					Case Windows.Forms.MessageBoxDefaultButton.Button1
						Me.Button1.Select()
						Me.AcceptButton = Me.Button1
					Case Windows.Forms.MessageBoxDefaultButton.Button2
						Me.Button2.Select()
						Me.AcceptButton = Me.Button2
					Case Windows.Forms.MessageBoxDefaultButton.Button3
						Me.Button3.Select()
						Me.AcceptButton = Me.Button3
				End Select
			Case Else
				' OK and any unlisted MessageBoxButtons value give a single OK button that is both
				' the accept and the cancel button.
				VisibleButtonsCount = 1
				Me.Button3.Visible = True
				Me.Button3.Text = "OK"
				Me.Button3.DialogResult = DialogResult.OK
				Me.CancelButton = Button3
				Me.AcceptButton = Button3
				Me.Button3.Select()
		End Select
	End Sub

	Private Sub SetDialogSizes(ByVal text As String, caption As String)
		' Caps the form at a fraction of the screen's working area; for example, 1920x1040 times
		' 0.7 and 0.9 gives a maximum of 1344x936.
		Me.MaximumSize = New Size(Convert.ToInt32(SystemInformation.WorkingArea.Width * GetCorrectedWorkingAreaFactor(MAX_WIDTH_FACTOR)), Convert.ToInt32(SystemInformation.WorkingArea.Height * GetCorrectedWorkingAreaFactor(MAX_HEIGHT_FACTOR)))

		' CRLF becomes CR before the split so each Windows line break counts as one line: "a" &
		' vbCrLf & "b" splits into two lines, not three.
		text = text.Replace(vbCrLf, vbCr)

		Dim lines As String() = text.Split(New String() {vbCr, vbLf}, StringSplitOptions.None)
		If lines Is Nothing Then Return

		Dim sizeWidth As Integer = 0
		Dim sizeHeight As Integer = 0
		Dim captionSizeWidth As Integer = 0
		Dim measureFont As New Font(FONTNAME, _fontsize)

		For Each line As String In lines
			' TextRenderer can't handle tabs - so replace them by spaces
			line = line.Replace(vbTab, "      ")

			' Gets the size required for displaying the line
			sizeWidth = TextRenderer.MeasureText(line, measureFont).Width
			' sizeHeight keeps the widest line width seen so far, not a height.
			If sizeWidth > sizeHeight Then sizeHeight = sizeWidth
		Next
		' Gets the size required for displaying the caption
		captionSizeWidth = TextRenderer.MeasureText(caption, measureFont).Width

		' Example: with RichTextBox1.Left at 60 and a widest line of 300 px, widthText is 60 + 300
		' + 31 = 391, unless the caption is wider.
		Dim widthText As Integer = Math.Max(Me.RichTextBox1.Left + sizeHeight + 15 + 16, captionSizeWidth)
		' Example: with Button1 75 px wide and three buttons, (75 + 30) * 3 = 315, so the form is
		' at least that wide.
		Dim widthButtons As Integer = (Me.Button1.Width + 30) * Me.VisibleButtonsCount

		Dim width As Integer = Math.Max(widthText, widthButtons)

		' Height allows one "A" line height per line, so a message of 5 lines at a line height of
		' 15 px adds 75 px below RichTextBox1.Top.
		Dim height As Integer = Me.RichTextBox1.Top + TextRenderer.MeasureText("A", measureFont).Height * (lines.Length) + Me.Button1.Height + 40
		measureFont.Dispose()

		Me.Size = New Size(width, height)
	End Sub
	Private Sub MyMessageBoxForm_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
		' Buttons are placed around the form's horizontal middle. With a width of 400 and 75-px
		' buttons, two buttons sit at 116 and 210; with three, CInt(37.5) rounds to 38, giving 77,
		' 162 and 247.
		Dim middle As Integer = CInt(Me.Width / 2)

		Select Case Me.VisibleButtonsCount
			Case 1
				Me.Button3.Left = (middle - CInt(Me.Button3.Width / 2))
			Case 2
				Me.Button2.Left = (middle - Me.Button2.Width + 1) - 10
				Me.Button3.Left = middle + 10
			Case 3
				Me.Button2.Left = (middle - CInt(Me.Button3.Width / 2))
				Me.Button1.Left = (Me.Button2.Left - Me.Button2.Width) - 10
				Me.Button3.Left = Me.Button2.Right + 10
		End Select
	End Sub

	Private Sub MyMessageBoxForm_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown, RichTextBox1.MouseDown, Panel1.MouseDown, Label1.MouseDown, MyBase.MouseDown
		' Dragging starts only when the press falls within 27 px of the form's top edge, measured
		' in screen coordinates from Cursor.Position.
		If Cursor.Position.Y - Me.Top < 27 Then
			drag = True
			mousex = Cursor.Position.X - Me.Left
			mousey = Cursor.Position.Y - Me.Top
		End If
	End Sub

	Private Sub MyMessageBoxForm_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove, RichTextBox1.MouseMove, Panel1.MouseMove, Label1.MouseMove, MyBase.MouseMove
		If drag Then
			Me.Top = Cursor.Position.Y - mousey
			Me.Left = Cursor.Position.X - mousex
		End If
	End Sub

	Private Sub MyMessageBoxForm_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp, RichTextBox1.MouseUp, Panel1.MouseUp, Label1.MouseUp, MyBase.MouseUp
		drag = False
	End Sub
	Private Sub MyMessageBoxForm_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
		' Draws a border
		Using borderPen As New Pen(Main.TitleColor, 1)
			' Width - 1 and Height - 1 keep the 1-pixel right and bottom edges inside the drawable
			' area.
			e.Graphics.DrawRectangle(borderPen, New Rectangle(0, 0, Me.Width - 1, Me.Height - 1))
		End Using
	End Sub

	Private Sub Panel1_Paint(sender As Object, e As PaintEventArgs) Handles Panel1.Paint
		' Draws background of the title
		Using titleBrush As New SolidBrush(Main.TitleColor)
			' Fills from the panel's top down to Label1's bottom edge, behind the caption.
			e.Graphics.FillRectangle(titleBrush, New Rectangle(0, 0, Me.Width - 1, Me.Label1.Bottom))
		End Using
	End Sub
	Private Function GetCorrectedWorkingAreaFactor(ByVal workingAreaFactor As Double) As Double
		' Clamps the factor to the range 0.2 to 1.0; the two constants, 0.7 and 0.9, pass through
		' unchanged.
		If workingAreaFactor < 0.2 Then
			Return 0.2
		ElseIf workingAreaFactor > 1.0 Then
			Return 1.0
		End If
		Return workingAreaFactor
	End Function

	Private Sub MyMessageBoxForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
		' Re-arms Show, so the same instance can be shown again after it closes.
		_AlreadyShowing = False
	End Sub

End Class
