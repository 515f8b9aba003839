Option Compare Text

Imports System.Windows.Forms

''' <summary>
''' Base window. On first show it records the original colours, follows dark mode and reacts to
''' Windows ending the session.
''' </summary>
Public Class BaseForm
    Inherits Form

    Private _dmTag As String = String.Empty

    Sub New()

        ' At design time no handlers are attached, so Main is never touched by the designer.
        If IsDesignMode() Then
            Return
        End If

        AddHandler Shown, Sub(sender As Object, e As EventArgs)

                              ' Only include specific forms not all - BaseForm might be inherited for no reason!
                              Dim DoWork As Boolean = False

                              ' Select Case True takes the first matching case. Splash, graph and
                              ' message box forms fall into empty cases and are skipped.
                              Select Case True
                                  Case TypeOf Me Is FrmSplash
                                  Case TypeOf Me Is FrmGraphs
                                  Case TypeOf Me Is MyMessageBoxForm
                                  Case Else
                                      DoWork = True
                              End Select

                              If Not DoWork Then Return

                              ' Need to create a unique identifier tag to hold values in DMOriginalColors
                              Dim rnd As New Random
                              ' Tag is 1 to 99,999,998 because the upper bound of Next is
                              ' exclusive. If the tag is already in the list, this form is neither
                              ' registered nor subscribed.
                              DMTag = rnd.Next(1, 99999999).ToString

                              ' Use gmTag only on Forms
                              Dim foundf As DMForms = Main.DMOriginalColors.Find(Function(s As DMForms) s.DMTag = DMTag)
                              If foundf Is Nothing Then

                                  ' Add Forms BackColor and ForeColor to array OnShown
                                  Main.DMOriginalColors.Add(New DMForms(DMTag, BackColor, ForeColor))

                                  ' Applies the current theme at once so the form matches before
                                  ' any later change event.
                                  dmMain_DarkModeChangeEvent()

                                  ' If DarkMode changes then need to update any new Forms/UC
                                  AddHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
                              End If

                          End Sub

        ' Drops this form's dark mode entry and subscription when the form is disposed; a dialog
        ' that is closed and shown again keeps them.
        AddHandler Disposed, Sub(sender As Object, e As EventArgs)
                                   RemoveHandler Main.dmMain.DarkModeChangeEvent, AddressOf dmMain_DarkModeChangeEvent
                                   Main.DMOriginalColors.RemoveAll(Function(s As DMForms) s.DMTag = DMTag)
                               End Sub
    End Sub

    Private Sub dmMain_DarkModeChangeEvent()

        Dim foundf As DMForms = Main.DMOriginalColors.Find(Function(s As DMForms) s.DMTag = DMTag)

        If Not foundf Is Nothing Then

            ' Update Form
            If Not Main.IsDarkMode Then

                ' Light mode restores the colours captured at first show, before any dark colours
                ' were applied.
                BackColor = foundf.BackColor
                ForeColor = foundf.ForeColor

            Else

                BackColor = DMColors.Background
                ForeColor = DMColors.Text
                If Not String.IsNullOrEmpty(DarkMode.DMFont) Then Font = New Drawing.Font(DarkMode.DMFont, Font.Size)
            End If
        End If

        ' Runs even when the form has no entry in the list.
        DarkMode.ApplySystemDarkTheme(Me, Main.IsDarkMode)

        Invalidate()
    End Sub

    Private Property DMTag As String
        Get
            Return _dmTag
        End Get
        Set(value As String)
            _dmTag = value
        End Set
    End Property

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Protected Overrides Sub WndProc(ByRef m As Message)

        Select Case m.Msg
            ' Lets the main form save before Windows ends the session. The message still goes to
            ' the base handler for the default reply.
            Case WM_QUERYENDSESSION
                fMain.WindowsShutdown()
        End Select

        MyBase.WndProc(m)
    End Sub

End Class
