Option Compare Text

''' <summary>
''' The settings file: the program is started, a setting is changed, the program is closed (its
''' FormClosing saves through WriteConfig) and started again on the same data folder (its Load
''' reads through ReadConfig).
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SettingsOfEachKindSurviveARestart()
        Dim Root As String = NewDataRoot()
        Dim Form As FrmMain = StartProgram(Root)
        Form.CheckBox10.Checked = True                 ' check box
        Form.TextBox17.Text = "Feed %ST"               ' text
        Main.FiltersList.Clear()                       ' list
        Main.FiltersList.AddRange({"1200", "300"})
        Form.TrackBar7.Value = 42                      ' number (speaker level, kept in Main)
        Form.Label112.Text = "/srv/feed/"              ' path
        StopProgram(Form)

        Main.FiltersList.Clear()
        Main.LeftSpeakerOut = 30
        Form = StartProgram(Root)
        Try
            Assert.True(Form.CheckBox10.Checked)
            Assert.Equal("Feed %ST", Form.TextBox17.Text)
            Assert.Equal(New String() {"1200", "300"}, Main.FiltersList.ToArray)
            Assert.Equal(42, Form.TrackBar7.Value)
            Assert.Equal(42, Main.LeftSpeakerOut)
            Assert.Equal("/srv/feed/", Form.Label112.Text)
        Finally
            StopProgram(Form)
        End Try
    End Sub

    ''' <summary>
    ''' An emptied custom metadata format is saved as BLANK and comes back empty instead of the
    ''' "%C" default a missing key gives.
    ''' </summary>
    <Fact>
    Public Sub AnEmptyCustomFormatStaysEmpty()
        Dim Root As String = NewDataRoot()
        Dim Form As FrmMain = StartProgram(Root)
        Assert.Equal("%C", Form.TextBox15.Text)
        Form.TextBox15.Text = String.Empty
        StopProgram(Form)

        Form = StartProgram(Root)
        Try
            Assert.Equal(String.Empty, Form.TextBox15.Text)
            Assert.Equal(String.Empty, Main.MetadataCustomFormat)
        Finally
            StopProgram(Form)
        End Try
    End Sub

End Class
