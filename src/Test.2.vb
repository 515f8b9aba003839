''' <summary>
''' Test.txt helpers. Test_FileWrite puts a date-time stamp in front of a message, removes a fixed
''' project-folder path prefix, then writes the result to Test.txt under Main.ProgramDataFilesPath
''' and passes it on to d.
''' </summary>
Public Module Test
    Public Sub Test_FileWrite(Data As String, Optional Append As Boolean = True)
        ' Any exception raised while formatting, writing or calling d is caught and discarded, so
        ' the caller never sees it.
        Try
            Data = Common_PS_RF.GetCurrentDateTime(1) & " - " & Data.Replace("C:\Users\devuser\OneDrive\Documents\Visual Studio\Projects", String.Empty)

            ' Append defaults to True; passing False replaces the whole file. No line break is
            ' added, so entries run together unless Data ends with one.
            If Not Append Then IO.File.WriteAllText(Main.ProgramDataFilesPath & "Test.txt", Data) Else IO.File.AppendAllText(Main.ProgramDataFilesPath & "Test.txt", Data)

            d(Data)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Test_MeasureInterval1()
    End Sub

    Public Sub Test_MeasureInterval2()
    End Sub

    Public Sub Test_MeasureIntervalAvg1()
    End Sub

    Public Sub Test_MeasureIntervalAvg2()
    End Sub

    Public Sub d(obj1 As Object)
    End Sub

    Public Sub d(Bytes() As Byte)
    End Sub

    Public Sub d(Bytes() As Byte, Length As Integer)
    End Sub

    Public Sub d1(From As Integer, obj1 As Object)
    End Sub

    Public Sub d2(obj1 As Object)
    End Sub

    Public Sub dr(Str1 As String)
    End Sub
End Module
