''' <summary>
''' Shows nine graphs stacked vertically, labels them on load, and restores and saves the window
''' state, location and size through fields on Main. FormFinishedLoading keeps Resize and
''' LocationChanged from saving the values the form passes through while Load applies them. Plot
''' switches all graphs on or off together. Closing saves the window state, unchecks Test_CheckBox2
''' on fMain and disposes the form, and Disposed then clears Main.FrmGraphs1.
''' </summary>
Friend Class FrmGraphs

	Private FormFinishedLoading As Boolean


	Private Sub FrmGraphs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Common_PS_RF.SetFormIcon(Me)
		' Each of these assignments can raise Resize or LocationChanged, and those handlers save
		' nothing yet because the flag is still False.
		Me.WindowState = Main.FrmGraphsWindowState
		Me.Location = Main.FrmGraphsLocation		'Windows automatically fixes this so the title bar is onscreen.
		Me.Size = Main.FrmGraphsSize
		' The location is only checked in the Normal state, the same condition
		' OnFormWindowStateChanged uses.
		If Me.WindowState = FormWindowState.Normal Then Common_PS_RF.CheckFormLocation(Me)

		Graph1.Text1 = "GC Managed Memory Bytes"
		Graph2.Text1 = "Virtual Memory Bytes"
		Graph3.Text1 = "Working Memory Bytes"
		Graph4.Text1 = "Private Memory Bytes"
		Graph5.Text1 = "Handles"
		Graph6.Text1 = "GDI Objects"
		Graph7.Text1 = "User Objects"
		Graph8.Text1 = "Threads"
		Graph9.Text1 = "CPU"
		' The graphs keep no readings until plotting is switched on.
		Plot(True)

		' Queued messages are processed before the flag is set, so the events they raise still see
		' it as False.
		Application.DoEvents()
		FormFinishedLoading = True

	End Sub

	Private Sub FrmGraphs_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

		'Resize the graphs to usable before the graphs apply the right co-ordinates.
		Graph1.Left = 4
		Graph2.Left = Graph1.Left
		Graph3.Left = Graph2.Left
		Graph4.Left = Graph3.Left
		Graph5.Left = Graph4.Left
		Graph6.Left = Graph5.Left
		Graph7.Left = Graph6.Left
		Graph8.Left = Graph7.Left
		Graph9.Left = Graph8.Left

		' Every graph gets the same width: a form 360 wide gives graphs 336 wide.
		Graph1.Width = CInt(Me.Width - 24)
		Graph2.Width = Graph1.Width
		Graph3.Width = Graph2.Width
		Graph4.Width = Graph3.Width
		Graph5.Width = Graph4.Width
		Graph6.Width = Graph5.Width
		Graph7.Width = Graph6.Width
		Graph8.Width = Graph7.Width
		Graph9.Width = Graph8.Width

		' Each graph takes about a ninth of the form height less 7. A height of 404 gives
		' CInt(44.89) = 45, and 45 - 7 = 38.
		Graph1.Height = CInt(Me.Height / 9) - 7
		Graph2.Height = Graph1.Height
		Graph3.Height = Graph2.Height
		Graph4.Height = Graph3.Height
		Graph5.Height = Graph4.Height
		Graph6.Height = Graph5.Height
		Graph7.Height = Graph6.Height
		Graph8.Height = Graph7.Height
		Graph9.Height = Graph8.Height

		' Each graph starts 2 pixels below the one above, so with a height of 38 the tops are 4,
		' 44, 84 and so on down to 324.
		Graph1.Top = 4
		Graph2.Top = Graph1.Bottom + 2
		Graph3.Top = Graph2.Bottom + 2
		Graph4.Top = Graph3.Bottom + 2
		Graph5.Top = Graph4.Bottom + 2
		Graph6.Top = Graph5.Bottom + 2
		Graph7.Top = Graph6.Bottom + 2
		Graph8.Top = Graph7.Bottom + 2
		Graph9.Top = Graph8.Bottom + 2

		'This form will resize many times before the size is right for various methods.
		'Don't run these methods oversized, or many pointless times.
		If FormFinishedLoading = True AndAlso Me.WindowState = FormWindowState.Normal Then Main.FrmGraphsSize = Me.Size

	End Sub

	Private Sub FrmGraphs_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged

		'The form seems to "load" many times before it is right.  Check that it is loaded before saving.
		If FormFinishedLoading = True AndAlso Me.WindowState = FormWindowState.Normal Then Main.FrmGraphsLocation = Me.Location

	End Sub

	Private Sub FrmGraphs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

		If e.KeyCode = Keys.Escape Then Me.Close()

	End Sub

	Private Sub FrmGraphs_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

		' The window state is saved only on close, while size and location are saved as they
		' change.
		Main.FrmGraphsWindowState = Me.WindowState
		Main.fMain.Test_CheckBox2.Checked = False

		' Disposing raises Disposed, which clears Main.FrmGraphs1.
		MyBase.Dispose()

	End Sub

	Private Sub FrmGraphs_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
		Main.FrmGraphs1 = Nothing
	End Sub

	''' <summary>
	''' Sets the same Plot flag on all nine graphs.
	''' </summary>
	Public Sub Plot(ByVal Plot As Boolean)

		Graph1.Plot = Plot
		Graph2.Plot = Plot
		Graph3.Plot = Plot
		Graph4.Plot = Plot
		Graph5.Plot = Plot
		Graph6.Plot = Plot
		Graph7.Plot = Plot
		Graph8.Plot = Plot
		Graph9.Plot = Plot

	End Sub

	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

		'Prevent a screen artifact: A black line when minimizing.
		Dim PrevWindowState As FormWindowState = Me.WindowState
		MyBase.WndProc(m)
		' Comparing the state from before and after the base handling detects a state change
		' caused by this message.
		If Me.WindowState <> PrevWindowState Then OnFormWindowStateChanged(EventArgs.Empty)

	End Sub

	Protected Overridable Sub OnFormWindowStateChanged(ByVal e As EventArgs)

		If Me.WindowState = FormWindowState.Normal Then Common_PS_RF.CheckFormLocation(Me)

	End Sub

End Class
