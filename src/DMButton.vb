Imports System.Drawing


Public Class DMButton
    Inherits Button

    Dim _Flag As Boolean
    Dim _OriginalBackColor As Color
    Dim _OriginalForeColor As Color
    Dim _OriginalFlatStyle As FlatStyle
    Dim _OriginalFont As Font

    ''' <summary>
    ''' Nothing is captured or changed while in design mode, so the designer keeps the original
    ''' property values.
    ''' </summary>
    Private Sub Me_VisibleChanged() Handles Me.VisibleChanged

        If IsDesignMode() Then Exit Sub

        If Me.Visible Then
            ' A name containing "_no_dm" opts the button out of all theming.
            If Me.Name.Contains("_no_dm") Then Exit Sub
            ' _Flag makes capture and subscription happen once, on the first time the button
            ' becomes visible; later visibility changes neither recapture nor subscribe again.
            If Not _Flag Then
                _Flag = True
                _OriginalBackColor = Me.BackColor
                _OriginalForeColor = Me.ForeColor
                _OriginalFlatStyle = Me.FlatStyle
                _OriginalFont = Me.Font
                DmMain_DarkModeChangeEvent()
                AddHandler dmMain.DarkModeChangeEvent, AddressOf DmMain_DarkModeChangeEvent
            End If
        End If

    End Sub

    Private Sub DmMain_DarkModeChangeEvent()
        ' This value is read before any colour change and written back at the end, so restyling
        ' leaves that setting as it was.
        Dim DefUseVisualStyleBackColor = Me.UseVisualStyleBackColor

        If Not IsDarkMode Then
            Me.BackColor = _OriginalBackColor
            Me.ForeColor = _OriginalForeColor
            Me.FlatStyle = _OriginalFlatStyle
            Me.Font = _OriginalFont
        Else
            Me.BackColor = DMColors.Control
            Me.FlatStyle = FlatStyle.Flat
            Me.FlatAppearance.CheckedBackColor = DMColors.ButtonHighLight

            Dim ParentForm As Form = FindForm()
            ' The form's AcceptButton gets the highlight border so the default button stays
            ' distinguishable.
            Me.FlatAppearance.BorderColor = If((ParentForm IsNot Nothing AndAlso ParentForm.AcceptButton Is Me), DMColors.ButtonHighLight, DMColors.ControlLight)

            ' Red or blue text, used for emphasis, becomes the teal highlight instead of plain
            ' text colour, so the emphasis survives on the dark background.
            If Me.ForeColor = Color.Red OrElse Me.ForeColor = Color.DarkRed OrElse Me.ForeColor = Color.Blue OrElse Me.ForeColor = Color.DarkBlue Then
                Me.ForeColor = DMColors.Button_Lable_Highlight
                If Not String.IsNullOrEmpty(DarkMode.DMFont) Then Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            Else
                Me.ForeColor = DMColors.Text
                If Not String.IsNullOrEmpty(DarkMode.DMFont) Then Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
            End If
            If Not String.IsNullOrEmpty(DarkMode.DMFont) Then Me.Font = New Font(DarkMode.DMFont, Me.Font.Size)
        End If

        Me.UseVisualStyleBackColor = DefUseVisualStyleBackColor
        Me.Invalidate()

    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso _Flag Then RemoveHandler dmMain.DarkModeChangeEvent, AddressOf DmMain_DarkModeChangeEvent
        MyBase.Dispose(disposing)
    End Sub

End Class
