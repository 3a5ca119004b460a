''' <summary>
''' Runs PopAlert.exe under mono in the output folder after deleting PopAlert.ini. It judges startup
''' by the file reappearing with an AlarmSound= line within 30 seconds, polling every 200 ms and
''' killing the process once that line is seen. The tests check the default values written, and that
''' an argument other than Boot makes the program exit without writing the file.
''' </summary>
Public Class StartTests
    Private ReadOnly Ini As String = Folder & "/PopAlert.ini"

    Private Function Start(ByVal argument As String) As Process
        File.Delete(Ini)
        Return Process.Start(New ProcessStartInfo("mono", "PopAlert.exe " & argument) With {.WorkingDirectory = Folder, .UseShellExecute = False})
    End Function

    ' True when the program, started with no PopAlert.ini, writes it and runs on.
    Private Function Starts(ByVal argument As String) As Boolean
        Using p As Process = Start(argument)
            Dim deadline As Date = Now.AddSeconds(30)
            Do Until p.HasExited OrElse Now > deadline
                If File.Exists(Ini) AndAlso File.ReadAllText(Ini).Contains("AlarmSound=") Then
                    p.Kill()
                    Return True
                End If
                Threading.Thread.Sleep(200)
            Loop
            ' A process still running at the deadline without the marker line is killed and counts
            ' as a failed start.
            If Not p.HasExited Then p.Kill()
        End Using
        Return False
    End Function

    <Fact>
    Public Sub Start_CreatesIniWithDefaultsAndPicksTheWav()
        Assert.True(Starts(""))
        Dim values As New PopAlert.IniFile(Ini)
        Assert.Equal("localhost", values.GetString("POP3", "Hostname", ""))
        Assert.Equal("110", values.GetString("POP3", "Port", ""))
        Assert.Equal("2", values.GetString("POP3", "Interval", ""))
        Assert.Equal("alarm.wav", values.GetString("POP3", "AlarmSound", ""))
    End Sub

    <Fact>
    Public Sub Start_WithBootStarts_WithAnyOtherArgumentEnds()
        Assert.True(Starts("Boot"))
        Using p As Process = Start("Other")
            Assert.True(p.WaitForExit(30000))
        End Using
        ' Start deleted the file first, so its absence shows the exit came before anything was
        ' written.
        Assert.False(File.Exists(Ini))
    End Sub
End Class
