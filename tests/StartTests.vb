''' <summary>
''' The program's start: the main form created and loaded as the program does it.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub TheLoadedFormShowsVersionReleaseNotesScannerTypesAndTabs()
        Errors.Clear()
        Dim Form As FrmMain = StartProgram()
        Try
            Assert.True(WaitFor(Function() Main.ProgramFinishedLoading))
            Assert.Equal("Version: " & Main.VersionNumber, Form.Label69.Text)
            Assert.StartsWith("Version " & Main.VersionNumber, Form.RichTextBox1.Text)

            ' The scanner list is the model names, "None" first and HomePatrol with its hyphen.
            Dim Types As List(Of String) = Form.ComboBox11.Items.Cast(Of String).ToList
            Assert.Equal("None", Types(0))
            Assert.Contains("HomePatrol-1", Types)
            Assert.Contains("BCD996XT", Types)
            Assert.Equal([Enum].GetNames(GetType(Main.RadioType)).Length, Types.Count)

            Dim Tabs As String() = Form.TabControl1.TabPages.Cast(Of TabPage).Select(Function(t) t.Text.Trim).ToArray
            Assert.Equal({"Source Client", "Web Server", "Metadata", "Audio Monitor & Test", "Audio Scope", "Test & Extras", "Options", "About"}, Tabs)
            Assert.Empty(Errors)
        Finally
            StopProgram(Form)
        End Try
    End Sub

End Class
