Option Compare Text

Imports System.Reflection

''' <summary>
''' The look-and-feel jobs of the main form, each through the handler the user's action reaches:
''' the performance graphs window, the caption in the notification area, the program icon, dark
''' mode on the next start, the status logs with the date and time format, the "Are You Sure"
''' prompts, opening folders and links with no file manager or browser, and the test tone sliders.
''' </summary>
Public Class RemainingJobsTests

    ''' <summary>Starts the program with the version check off, so no tick reaches the internet.</summary>
    Private Function Start(Optional ByVal Root As String = Nothing) As FrmMain
        Dim Form As FrmMain = StartProgram(Root)
        Form.CheckBox14.Checked = False
        Return Form
    End Function

    ''' <summary>
    ''' Raises a control's own event method (OnDropDownClosed, OnLinkClicked ...) as the control
    ''' does when the user acts on it.
    ''' </summary>
    Private Sub Raise(ByVal Target As Control, ByVal Method As String, ByVal e As EventArgs)
        Target.GetType.GetMethod(Method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Target, {e})
    End Sub

    ''' <summary>Selects the tab pages that hold Target, so it is shown and can be clicked.</summary>
    Private Sub Bring(ByVal Target As Control)
        Dim Parent As Control = Target.Parent
        Do Until Parent Is Nothing
            If TypeOf Parent Is TabPage Then CType(Parent.Parent, TabControl).SelectedTab = CType(Parent, TabPage)
            Parent = Parent.Parent
        Loop
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Clicks Button and answers the program's message box with Answer; returns the box's text.
    ''' </summary>
    Private Function ClickAndAnswer(ByVal Button As Button, ByVal Answer As DialogResult) As String
        Dim Text As String = Nothing
        Dim Answerer As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler Answerer.Tick,
            Sub()
                For Each Box As MyMessageBoxForm In Application.OpenForms.OfType(Of MyMessageBoxForm).ToList
                    Answerer.Stop()
                    Text = Box.Controls.Find("RichTextBox1", True)(0).Text
                    Box.DialogResult = Answer
                Next
            End Sub
        Answerer.Start()
        Bring(Button)
        Button.PerformClick()
        Answerer.Dispose()
        Return Text
    End Function

    ''' <summary>Selects every tab page under Parent in turn and paints the form each time.</summary>
    Private Sub ShowEveryTab(ByVal Form As Form, ByVal Parent As Control)
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is TabControl Then
                Dim Tabs As TabControl = CType(Child, TabControl)
                For Each Page As TabPage In Tabs.TabPages
                    Tabs.SelectedTab = Page
                    Form.Refresh()
                    Application.DoEvents()
                    ShowEveryTab(Form, Page)
                Next
            Else
                ShowEveryTab(Form, Child)
            End If
        Next
    End Sub

    <Fact>
    Public Sub PerformanceGraphsReopenWhereTheUserLeftThem()
        Dim Root As String = NewDataRoot()
        Dim Form As FrmMain = Start(Root)
        Form.Test_CheckBox2.Checked = True
        Assert.True(Main.FrmGraphs1.Visible)
        Main.FrmGraphs1.Location = New Point(40, 30)
        Main.FrmGraphs1.Size = New Size(300, 400)
        Application.DoEvents()
        StopProgram(Form)

        Form = StartProgram(Root)
        Try
            ' The saved check box opens the graphs on the first 10th tick of the general timer.
            Assert.True(WaitFor(Function() Main.FrmGraphs1 IsNot Nothing AndAlso Main.FrmGraphs1.Visible))
            Assert.Equal(New Point(40, 30), Main.FrmGraphs1.Location)
            Assert.Equal(New Size(300, 400), Main.FrmGraphs1.Size)
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' With the form in the notification area, the caption becomes the tray text, cut to the 63
    ''' characters NotifyIcon takes; in balloon mode the tray text stays empty.
    ''' </summary>
    <Fact>
    Public Sub CustomCaptionGoesToTheTrayCutTo63Characters()
        Dim Form As FrmMain = Start()
        Try
            Form.CheckBox2.Checked = False
            Form.NotifyIcon1.Visible = True
            Form.TextBox17.Text = "Feed " & New String("x"c, 80)
            Assert.Equal("RadioFeed Feed " & New String("x"c, 80), Form.Text)
            Assert.Equal(Form.Text.Substring(0, 63), Form.NotifyIcon1.Text)

            Form.CheckBox2.Checked = True
            Form.TextBox17.Text = "Feed %ST"
            Assert.Equal(String.Empty, Form.NotifyIcon1.Text)
        Finally
            Form.NotifyIcon1.Visible = False
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' A colour choice draws the icon's colour band, the activity colour frames that band, and a
    ''' selected icon file that cannot be read falls back to the program's own icon.
    ''' </summary>
    <Fact>
    Public Sub ProgramIconTakesTheChosenColours()
        Dim Form As FrmMain = Start()
        Try
            Form.CheckBox26.Checked = True
            Form.ComboBox22.Text = "Lime"
            Form.ComboBox21.Text = "Red"
            Using Idle As Bitmap = Form.Icon.ToBitmap, Active As Bitmap = Main.IconActivity.ToBitmap
                Assert.Equal(Color.Red.ToArgb, Idle.GetPixel(8, 8).ToArgb)
                Assert.Equal(Color.Lime.ToArgb, Active.GetPixel(0, 8).ToArgb)
                Assert.Equal(Color.Red.ToArgb, Active.GetPixel(8, 8).ToArgb)
            End Using

            Main.SelectedIcon = Path.Combine(Main.ProgramDataFilesPath, "missing.ico")
            Form.ComboBox21.Text = "Selected Icon"
            Assert.Equal("Normal", Form.ComboBox21.Text)
            Assert.Same(Main.OriginalIcon, Main.IconNonActivity)
        Finally
            Main.SelectedIcon = String.Empty
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' Dark mode chosen in Options takes effect on the next start, and every tab then draws its
    ''' controls, the dark combo boxes included, without an exception.
    ''' </summary>
    <Fact>
    Public Sub DarkModeComesOnAtTheNextStartAndDraws()
        Dim Root As String = NewDataRoot()
        Dim Form As FrmMain = Start(Root)
        Form.ComboBox45.SelectedIndex = 1
        StopProgram(Form)

        Errors.Clear()
        Form = StartProgram(Root)
        Try
            Assert.True(Main.IsDarkMode)
            ShowEveryTab(Form, Form)
            Assert.Equal(DMColors.Background, Form.ComboBox45.BackColor)
            Assert.Empty(Errors)
        Finally
            Main.DarkModeMode = 0
            StopProgram(Form)
            DarkMode.SetDarkMode()
        End Try
    End Sub

    ''' <summary>
    ''' A web server message goes to its status grid and its log file, stamped in the chosen date
    ''' format and 24-hour time; the file keeps its header and only the newest 1000 entries.
    ''' </summary>
    <Fact>
    Public Sub StatusLogUsesTheChosenDateAndTimeAndKeeps1000Entries()
        Dim Form As FrmMain = Start()
        Try
            Dim LogFile As String = Main.ProgramDataFilesPath & "Web Server Log.txt"
            File.WriteAllLines(LogFile, {"Web Server Log - Last 1000 Entries"}.Concat(Enumerable.Range(1, 1200).Select(Function(i) "old " & i)))

            Form.ComboBox25.Text = "dd/MM/yyyy"
            Raise(Form.ComboBox25, "OnDropDownClosed", EventArgs.Empty)
            Form.CheckBox8.Checked = True
            Form.WriteStatusGrids_Logging_Common("WS", "Web Server Started On Port 8000 (HTTP)")

            Dim Stamp As String = CStr(Form.DataGridView7.Rows(Form.DataGridView7.Rows.Count - 1).Cells(0).Value)
            Assert.Matches("^\d\d/\d\d/\d{4}  \d\d:\d\d:\d\d$", Stamp)
            Assert.Equal(Now.ToString("dd/MM/yyyy"), Stamp.Substring(0, 10))
            Dim Lines As String() = File.ReadAllLines(LogFile)
            Assert.Equal(1001, Lines.Length)
            Assert.Equal("Web Server Log - Last 1000 Entries", Lines(0))
            Assert.Equal("old 202", Lines(1))
            Assert.Equal(Stamp & " - Web Server Started On Port 8000 (HTTP)", Lines(1000))
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' Reset Peak Listeners asks about its own action; Cancel keeps the count and OK resets it.
    ''' The status log's Clear asks the same way.
    ''' </summary>
    <Fact>
    Public Sub AreYouSurePromptsNameTheirActionAndObeyTheAnswer()
        Dim Form As FrmMain = Start()
        Try
            Main.PeakListenersSC = 5
            Dim Question As String = ClickAndAnswer(Form.Button3, DialogResult.Cancel)
            Assert.StartsWith("Reset Peak Listeners", Question)
            Assert.Equal(5, Main.PeakListenersSC)
            ClickAndAnswer(Form.Button3, DialogResult.OK)
            Assert.Equal(0, Main.PeakListenersSC)
            Assert.Equal("0", Form.Label20.Text)

            Form.WriteStatusGrids_Logging_Common("SC", "Connected")
            Assert.StartsWith("Clear Status Log", ClickAndAnswer(Form.Button4, DialogResult.OK))
            Assert.Equal(0, Form.DataGridView5.Rows.Count)
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' With no file manager or browser here, the folder buttons and the links do nothing and
    ''' raise nothing.
    ''' </summary>
    <Fact>
    Public Sub FoldersAndLinksDoNothingWithoutAFileManagerOrBrowser()
        Dim Form As FrmMain = Start()
        Try
            For Each Folder As Button In {Form.Button51, Form.Button52}
                Bring(Folder)
                Assert.True(Folder.CanSelect)
                Folder.PerformClick()
            Next
            For Each Link As LinkLabel In {Form.LinkLabel1, Form.LinkLabel2, Form.LinkLabel4, Form.LinkLabel5}
                Dim Target As LinkLabel.Link = If(Link.Links.Count > 0, Link.Links(0), New LinkLabel.Link)
                Raise(Link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Target))
            Next
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' The fine tone slider can go below the coarse slider's lowest step (50 Hz) without the
    ''' coarse slider being set out of range.
    ''' </summary>
    <Fact>
    Public Sub FineToneSliderBelow26HzKeepsTheCoarseSliderAtItsLowestStep()
        Dim Form As FrmMain = Start()
        Try
            Form.TrackBar13.Value = 10
            Assert.Equal(0, Form.TrackBar10.Value)
            Assert.Equal(10, Main.TestToneFrequency)
            Assert.Equal(Main.TestToneFrequency, Form.TrackBar13.Value)
            Form.TrackBar13.Value = 20
            Assert.Equal(20, Main.TestToneFrequency)
            Assert.Equal("20", Form.Label122.Text)
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' A fine slider frequency between two coarse steps moves the coarse slider without being
    ''' rounded to its step.
    ''' </summary>
    <Fact>
    Public Sub FineToneSliderKeepsFrequenciesBetweenTheCoarseSteps()
        Dim Form As FrmMain = Start()
        Try
            Form.TrackBar13.Value = 1226
            Assert.Equal(24, Form.TrackBar10.Value)
            Assert.Equal(1226, Main.TestToneFrequency)
            Assert.Equal("1226", Form.Label99.Text)
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' The web server's connection grid compares addresses by their octets in order (Mono's grid
    ''' sort does not ask the grid's SortCompare handler, so the handler is called as .NET calls it).
    ''' </summary>
    <Fact>
    Public Sub ConnectionGridSortsAddressesInOrder()
        Dim Form As FrmMain = Start()
        Try
            Dim Grid As DataGridView = Form.DataGridView10
            Grid.Rows.Add(Now.ToString, "10.0.0.5", "80", "Test", "1")
            Grid.Rows.Add(Now.ToString, "9.1.0.1", "80", "Test", "1")
            Dim e As New DataGridViewSortCompareEventArgs(Grid.Columns("IP"), "10.0.0.5", "9.1.0.1", 0, 1)
            GetType(FrmMain).GetMethod("DataGridView10_SortCompare", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {Grid, e})
            Assert.True(e.SortResult > 0)
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' A performance graph narrowed by its window keeps only the readings its new width holds,
    ''' so the newest reading is drawn at the right edge.
    ''' </summary>
    <Fact>
    Public Sub NarrowedPerformanceGraphShowsTheNewestReadings()
        Using G As New Graph With {.Width = 444, .Plot = True}
            For i As Integer = 1 To 441
                G.Value = 10
            Next
            G.Width = 200
            G.Value = 90
            Dim Readings As List(Of Integer) = CType(GetType(Graph).GetField("_List", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(G), List(Of Integer))
            Assert.Equal(197, Readings.Count)
            Assert.Equal(90, Readings.Last)
        End Using
    End Sub

End Class
