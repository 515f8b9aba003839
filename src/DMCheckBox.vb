Imports System.Drawing


Public Class DMCheckBox
    Inherits CheckBox

    Dim _Flag As Boolean
    Dim _OriginalBackColor As Color
    Dim _OriginalForeColor As Color
    Dim _OriginalAppearance As System.Windows.Forms.Appearance


    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged

        ' In design mode nothing is captured, so the designer keeps the original values.
        If IsDesignMode() Then Exit Sub

        If Me.Visible Then
            If Me.Name.Contains("_no_dm") Then Exit Sub
            ' Original colours and appearance are captured once, the current theme is applied at
            ' once, and then the handler is subscribed for later switches.
            If Not _Flag Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalAppearance = Me.Appearance
                DmMain_DarkModeChangeEvent()
                AddHandler dmMain.DarkModeChangeEvent, AddressOf DmMain_DarkModeChangeEvent
            End If
        End If

    End Sub

    Private Sub Me_Disposed() Handles Me.Disposed
        If _Flag Then RemoveHandler dmMain.DarkModeChangeEvent, AddressOf DmMain_DarkModeChangeEvent
    End Sub

    Private Sub DmMain_DarkModeChangeEvent()
        Dim DefUseVisualStyleBackColor = Me.UseVisualStyleBackColor

        If Not IsDarkMode Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            ' Light mode restores exactly what was captured on first show; dark mode forces
            ' Appearance.Normal and drops any button-style appearance.
            Me.Appearance = _OriginalAppearance
        Else
            Me.BackColor = DMColors.Background
            Me.ForeColor = DMColors.Text
            If Not String.IsNullOrEmpty(DarkMode.DMFont) Then Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            Me.Appearance = Appearance.Normal
        End If

        ' Written back so that setting the colours above does not leave UseVisualStyleBackColor
        ' changed.
        Me.UseVisualStyleBackColor = DefUseVisualStyleBackColor
        Me.Invalidate()

    End Sub

End Class
