Imports System.IO

''' <summary>Job 8: ForcingAA.exe started in a game folder with a command-line switch, as a user starts it.</summary>
Public Class SwitchTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own game folder, which Dispose deletes together with everything copied
    ''' into it.
    ''' </summary>
    Private ReadOnly folder As String = LayOut()

    Public Sub New()
        ' ForcingAA.exe beside the game, with the libraries it loads.
        Dim program = AppDomain.CurrentDomain.BaseDirectory
        ' Files whose names begin with ForcingAA.exe, along with the System libraries, are copied
        ' so the program starts from the game folder as its own.
        For Each name In Directory.GetFiles(program).Select(AddressOf Path.GetFileName)
            If name.StartsWith("ForcingAA.exe") OrElse name.StartsWith("System.") Then
                File.Copy(Path.Combine(program, name), Path.Combine(folder, name))
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    Private Function Start(argument As String) As Process
        ' UseShellExecute must be False so that the environment variable below can be set and the
        ' working directory applies directly.
        Dim info As New ProcessStartInfo("mono", "ForcingAA.exe " & argument) With {
            .WorkingDirectory = folder, .UseShellExecute = False}
        ' The program's user.config goes into the game folder, which the test deletes.
        info.EnvironmentVariables("XDG_DATA_HOME") = folder
        Return Process.Start(info)
    End Function

    <Theory>
    <InlineData("-bs", "bioshock.exe", "bioshock.exe -PSU")>
    <InlineData("-ut", "UT3.exe", "UT3.exe -PSU")>
    <InlineData("-nm", Nothing, "PsuIlluminus.exe -PSU")>
    Public Sub SwitchStartsTheGameAndEnds(switch As String, copy As String, record As String)
        ' For -nm, old copies are planted so the test can show they are deleted.
        If copy Is Nothing Then
            File.WriteAllText(Path.Combine(folder, "bioshock.exe"), "old copy")
            File.WriteAllText(Path.Combine(folder, "UT3.exe"), "old copy")
        End If
        Dim program = Start(switch)
        ' The program must end by itself within 30 seconds with exit code 0.
        Assert.True(program.WaitForExit(30000))
        Assert.Equal(0, program.ExitCode)
        Assert.Equal({record}, Started(folder))
        For Each name In {"bioshock.exe", "UT3.exe"}
            Assert.Equal(name = copy, File.Exists(Path.Combine(folder, name)))
        Next
    End Sub

    <Fact>
    Public Sub OtherArgumentOpensTheWindow()
        ' Switches are matched by case, so -Bs is none of them: the window stays open, nothing
        ' starts, and no copy is made.
        Dim program = Start("-Bs")
        Assert.False(program.WaitForExit(5000))
        program.Kill()
        Assert.Empty(Started(folder, 0))
        Assert.False(File.Exists(Path.Combine(folder, "bioshock.exe")))
    End Sub
End Class
