' Windows Forms control subclasses that switch between their designer-set appearance and a dark
' palette at runtime. Each themed control waits until it first becomes visible outside the
' designer. It skips this if its Name contains "_no_dm". Otherwise it snapshots its original
' colors and styles, applies the current mode once, and subscribes to dmMain.DarkModeChangeEvent;
' it unsubscribes when disposed. The shared handler either writes the snapshots back when
' IsDarkMode is False, or assigns DMColors values and, when DMFont is set, a font of that name at
' the current size. The grid, the combo-box column and the group box also paint parts themselves,
' while the menu strip only installs a renderer.
Imports DarkMode
''' <summary>
''' Besides swapping colors, this grid draws its button cells as rounded boxes, fills the square
''' where both scroll bars meet, and outlines itself in dark mode.
''' </summary>
Public Class DMDataGridView : Inherits DataGridView

    ''' <summary>
    ''' Removal is gated on _Flag because the only AddHandler happens in Me_VisibleChanged after
    ''' _Flag is set; a grid never shown, or opted out by name, has nothing to remove.
    ''' </summary>
    Private Sub Me_Disposed() Handles Me.Disposed
        If _Flag Then RemoveHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
    End Sub

    ''' <summary>
    ''' Once True it stays True, so hiding and showing the grid again neither re-captures the
    ''' originals nor adds a second subscription.
    ''' </summary>
    Private _Flag As Boolean 'Set a flag so that this only runs once

    'Variables to store original colors/styles
    Private _OriginalEnableHeadersVisualStyles As Boolean
    ''' <summary>
    ''' Captured once, before any dark value is applied, and written back by the light branch. Fonts
    ''' and button-column settings are not captured, so dark-mode changes to them remain after
    ''' switching back.
    ''' </summary>
    Private _OriginalBackgroundColor As System.Drawing.Color
    Private _OriginalGridColor As System.Drawing.Color
    Private _OriginalDefaultCellStyleBackColor As System.Drawing.Color
    Private _OriginalDefaultCellStyleForeColor As System.Drawing.Color
    Private _OriginalDefaultCellSelectionBackColor As System.Drawing.Color
    Private _OriginalColumnHeadersDefaultCellStyleBackColor As System.Drawing.Color
    Private _OriginalColumnHeadersDefaultCellStyleForeColor As System.Drawing.Color
    Private _OriginalColumnHeadersDefaultCellSelectionBackColor As System.Drawing.Color
    Private _OriginalColumnHeadersBorderStyle As System.Windows.Forms.DataGridViewHeaderBorderStyle
    Private _OriginalRowHeadersDefaultCellStyleBackColor As System.Drawing.Color
    Private _OriginalRowHeadersDefaultCellStyleForeColor As System.Drawing.Color
    Private _OriginalRowHeadersDefaultCellSelectionBackColor As System.Drawing.Color
    Private _OriginalRowHeadersBorderStyle As System.Windows.Forms.DataGridViewHeaderBorderStyle
    Private _OriginalBorderStyle As BorderStyle


    ''' <summary>
    ''' Holds the grid's built-in horizontal scroll bar, read through reflection, so its window
    ''' handle can be themed and its height used for the corner fill.
    ''' </summary>
    Private hs As HScrollBar
    ''' <summary>
    ''' Holds the built-in vertical scroll bar; its width sizes the corner fill.
    ''' </summary>
    Private vs As VScrollBar

    ''' <summary>
    ''' Does all one-time setup on the first visible transition, when the grid's designer values are
    ''' final, instead of in a constructor.
    ''' </summary>
    Private Sub Me_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        ''=============================================================================================
        ''This is here to prevent Errors in the VS Designer
        ''-----------------------------------------------
        If IsDesignMode() = True Then
            Exit Sub
        End If

        ' During shutdown no styling or subscription is started.
        If ProgramClosing = True Then Exit Sub

        ' From here any failing statement is skipped and the next one runs, so a failed reflection
        ' lookup leaves hs or vs unassigned while capture and styling still proceed.
        On Error Resume Next

        If Me.Visible = True Then
            ' Naming a control with "_no_dm" keeps its designer look: nothing is captured, styled
            ' or subscribed.
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True

                ' These reads must come before the first dark-mode pass below, which overwrites
                ' the same properties.
                _OriginalEnableHeadersVisualStyles = Me.EnableHeadersVisualStyles
                _OriginalBackgroundColor = Me.BackgroundColor
                _OriginalGridColor = Me.GridColor
                _OriginalDefaultCellStyleBackColor = Me.DefaultCellStyle.BackColor
                _OriginalDefaultCellStyleForeColor = Me.DefaultCellStyle.ForeColor
                _OriginalDefaultCellSelectionBackColor = Me.DefaultCellStyle.SelectionBackColor
                _OriginalColumnHeadersDefaultCellStyleBackColor = Me.ColumnHeadersDefaultCellStyle.BackColor
                _OriginalColumnHeadersDefaultCellStyleForeColor = Me.ColumnHeadersDefaultCellStyle.ForeColor
                _OriginalColumnHeadersDefaultCellSelectionBackColor = Me.ColumnHeadersDefaultCellStyle.SelectionBackColor
                _OriginalColumnHeadersBorderStyle = Me.ColumnHeadersBorderStyle
                _OriginalRowHeadersDefaultCellStyleBackColor = Me.RowHeadersDefaultCellStyle.BackColor
                _OriginalRowHeadersDefaultCellStyleForeColor = Me.RowHeadersDefaultCellStyle.ForeColor
                _OriginalRowHeadersDefaultCellSelectionBackColor = Me.RowHeadersDefaultCellStyle.SelectionBackColor
                _OriginalRowHeadersBorderStyle = Me.RowHeadersBorderStyle
                _OriginalBorderStyle = Me.BorderStyle

                ' The property is looked up on the DataGridView type with NonPublic and Instance
                ' flags, because the scroll bar is not public and the lookup should not depend on
                ' this subclass.
                hs = DirectCast(GetType(DataGridView).GetProperty("HorizontalScrollBar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Me), HScrollBar)
                vs = DirectCast(GetType(DataGridView).GetProperty("VerticalScrollBar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Me), VScrollBar)

                ' Called directly so the grid matches the current mode at once, instead of keeping
                ' designer colors until the next DarkModeChangeEvent.
                dmMain_DarkModeChangeEvent()

                ' Subscribed only after the first pass, so the handler always runs with originals
                ' and scroll-bar references already set.
                AddHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent


                ' Fills the square left between the two scroll bars with the background color.
                ' With a 400x300 client area and 17-pixel bars, it fills 17x17 starting at (382,
                ' 282), since 400-17-1 = 382 and 300-17-1 = 282.
                AddHandler Me.Paint,
                    Sub(sender1 As Object, e1 As PaintEventArgs)
                        If IsDarkMode = True Then
                            ' The square exists only when both bars show; with just one visible,
                            ' nothing is painted.
                            If hs.Visible AndAlso vs.Visible Then
                                Dim w As Integer = vs.Size.Width
                                Dim h As Integer = hs.Size.Height
                                Using b As New SolidBrush(DMColors.Background)
                                    e1.Graphics.FillRectangle(b, Me.ClientRectangle.X + Me.ClientRectangle.Width - w - 1, Me.ClientRectangle.Y + Me.ClientRectangle.Height - h - 1, w, h)
                                End Using
                            End If
                        End If
                    End Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs once from Me_VisibleChanged and again on every mode change; the same method serves both
    ''' directions.
    ''' </summary>
    Private Sub dmMain_DarkModeChangeEvent()

        If ProgramClosing = True Then Exit Sub

        ''=============================================================================================
        On Error Resume Next

        ' Light mode writes every captured original back; the dark branch below replaces the same
        ' properties with palette values.
        If IsDarkMode = False Then
            Me.EnableHeadersVisualStyles = _OriginalEnableHeadersVisualStyles
            Me.BackgroundColor = _OriginalBackgroundColor
            ' Routed through Me_GridColor so a subclass whose grid color cannot be changed does
            ' not interrupt the restore.
            Me_GridColor(_OriginalGridColor)
            Me.DefaultCellStyle.BackColor = _OriginalDefaultCellStyleBackColor
            Me.DefaultCellStyle.ForeColor = _OriginalDefaultCellStyleForeColor
            Me.DefaultCellStyle.SelectionBackColor = _OriginalDefaultCellSelectionBackColor
            Me.ColumnHeadersDefaultCellStyle.BackColor = _OriginalColumnHeadersDefaultCellStyleBackColor
            Me.ColumnHeadersDefaultCellStyle.ForeColor = _OriginalColumnHeadersDefaultCellStyleForeColor
            Me.ColumnHeadersDefaultCellStyle.SelectionBackColor = _OriginalColumnHeadersDefaultCellSelectionBackColor
            Me.ColumnHeadersBorderStyle = _OriginalColumnHeadersBorderStyle
            Me.RowHeadersDefaultCellStyle.BackColor = _OriginalRowHeadersDefaultCellStyleBackColor
            Me.RowHeadersDefaultCellStyle.ForeColor = _OriginalRowHeadersDefaultCellStyleForeColor
            Me.RowHeadersDefaultCellStyle.SelectionBackColor = _OriginalRowHeadersDefaultCellSelectionBackColor
            Me.RowHeadersBorderStyle = _OriginalRowHeadersBorderStyle
            Me.BorderStyle = _OriginalBorderStyle
        Else
            ' Header back colors only take effect with header visual styles off, so this is set
            ' before the header styles below.
            Me.EnableHeadersVisualStyles = False
            Me.BackgroundColor = DMColors.Background
            Me_GridColor(DMColors.Control)
            Me.DefaultCellStyle.BackColor = DMColors.Background
            Me.DefaultCellStyle.ForeColor = DMColors.Text
            ' The font family is swapped only when DMFont names one; the size is taken from the
            ' current font, so a 9-point font stays 9-point.
            If String.IsNullOrEmpty(DMFont) = False Then
                Me.DefaultCellStyle.Font = New Font(DMFont, Me.DefaultCellStyle.Font.Size)
            End If
            Me.DefaultCellStyle.SelectionBackColor = DMColors.HighLightLight
            Me.ColumnHeadersDefaultCellStyle.BackColor = DMColors.Background
            Me.ColumnHeadersDefaultCellStyle.ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DMFont) = False Then
                Me.ColumnHeadersDefaultCellStyle.Font = New Font(DMFont, Me.ColumnHeadersDefaultCellStyle.Font.Size)
            End If
            Me.ColumnHeadersDefaultCellStyle.SelectionBackColor = DMColors.Background
            Me.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            Me.RowHeadersDefaultCellStyle.BackColor = DMColors.Background
            Me.RowHeadersDefaultCellStyle.ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DMFont) = False Then
                Me.RowHeadersDefaultCellStyle.Font = New Font(DMFont, Me.RowHeadersDefaultCellStyle.Font.Size)
            End If
            Me.RowHeadersDefaultCellStyle.SelectionBackColor = DMColors.Background
            Me.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            Me.BorderStyle = BorderStyle.FixedSingle

            ' Only button columns are adjusted; flat style lets the custom painting in
            ' DMDataGridView_CellPainting show without stock button chrome.
            For Each c As DataGridViewColumn In Me.Columns
                If TypeOf c Is DataGridViewButtonColumn Then
                    Dim btn As DataGridViewButtonColumn = DirectCast(c, DataGridViewButtonColumn)
                    btn.FlatStyle = FlatStyle.Flat
                    btn.DefaultCellStyle.BackColor = DMColors.Background
                End If
            Next
        End If

        ' Runs in both modes, passing IsDarkMode, so the scroll bars follow every switch, not just
        ' the switch to dark.
        SetWindowTheme(hs.Handle, IsDarkMode)
        SetWindowTheme(vs.Handle, IsDarkMode)

        ' Forces a repaint so the corner fill, border and button cells are redrawn with the new
        ' mode.
        Me.Invalidate()

    End Sub

    ''' <summary>
    ''' Both branches of the mode handler set the grid color here; an exception from the setter is
    ''' discarded and the previous grid color stays.
    ''' </summary>
    Private Sub Me_GridColor(ByVal C As Color)

        'This is here because some classes that inherit form Me will set the grid color to Black and Lock it.
        'In those cases, it would be best to just set the grid color to black and be done with it.
        '----------------
        Try
            Me.GridColor = C
        Catch ex As Exception
            'Do Nothing
        End Try

    End Sub


    ''' <summary>
    ''' A combo box cell editor owns a separate drop-down list window that the grid's colors do not
    ''' reach, so that window is themed here each time the editor appears.
    ''' </summary>
    Private Sub DMDataGridView_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Me.EditingControlShowing
        Dim comboBox As ComboBox = TryCast(e.Control, ComboBox)
        If comboBox IsNot Nothing Then
            ' A standard flat style is set before the native lookup so the combo box draws its own
            ' drop-down button.
            comboBox.FlatStyle = FlatStyle.Standard
            '-----------------------
            Dim lComboInfo As Native.ComboBoxInfo = Nothing
            ' The size field has to hold the structure's marshalled size before the native call,
            ' which reads it to know what it is filling.
            lComboInfo.cbSize = System.Runtime.InteropServices.Marshal.SizeOf(lComboInfo)
            Try
                ' The list window is themed only when the native call reports success; any
                ' exception is ignored and the editor still opens.
                If Native.GetComboBoxInfo(comboBox.Handle, lComboInfo) = True Then
                    SetWindowTheme(lComboInfo.hwndList, IsDarkMode)
                End If
            Catch ex As Exception
                'Do Nothing
            End Try
            '-----------------------
        End If
    End Sub

    ''' <summary>
    ''' Replaces stock painting of button cells with a rounded box and plain text, in light and dark
    ''' mode alike.
    ''' </summary>
    Private Sub DMDataGridView_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles Me.CellPainting
        ' Header cells report index -1, so only data cells in button columns are custom drawn.
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 AndAlso TypeOf Me.Columns(e.ColumnIndex) Is DataGridViewButtonColumn Then

            ' The background, including the selection color, is painted first so the rounded box
            ' sits on top of it.
            e.PaintBackground(e.CellBounds, True)

            ' When a cell's back and fore colors are equal, only its background is drawn and the
            ' button stays hidden.
            If e.CellStyle.BackColor <> e.CellStyle.ForeColor Then


                ' The box is inset 3 pixels at the top and left and 5 at the right and bottom. A
                ' cell at (0,0) sized 100x30 gives a box at (3,3) sized 92x22.
                Dim borderRect As Rectangle = e.CellBounds
                borderRect.X += 3
                borderRect.Y += 3
                borderRect.Width -= 8
                borderRect.Height -= 8

                Dim rndPath = DrawRoundedRectangle(borderRect.X, borderRect.Y, borderRect.Width, borderRect.Height, 3)

                ' Text color comes from the grid's default style, not the cell's own style, so
                ' per-cell fore colors do not change the label.
                Dim textColor As Color = Me.DefaultCellStyle.ForeColor

                ' The fill is the dark background with a dark-gray edge in dark mode, or
                ' white-smoke with a light-gray edge otherwise.
                Using br As New SolidBrush(If(IsDarkMode = True, DMColors.Background, Color.WhiteSmoke)), pn As New Pen(If(IsDarkMode = True, Color.DarkGray, Color.LightGray))
                    e.Graphics.FillPath(br, rndPath)
                    e.Graphics.DrawPath(pn, rndPath)
                End Using

                ' The text is measured with Graphics but drawn with TextRenderer; the measured
                ' size only positions it.
                Dim stringSize As SizeF = e.Graphics.MeasureString(e.FormattedValue.ToString(), e.CellStyle.Font)


                If e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter Then
                    ' Centering on the 92x22 box with text 40x14 gives x = 3+1+(92-40)/2 = 30 and
                    ' y = 3+(22-14)/2 = 7.
                    Dim locX As Integer = CInt(borderRect.X + 1 + ((borderRect.Width - stringSize.Width) / 2))
                    Dim locY As Integer = CInt(borderRect.Y + ((borderRect.Height - stringSize.Height) / 2))
                    Dim textPosition As Point = New Point(locX, locY)
                    TextRenderer.DrawText(e.Graphics, e.FormattedValue.ToString(), e.CellStyle.Font, textPosition, textColor)
                Else
                    ' Every alignment other than middle-center is drawn one pixel inside the box's
                    ' left edge, vertically centered.
                    Dim locX As Integer = borderRect.X + 1
                    Dim locY As Integer = CInt(borderRect.Y + ((borderRect.Height - stringSize.Height) / 2))
                    Dim textPosition As Point = New Point(locX, locY)
                    TextRenderer.DrawText(e.Graphics, e.FormattedValue.ToString(), e.CellStyle.Font, textPosition, textColor)
                End If

            End If

            ' Set for every data button cell, including hidden ones, so the grid never draws its
            ' stock button over the custom one.
            e.Handled = True


        End If
    End Sub

    ''' <summary>
    ''' Draws a one-pixel outline in dark mode. Width-1 and Height-1 keep the right and bottom lines
    ''' inside the control: for 400x300 they fall on x=399 and y=299.
    ''' </summary>
    Private Sub DMDataGridView_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If IsDarkMode = True Then
            Using p As New Pen(DMColors.BorderColor)
                e.Graphics.DrawRectangle(p, New Rectangle(0, 0, Width - 1, Height - 1))
            End Using
        End If
    End Sub


End Class

''' <summary>
''' A combo-box column whose cells redraw the drop-down arrow in the cell's own colors when
''' selected.
''' </summary>
Public Class DMDataGridViewComboBoxColumn : Inherits DataGridViewComboBoxColumn

    Public Sub New()

        ' Every new cell in the column is cloned from this template, so each cell uses the nested
        ' painting class.
        CellTemplate = New MyDataGridViewComboBoxCell()
        ' The drop-down button is shown only on the current cell, so other rows paint like plain
        ' text cells.
        DisplayStyleForCurrentCellOnly = True

    End Sub

    Private Class MyDataGridViewComboBoxCell : Inherits DataGridViewComboBoxCell

        ''' <summary>
        ''' Read from system metrics when the cell is created and used as the drop-down button's
        ''' width.
        ''' </summary>
        Private _DropDownButtonWidth As Integer = SystemInformation.HorizontalScrollBarArrowWidth

        Public Sub New()
            MyBase.New
        End Sub

        Protected Overrides Sub Paint(ByVal graphics As Graphics, ByVal clipBounds As Rectangle, ByVal cellBounds As Rectangle, ByVal rowIndex As Integer, ByVal elementState As DataGridViewElementStates, ByVal value As Object, ByVal formattedValue As Object, ByVal errorText As String, ByVal cellStyle As DataGridViewCellStyle, ByVal advancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal paintParts As DataGridViewPaintParts)

            ' The base cell paints everything first; the code below only covers the button area of
            ' selected cells.
            MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, elementState, value, formattedValue, errorText, cellStyle, advancedBorderStyle, paintParts)

            ' Unselected cells keep the base painting untouched.
            If ((elementState And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected) Then

                ' For a 120x22 cell at (0,0) with a 17-pixel button: rect3 is (1,1,100,19), rect5
                ' is (102,1,17,20), and the chevron center pt is (110,11).
                Dim rect As Rectangle = cellBounds
                Dim rect2 As Rectangle = New Rectangle(rect.Location, New Size(rect.Width - 1, rect.Height - 1))
                Dim rect3 As Rectangle = New Rectangle(rect2.X + 1, rect2.Y + 1, rect2.Width - _DropDownButtonWidth - 2, rect2.Height - 2)
                Dim rect5 As Rectangle = New Rectangle(rect3.Right + 1, rect3.Y, _DropDownButtonWidth, rect3.Height + 1)
                Dim pt As Point = New Point(CType((rect5.Left + (rect5.Width / 2)), Integer), CType((rect5.Top + (rect5.Height / 2)), Integer))
                ' Covers the stock button with the cell's back color; the rectangle starts 2
                ' pixels left of rect5, so here it spans (100,0) sized 19x21.
                Using brush As SolidBrush = New SolidBrush(cellStyle.BackColor)
                    graphics.FillRectangle(brush, rect5.X - 2, rect5.Y - 1, rect5.Width + 2, rect5.Height + 1)
                End Using

                ' Two lines meeting 3 pixels below the center form a down-pointing chevron in the
                ' fore color: (106,10) and (114,10) both run to (110,14).
                Using p As New Pen(cellStyle.ForeColor)
                    graphics.DrawLine(p, New Point(pt.X - 4, pt.Y - 1), New Point(pt.X, pt.Y + 3))
                    graphics.DrawLine(p, New Point(pt.X + 4, pt.Y - 1), New Point(pt.X, pt.Y + 3))
                End Using
            End If
        End Sub
    End Class

End Class

''' <summary>
''' A group box that swaps its colors and, in dark mode, redraws its own caption and border in the
''' palette's border color.
''' </summary>
Public Class DMGroupBox : Inherits GroupBox

    ''' <summary>
    ''' Only a box that subscribed in Me_VisibleChanged has a handler to remove.
    ''' </summary>
    Private Sub Me_Disposed() Handles Me.Disposed
        If _Flag Then RemoveHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
    End Sub

    ''' <summary>
    ''' Prevents a second capture and a second subscription when the box is shown again.
    ''' </summary>
    Private _Flag As Boolean 'Set a flag so that this only runs once

    'Variables to store original colors/styles
    Private _OriginalBackColor As System.Drawing.Color
    Private _OriginalForeColor As System.Drawing.Color

    ''' <summary>
    ''' Same one-time capture, first pass and subscription as the grid, but with no ProgramClosing
    ''' check or error suppression.
    ''' </summary>
    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        ''=============================================================================================
        'This is here to prevent Errors in the VS Designer
        '-----------------------------------------------
        If IsDesignMode() = True Then
            Exit Sub
        End If
        If Me.Visible = True Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                dmMain_DarkModeChangeEvent()
                AddHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    ''' <summary>
    ''' Light mode restores only back and fore color; a DMFont applied in dark mode stays.
    ''' </summary>
    Private Sub dmMain_DarkModeChangeEvent()
        If IsDarkMode = False Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
        Else
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DMFont) = False Then
                Me.Font = New Font(DMFont, Me.Font.Size)
            End If
        End If
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' The custom frame is drawn only in dark mode; in light mode the stock painting stands.
    ''' </summary>
    Private Sub DMGroupBox_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If IsDarkMode = True Then
            Dim box As GroupBox = TryCast(sender, GroupBox)
            ' The caption takes the box's current fore color, which the dark branch has set to the
            ' palette text color.
            DrawGroupBox(box, e.Graphics, Me.ForeColor, DMColors.BorderColor)
        End If
    End Sub

    ''' <summary>
    ''' Paints over the whole box: clears to the back color, draws the caption at the left padding,
    ''' then draws four sides with the top line broken where the caption sits.
    ''' </summary>
    Private Sub DrawGroupBox(box As GroupBox, g As Graphics, textColor As Color, borderColor As Color)
        ' A sender that is not a GroupBox draws nothing.
        If box IsNot Nothing Then
            Dim textBrush As Brush = New SolidBrush(textColor)
            Dim borderBrush As Brush = New SolidBrush(borderColor)
            Dim borderPen As Pen = New Pen(borderBrush)
            Dim strSize As SizeF = g.MeasureString(box.Text, box.Font)
            ' The frame starts half the caption height down so the top line crosses the caption's
            ' middle. With 16-pixel text, rect.Y is 8 and the height is ClientHeight-8-1. With
            ' left padding 3 and a caption 50 wide, the top line skips x 3 to 53.
            Dim rect As Rectangle = New Rectangle(box.ClientRectangle.X, box.ClientRectangle.Y + CInt(strSize.Height / 2), box.ClientRectangle.Width - 1, box.ClientRectangle.Height - CInt(strSize.Height / 2) - 1)

            'Clear text And border
            g.Clear(Me.BackColor)

            'Draw text
            g.DrawString(box.Text, box.Font, textBrush, CSng(box.Padding.Left), 0)

            'Drawing Border
            'Left
            g.DrawLine(borderPen, rect.Location, New Point(rect.X, rect.Y + rect.Height))
            'Right
            g.DrawLine(borderPen, New Point(rect.X + rect.Width, rect.Y), New Point(rect.X + rect.Width, rect.Y + rect.Height))
            'Bottom
            g.DrawLine(borderPen, New Point(rect.X, rect.Y + rect.Height), New Point(rect.X + rect.Width, rect.Y + rect.Height))
            'Top1
            g.DrawLine(borderPen, New Point(rect.X, rect.Y), New Point(rect.X + box.Padding.Left, rect.Y))
            'Top2
            g.DrawLine(borderPen, New Point(rect.X + box.Padding.Left + CInt(strSize.Width), rect.Y), New Point(rect.X + rect.Width, rect.Y))
            ' The brushes and pen are created without Using, so they are released explicitly once
            ' drawing ends.
            borderPen.Dispose()
            borderBrush.Dispose()
            textBrush.Dispose()
        End If
    End Sub

End Class

''' <summary>
''' A label that keeps its designer colors and border in light mode. In dark mode it takes a
''' transparent background and themed text, with fallbacks if the background cannot be set.
''' </summary>
Public Class DMLabel : Inherits Label

    Private Sub Me_Disposed() Handles Me.Disposed
        If _Flag Then RemoveHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
    End Sub

    ''' <summary>
    ''' Also tells Me_Disposed whether a handler was added.
    ''' </summary>
    Private _Flag As Boolean = False 'Set a flag so that this only runs once

    'Variables to store original colors/styles
    Private _OriginalBackColor As System.Drawing.Color
    Private _OriginalForeColor As System.Drawing.Color
    Private _OriginalBorderStyle As BorderStyle

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        ''=============================================================================================
        'This is here to prevent Errors in the VS Designer
        '-----------------------------------------------
        If IsDesignMode() = True Then
            Exit Sub
        End If
        If Me.Visible = True Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalBorderStyle = Me.BorderStyle
                dmMain_DarkModeChangeEvent()
                AddHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    ''' <summary>
    ''' The light branch restores back color, fore color and border style; fonts are not restored.
    ''' </summary>
    Private Sub dmMain_DarkModeChangeEvent()
        If IsDarkMode = False Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.BorderStyle = _OriginalBorderStyle
        Else
            Try
                ' If the transparent background is rejected, the catch below reports the failure
                ' and falls back to the parent's back color.
                Me.BackColor = DMColors.Transparent
                ' A 3D border becomes a single line; other border styles are kept.
                If Me.BorderStyle = BorderStyle.Fixed3D Then
                    Me.BorderStyle = BorderStyle.FixedSingle
                End If
            Catch ex As Exception
                Try
                    Try
                        ' The report includes the parent's name when one can be read. The number
                        ' in each message tells which fallback path produced it.
                        If Me.Parent.Name IsNot Nothing Then
                            SendMonitorIssues("MI-12", "dmMain_DarkModeChangeEvent1: " & Me.Parent.Name & " - " & Me.Name & " - " & ex.ToString, True)
                        Else
                            SendMonitorIssues("MI-12", "dmMain_DarkModeChangeEvent2: " & Me.Name & " - " & ex.ToString, True)
                        End If
                    Catch ex1 As Exception
                        Try
                            If Me.Parent.Name IsNot Nothing Then
                                SendMonitorIssues("MI-12", "dmMain_DarkModeChangeEvent3: " & Me.Parent.Name & " - " & Me.Name & " - " & ex1.ToString, True)
                            Else
                                SendMonitorIssues("MI-12", "dmMain_DarkModeChangeEvent4: " & Me.Name & " - " & ex1.ToString, True)
                            End If
                        Catch ex2 As Exception
                            'Do Nothing
                        End Try
                    End Try
                    ' Runs only after the report attempt, whether or not reporting worked. If
                    ' there is no parent, every Parent read throws, no report is sent, and the
                    ' chain ends at the palette background below.
                    Me.BackColor = Me.Parent.BackColor
                Catch ex1 As Exception
                    Try
                        If Me.Parent.Name IsNot Nothing Then
                            SendMonitorIssues("MI-12", "dmMain_DarkModeChangeEvent5: " & Me.Parent.Name & " - " & Me.Name & " - " & ex1.ToString, True)
                        Else
                            SendMonitorIssues("MI-12", "dmMain_DarkModeChangeEvent6: " & Me.Name & " - " & ex1.ToString, True)
                        End If
                    Catch ex2 As Exception
                        Try
                            If Me.Parent.Name IsNot Nothing Then
                                SendMonitorIssues("MI-12", "dmMain_DarkModeChangeEvent7: " & Me.Parent.Name & " - " & Me.Name & " - " & ex2.ToString, True)
                            Else
                                SendMonitorIssues("MI-12", "dmMain_DarkModeChangeEvent8: " & Me.Name & " - " & ex2.ToString, True)
                            End If
                        Catch ex3 As Exception
                            'Do Nothing
                        End Try
                    End Try
                    ' The last fallback is the palette background color.
                    Me.BackColor = DMColors.Background
                End Try
            End Try
            ' Only these four named colors become the highlight color; Color equality also
            ' compares how a color was created, so an ARGB-built red does not match.
            If Me.ForeColor = Color.Red OrElse Me.ForeColor = Color.DarkRed OrElse Me.ForeColor = Color.Blue OrElse Me.ForeColor = Color.DarkBlue Then
                ' A label already red or blue keeps standing out, now in the palette's highlight
                ' color.
                Me.ForeColor = DMColors.Button_Lable_Highlight
                If String.IsNullOrEmpty(DMFont) = False Then
                    Me.Font = New Font(DMFont, Me.Font.Size)
                End If
            Else
                Me.ForeColor = DMColors.Text
                If String.IsNullOrEmpty(DMFont) = False Then
                    Me.Font = New Font(DMFont, Me.Font.Size)
                End If
            End If
            ' DMFont is applied regardless of which fore color was chosen above.
            If String.IsNullOrEmpty(DMFont) = False Then
                Me.Font = New Font(DMFont, Me.Font.Size)
            End If
        End If
    End Sub

End Class

''' <summary>
''' A link label whose link and visited-link colors both become the highlight color in dark mode.
''' </summary>
Public Class DMLinkLabel : Inherits LinkLabel

    Private Sub Me_Disposed() Handles Me.Disposed
        If _Flag Then RemoveHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
    End Sub

    Private _Flag As Boolean 'Set a flag so that this only runs once

    'Variables to store original colors/styles
    Private _OriginalBackColor As System.Drawing.Color
    ''' <summary>
    ''' Link colors are captured instead of ForeColor, since they are what the link text is drawn
    ''' with.
    ''' </summary>
    Private _OriginalLinkColor As System.Drawing.Color
    Private _OriginalVisitedLinkColor As System.Drawing.Color

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        ''=============================================================================================
        'This is here to prevent Errors in the VS Designer
        '-----------------------------------------------
        If IsDesignMode() = True Then
            Exit Sub
        End If
        If Me.Visible = True Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalLinkColor = Me.LinkColor
                _OriginalVisitedLinkColor = Me.VisitedLinkColor
                dmMain_DarkModeChangeEvent()
                AddHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other controls here, both branches apply DMFont when it is set, so light mode
    ''' also uses the configured font family.
    ''' </summary>
    Private Sub dmMain_DarkModeChangeEvent()
        If IsDarkMode = False Then
            Me.BackColor = _OriginalBackColor
            Me.LinkColor = _OriginalLinkColor
            Me.VisitedLinkColor = _OriginalVisitedLinkColor
            If String.IsNullOrEmpty(DMFont) = False Then
                Me.Font = New Font(DMFont, Me.Font.Size)
            End If
        Else
            ' Transparent here is the framework color, not a palette value.
            Me.BackColor = Color.Transparent
            Me.LinkColor = DMColors.Button_Lable_Highlight
            ' Visited and unvisited links look the same in dark mode.
            Me.VisitedLinkColor = DMColors.Button_Lable_Highlight
            If String.IsNullOrEmpty(DMFont) = False Then
                Me.Font = New Font(DMFont, Me.Font.Size)
            End If
        End If
        Me.Invalidate()
    End Sub

End Class

''' <summary>
''' A list box that swaps back color, fore color, border and font with the mode, using the same
''' capture-then-subscribe sequence.
''' </summary>
Public Class DMListBox : Inherits ListBox

    Private Sub Me_Disposed() Handles Me.Disposed
        If _Flag Then RemoveHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
    End Sub

    Private _Flag As Boolean 'Set a flag so that this only runs once

    'Variables to store original colors/styles
    Private _OriginalBackColor As System.Drawing.Color
    Private _OriginalForeColor As System.Drawing.Color
    Private _OriginalBorderStyle As BorderStyle

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        ''=============================================================================================
        'This is here to prevent Errors in the VS Designer
        '-----------------------------------------------
        If IsDesignMode() = True Then
            Exit Sub
        End If
        If Me.Visible = True Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalBorderStyle = Me.BorderStyle
                dmMain_DarkModeChangeEvent()
                AddHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    ''' <summary>
    ''' Light mode restores the three captured values; a DMFont set in dark mode is left in place.
    ''' </summary>
    Private Sub dmMain_DarkModeChangeEvent()
        If IsDarkMode = False Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.BorderStyle = _OriginalBorderStyle
        Else
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DMFont) = False Then
                Me.Font = New Font(DMFont, Me.Font.Size)
            End If
            ' Dark mode always uses a single-line border, whatever border was set in the designer.
            Me.BorderStyle = BorderStyle.FixedSingle
        End If
        Me.Invalidate()
    End Sub

End Class

''' <summary>
''' A menu strip that does not subscribe to mode changes; its look comes entirely from the renderer
''' set at construction.
''' </summary>
Public Class DMMenuStrip : Inherits MenuStrip

    Public Sub New()

        MyBase.New

        ' The professional render mode is set before a custom renderer replaces the default one.
        Me.RenderMode = ToolStripRenderMode.Professional
        ' Set in the constructor, so every menu strip of this type uses this renderer from
        ' creation.
        Me.Renderer = New DMRendererMenuStripContextMenuStrip

    End Sub

End Class

''' <summary>
''' A panel that swaps back color, fore color, border and font, following the same lifecycle as the
''' list box.
''' </summary>
Public Class DMPanel : Inherits Panel

    Private Sub Me_Disposed() Handles Me.Disposed
        If _Flag Then RemoveHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
    End Sub

    Private _Flag As Boolean 'Set a flag so that this only runs once

    'Variables to store original colors/styles
    Private _OriginalBackColor As System.Drawing.Color
    Private _OriginalForeColor As System.Drawing.Color
    Private _OriginalBorderStyle As BorderStyle

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        ''=============================================================================================
        'This is here to prevent Errors in the VS Designer
        '-----------------------------------------------
        If IsDesignMode() = True Then
            Exit Sub
        End If
        If Me.Visible = True Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalBorderStyle = Me.BorderStyle
                dmMain_DarkModeChangeEvent()
                AddHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    ''' <summary>
    ''' The light branch restores only colors and border; a DMFont set in dark mode stays.
    ''' </summary>
    Private Sub dmMain_DarkModeChangeEvent()
        If IsDarkMode = False Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.BorderStyle = _OriginalBorderStyle
        Else
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If String.IsNullOrEmpty(DMFont) = False Then
                Me.Font = New Font(DMFont, Me.Font.Size)
            End If
            Me.BorderStyle = BorderStyle.FixedSingle
        End If
        Me.Invalidate()
    End Sub

End Class


''' <summary>
''' A picture box that changes only its background and border; the image itself is untouched.
''' </summary>
Public Class DMPictureBox : Inherits PictureBox

    Private Sub Me_Disposed() Handles Me.Disposed
        If _Flag Then RemoveHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
    End Sub

    Private _Flag As Boolean 'Set a flag so that this only runs once

    'Variables to store original colors/styles
    Private _OriginalBackColor As System.Drawing.Color
    ''' <summary>
    ''' Only back color and border style are captured, matching what the handler changes.
    ''' </summary>
    Private _OriginalBorderStyle As BorderStyle

    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged
        ''=============================================================================================
        'This is here to prevent Errors in the VS Designer
        '-----------------------------------------------
        If IsDesignMode() = True Then
            Exit Sub
        End If
        If Me.Visible = True Then
            If Me.Name.Contains("_no_dm") = True Then Exit Sub
            If _Flag = False Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalBorderStyle = Me.BorderStyle
                dmMain_DarkModeChangeEvent()
                AddHandler dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
            End If
        End If
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()
        If IsDarkMode = False Then
            Me.BackColor = _OriginalBackColor
            Me.BorderStyle = _OriginalBorderStyle
        Else
            ' Dark mode uses the palette's black, not its general background color, behind the
            ' image.
            Me.BackColor = DMColors.Black
            Me.BorderStyle = BorderStyle.FixedSingle
        End If
        Me.Invalidate()
    End Sub

End Class
