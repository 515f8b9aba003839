''' <summary>
''' Displays the performance graphs
''' </summary>
Friend Class FrmGraphs : Inherits BaseForm

    ''' <summary>
    ''' Keeps Resize and LocationChanged from saving size and position while Load is still applying
    ''' the stored window state, location and size, since those assignments raise the same events.
    ''' </summary>
    Private FormFinishedLoading As Boolean

    Private Sub FrmGraphs_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Common_PS_RF.SetFormIcon(Me)

        ' Restores the stored window state first, then location and size. The on-screen check runs
        ' only for a normal window, because a minimized or maximized window's position is not its
        ' restore position.
        WindowState = FrmGraphsWindowState
        Location = FrmGraphsLocation
        Size = FrmGraphsSize
        If WindowState = FormWindowState.Normal Then
            Common_PS_RF.CheckFormLocation(Me)
        End If

        Graph1.Text1 = "GC Managed Memory Bytes"
        Graph2.Text1 = "Virtual Memory Bytes"
        Graph3.Text1 = "Working Memory Bytes"
        Graph4.Text1 = "Private Memory Bytes"
        Graph5.Text1 = "Handles"
        Graph6.Text1 = "GDI Objects"
        Graph7.Text1 = "User Objects"
        Graph8.Text1 = "Threads"
        Graph9.Text1 = "CPU"

        ' Lets queued move and resize messages run before the flag is set, so they cannot
        ' overwrite the stored values.
        Application.DoEvents()
        FormFinishedLoading = True

    End Sub

    Private Sub FrmGraphs_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        Graph1.Left = 4
        Graph2.Left = Graph1.Left
        Graph3.Left = Graph2.Left
        Graph4.Left = Graph3.Left
        Graph5.Left = Graph4.Left
        Graph6.Left = Graph5.Left
        Graph7.Left = Graph6.Left
        Graph8.Left = Graph7.Left
        Graph9.Left = Graph8.Left

        ' All nine graphs share one left edge of 4 and a width 24 pixels less than the form's
        ' outer width.
        Graph1.Width = Me.Width - 24
        Graph2.Width = Graph1.Width
        Graph3.Width = Graph2.Width
        Graph4.Width = Graph3.Width
        Graph5.Width = Graph4.Width
        Graph6.Width = Graph5.Width
        Graph7.Width = Graph6.Width
        Graph8.Width = Graph7.Width
        Graph9.Width = Graph8.Width

        ' The graphs split the height into nine equal rows. For example, a height of 900 gives 900
        ' / 9 - 7 = 93 per graph. With a top of 4 and a gap of 2, Graph9 then starts at 4 + 8 * 95
        ' = 764.
        Graph1.Height = CInt(Me.Height / 9) - 7
        Graph2.Height = Graph1.Height
        Graph3.Height = Graph2.Height
        Graph4.Height = Graph3.Height
        Graph5.Height = Graph4.Height
        Graph6.Height = Graph5.Height
        Graph7.Height = Graph6.Height
        Graph8.Height = Graph7.Height
        Graph9.Height = Graph8.Height

        Graph1.Top = 4
        Graph2.Top = Graph1.Bottom + 2
        Graph3.Top = Graph2.Bottom + 2
        Graph4.Top = Graph3.Bottom + 2
        Graph5.Top = Graph4.Bottom + 2
        Graph6.Top = Graph5.Bottom + 2
        Graph7.Top = Graph6.Bottom + 2
        Graph8.Top = Graph7.Bottom + 2
        Graph9.Top = Graph8.Bottom + 2

        ' Only a normal-state size is saved, so a maximized size never replaces the restore size.
        If FormFinishedLoading AndAlso WindowState = FormWindowState.Normal Then
            FrmGraphsSize = Size
        End If

    End Sub

    Private Sub FrmGraphs_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If FormFinishedLoading AndAlso WindowState = FormWindowState.Normal Then
            FrmGraphsLocation = Location
        End If

    End Sub

    Private Sub FrmGraphs_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then

            Close()

        End If

    End Sub

    Private Sub FrmGraphs_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        FrmGraphsWindowState = WindowState
        ' Saves the window state for the next opening, unchecks the main form's checkbox, then
        ' disposes the form.
        fMain.Test_CheckBox2.Checked = False
        MyBase.Dispose()
    End Sub

    Private Sub FrmGraphs_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Clears the shared reference once this instance is disposed.
        FrmGraphs1 = Nothing
    End Sub

#Region "KeepFormWithinScreenArea"

    ''' <summary>
    ''' Compares the window state before and after base message handling and calls
    ''' OnFormWindowStateChanged only when the state actually changed.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        '-- Raise event when form state is changed.
        Dim mCurrentFormState As Windows.Forms.FormWindowState = Me.WindowState
        MyBase.WndProc(m)
        If Me.WindowState <> mCurrentFormState Then
            Me.OnFormWindowStateChanged(EventArgs.Empty)
        End If
    End Sub

    Protected Overridable Sub OnFormWindowStateChanged(e As EventArgs)
        '-- Minimized form has a top and left position at negative 32000.
        If Me.WindowState = FormWindowState.Normal Then
            ' Rechecks the location after the form returns to normal state.
            Call CheckFormLocation(Me)
        End If
    End Sub
#End Region

End Class
