''' <summary>
''' Writes timestamped test entries to Test.txt under ProgramDataFilesPath, either replacing the
''' file or appending to it, after removing a fixed folder prefix from the text.
''' </summary>
Module Test

    Public Sub Test_FileWrite(ByVal Data As String, ByVal Append As Boolean)
        ' Any failure, such as a missing folder, is caught and discarded, so callers never see an
        ' error.
        Try
            ' No line break is added, so appended entries run together unless Data ends with one.
            Data = GetCurrentDateTime(1) & " - " & Data.Replace("C:\Users\devuser\OneDrive\Documents\Visual Studio\Projects", String.Empty)

            If Not Append Then
                System.IO.File.WriteAllText(ProgramDataFilesPath & "Test.txt", Data)
            Else
                System.IO.File.AppendAllText(ProgramDataFilesPath & "Test.txt", Data)
            End If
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

    Public Sub d(ByVal obj1 As Object)

    End Sub
    Public Sub d(ByVal Bytes() As Byte)

    End Sub
    Public Sub d(ByVal Bytes() As Byte, ByVal Length As Integer)

    End Sub
    Public Sub d1(ByVal From As Integer, ByVal obj1 As Object)

    End Sub
    Public Sub d2(ByVal obj1 As Object)

    End Sub

    Public Sub dr(ByVal Str1 As String)

    End Sub
    Public Sub DebugPrint(ByVal Message As String)

    End Sub
End Module
