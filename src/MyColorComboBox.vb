Option Compare Text

''' <summary>
''' Combo box whose items are drawn by hand, each item's text doubling as the colour name for its
''' swatch, except for a few special entries that draw icons instead.
''' </summary>
Public Class MyColorComboBox
    Inherits DMComboBox

    Private Sub MyComboBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MyBase.DrawItem
        ' Index is -1 when there is no item to paint, such as an empty list.
        If e.Index < 0 Then Exit Sub
        Dim strText As String = Me.Items.Item(e.Index)

        Dim intXAdjust As Integer, intYAdjust As Integer
        Dim br As New SolidBrush(Color.FromName(strText))
        Try
            ' A disabled control paints its swatch with an empty colour instead of the named one.
            If Not Me.Enabled Then br.Color = Nothing
            Dim drawFore As Color = If((e.State And DrawItemState.Selected) = DrawItemState.Selected, Color.White, If(IsDarkMode, DMColors.Text, Color.Black))
            ' The edit portion of the box draws everything one pixel right and down from the
            ' drop-down rows.
            If (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit Then
                intXAdjust = 1
                intYAdjust = 1
            End If
            e.DrawBackground()
            ' With Option Compare Text, these cases match the item text regardless of letter case.
            Select Case strText
                Case "Normal"
                    e.Graphics.DrawIcon(OriginalIcon, 4 + intXAdjust, e.Bounds.Top - 2 + intYAdjust)
                Case "Display Colors"
                    e.Graphics.DrawIcon(DrawDisplayColorsIcon(False), 4 + intXAdjust, e.Bounds.Top - 2 + intYAdjust)
                Case "Selected Icon"
                    Dim IconBMP As Bitmap = Nothing
                    Dim ResizedBMP As Bitmap = Nothing
                    Try
                        ' Only paths ending in .ICO are loaded, and a failed load leaves IconBMP
                        ' as Nothing, so no icon is drawn.
                        If SelectedIcon.ToUpper.EndsWith(".ICO") Then IconBMP = New Bitmap(SelectedIcon)
                    Catch
                    End Try
                    If IconBMP IsNot Nothing Then
                        ResizedBMP = New Bitmap(IconBMP.Width, IconBMP.Height)
                        ' The icon is scaled into the top-left 14×14 pixels of a canvas the size
                        ' of the source image.
                        Using g As Graphics = Graphics.FromImage(ResizedBMP)
                            g.DrawImage(IconBMP, 0, 0, 14, 14)
                        End Using

                        Dim ResizedIcon As Icon = Icon.FromHandle(ResizedBMP.GetHicon)
                        e.Graphics.DrawIcon(ResizedIcon, 5 + intXAdjust, e.Bounds.Top + intYAdjust)
                        ' GetHicon creates a native handle that Icon.FromHandle does not own, so
                        ' it is released here by hand.
                        Native.DestroyIcon(ResizedIcon.Handle)
                        ResizedIcon.Dispose()
                    End If
                    If IconBMP IsNot Nothing Then IconBMP.Dispose()
                    If ResizedBMP IsNot Nothing Then ResizedBMP.Dispose()
                Case "Same As Border"
                    br.Color = _TempDisplayActiveBorderColor
                    e.Graphics.FillRectangle(br, 3 + intXAdjust, e.Bounds.Top + 2, 20, e.Bounds.Height - 4)
                    e.Graphics.DrawRectangle(Type_1_Pen, 3 + intXAdjust, e.Bounds.Top + 2, 20, e.Bounds.Height - 4)
                Case Else
                    e.Graphics.FillRectangle(br, 3 + intXAdjust, e.Bounds.Top + 2, 20, e.Bounds.Height - 4)
                    e.Graphics.DrawRectangle(Type_1_Pen, 3 + intXAdjust, e.Bounds.Top + 2, 20, e.Bounds.Height - 4)
            End Select
            ' The swatch brush is reused for the label text.
            br.Color = drawFore
            If Not Me.Enabled Then br.Color = SystemColors.GrayText
            ' Text starts 25 pixels in, just past the 20-pixel swatch drawn at x=3.
            e.Graphics.DrawString(strText, Me.Font, br, New RectangleF(e.Bounds.X + 25 + intXAdjust, e.Bounds.Y + intYAdjust, e.Bounds.Width, e.Bounds.Height))
            e.DrawFocusRectangle()
        Catch ex As Exception
            'do nothing
        End Try
        br.Dispose()
    End Sub

    Private _TempDisplayActiveBorderColor As Color
    WriteOnly Property TempDisplayActiveBorderColor As Color
        Set(value As Color)
            ' Setting the same colour again skips the repaint.
            If value = _TempDisplayActiveBorderColor Then Exit Property

            _TempDisplayActiveBorderColor = value
            Invalidate()
        End Set
    End Property

    Public Sub New()
        ' These two settings make the list non-editable and raise DrawItem for every row.
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        MyBase.DrawMode = DrawMode.OwnerDrawFixed
    End Sub

End Class
