Imports System.Drawing


Public Class DMCheckedListBox
    Inherits CheckedListBox

    Dim _Flag As Boolean
    Dim _OriginalBackColor As Color
    Dim _OriginalForeColor As Color
    Dim _OriginalBorderStyle As BorderStyle


    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged

        If IsDesignMode() Then Exit Sub

        If Me.Visible Then
            ' A name containing "_no_dm" skips theming entirely.
            If Me.Name.Contains("_no_dm") Then Exit Sub
            ' Capture and subscription happen once, when first shown, so later theme changes
            ' always restore the values the list had at that moment.
            If Not _Flag Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalBorderStyle = Me.BorderStyle
                DmMain_DarkModeChangeEvent()
                AddHandler dmMain.DarkModeChangeEvent, AddressOf DmMain_DarkModeChangeEvent
            End If
        End If

    End Sub

    Private Sub DmMain_DarkModeChangeEvent()

        If Not IsDarkMode Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.BorderStyle = _OriginalBorderStyle
        Else
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If Not String.IsNullOrEmpty(DarkMode.DMFont) Then Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            ' Dark mode forces a single-line border; light mode returns to the captured border
            ' style.
            Me.BorderStyle = BorderStyle.FixedSingle
        End If

        Try
            ' Reading Handle may create the native window, so the call is guarded; its failure is
            ' ignored and only the managed colours change.
            DarkMode.SetWindowTheme(Me.Handle, IsDarkMode)
        Catch ex As Exception

        End Try

        Me.Invalidate()

    End Sub

    Private Sub Me_Disposed() Handles Me.Disposed

        If _Flag Then
            _Flag = False
            RemoveHandler dmMain.DarkModeChangeEvent, AddressOf DmMain_DarkModeChangeEvent
        End If

    End Sub

End Class
