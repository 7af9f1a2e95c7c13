Imports System.IO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The window's jobs (shared/JOBS.md), run in a game folder laid out with the stand-ins.</summary>
Public Class FormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets its own freshly laid-out game
    ''' folder, and Dispose removes that folder afterwards.
    ''' </summary>
    Private ReadOnly folder As String = LayOut()

    Public Sub New()
        ' Reset returns My.Settings to its defaults so that the mode, story box and auto-close box
        ' saved by one test do not carry into the next; the assembly attribute keeps tests from
        ' sharing this settings object in parallel.
        ForcingAA.My.Settings.Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete also removes what the tests and the program add to the folder, such
        ' as stub.log, the copied executables and an extracted profile.
        Directory.Delete(folder, True)
    End Sub

    Private Function InGame(name As String) As String
        Return Path.Combine(folder, name)
    End Function

    ''' <summary>Shows Form1 in the game folder; boxes are the captions of the boxes its start shows.</summary>
    Private Function Open(ParamArray boxes As String()) As Form1
        ' MoveTo rewrites Form1's string fields before Show, so the start-up checks look in the
        ' game folder instead of the test host's folder.
        Dim form = MoveTo(New Form1(), folder)
        ' Answer closes each modal box with OK and returns their captions, so calling Open with no
        ' arguments asserts that the start showed no box at all.
        Assert.Equal(boxes, Answer(AddressOf form.Show))
        Return form
    End Function

    <Fact>
    Public Sub StartShowsSavedChoices()
        ' These values are set before Show because the start reads them; index 1 selects the mode
        ' whose description Label1 is then checked against.
        ForcingAA.My.Settings.CbIndex = 1
        ForcingAA.My.Settings.PsuOff = True
        ForcingAA.My.Settings.AutoExit = True
        Dim form = Open()
        Assert.Equal("Forcing AA in PSU 1.03", form.Text)
        Assert.Equal(1, form.ComboBox1.SelectedIndex)
        Assert.StartsWith("Unreal Tournament 3 と同様の", form.Label1.Text)
        Assert.True(form.CheckBox1.Checked)
        Assert.True(form.CheckBox2.Checked)
        Assert.True(form.Button1.Enabled)
        form.Close()
    End Sub

    <Fact>
    Public Sub WrongFolderDisablesLaunch()
        ' Without the online executable the folder counts as wrong, so the start shows exactly one
        ' error box and disables every launch control.
        File.Delete(InGame("PsuIlluminus.exe"))
        Dim form = Open("エラー")
        Assert.False(form.ComboBox1.Enabled)
        Assert.False(form.Button1.Enabled)
        Assert.False(form.CheckBox1.Enabled)
        Assert.Equal(Color.Red, form.Label1.ForeColor)
        Assert.StartsWith("ForcingAA.exe を配置するディレクトリが間違っているみたいです。", form.Label1.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ModeShowsItsTextAndStoryBox()
        Dim form = Open()
        Dim texts = {"BIOSHOCK と同様の", "Unreal Tournament 3 と同様の", "アンチエイリアスをかけないで",
                     "PSUのオプションを起動します。", "PSUの標準ランチャーを起動します。"}
        ' CheckBox1 is checked again before each change, so the loop shows that modes 3 and 4 both
        ' disable and uncheck the story box, while modes 0 to 2 leave it enabled and checked.
        For mode = 0 To 4
            form.CheckBox1.Checked = True
            form.ComboBox1.SelectedIndex = mode
            Assert.StartsWith(texts(mode), form.Label1.Text)
            Assert.Equal(mode <= 2, form.CheckBox1.Enabled)
            Assert.Equal(mode <= 2, form.CheckBox1.Checked)
        Next
        form.Close()
    End Sub

    <Theory>
    <InlineData(0, False, "bioshock.exe", "bioshock.exe -PSU")>
    <InlineData(1, True, "UT3.exe", "UT3.exe -PSU -OFF")>
    <InlineData(2, False, Nothing, "PsuIlluminus.exe -PSU")>
    <InlineData(2, True, Nothing, "PsuIlluminusOff.exe -PSU -OFF")>
    <InlineData(3, False, Nothing, "option.exe -PSU")>
    <InlineData(4, False, Nothing, "online.exe")>
    Public Sub LaunchStartsTheMode(mode As Integer, story As Boolean, copy As String, record As String)
        ' The story-mode file differs from the online one, so a copy shows its source.
        File.AppendAllText(InGame("PsuIlluminusOff.exe"), "# story mode" & vbLf)
        Dim form = Open()
        form.ComboBox1.SelectedIndex = mode
        form.CheckBox1.Checked = story
        form.CheckBox2.Checked = True
        ' A launch that opens no modal box returns an empty caption list; record is the line the
        ' started program writes to stub.log.
        Assert.Empty(Answer(AddressOf form.Button1.PerformClick))
        Assert.Equal({record}, Started(folder))
        ' For example, mode 1 with story on copies PsuIlluminusOff.exe to UT3.exe, and the line
        ' appended above makes that source tell apart from PsuIlluminus.exe; modes 2 to 4 start an
        ' existing file and copy nothing.
        If copy IsNot Nothing Then
            Dim source = If(story, "PsuIlluminusOff.exe", "PsuIlluminus.exe")
            Assert.Equal(File.ReadAllText(InGame(source)), File.ReadAllText(InGame(copy)))
        End If
        ' Only the chosen mode's copy may exist afterwards, so modes 2 to 4 leave neither
        ' bioshock.exe nor UT3.exe behind.
        For Each name In {"bioshock.exe", "UT3.exe"}
            Assert.Equal(name = copy, File.Exists(InGame(name)))
        Next
        ' The auto-close box is checked: modes 0 to 2 close the window, modes 3 and 4 never do.
        Assert.Equal(mode <= 2, form.IsDisposed)
        form.Close()
    End Sub

    <Fact>
    Public Sub UncheckedStoryBoxLaunchesOnlineAgain()
        Dim form = Open()
        form.ComboBox1.SelectedIndex = 2
        form.CheckBox1.Checked = True
        Assert.Empty(Answer(AddressOf form.Button1.PerformClick))
        ' With the story box checked, mode 2 starts the story executable with the extra -OFF
        ' argument.
        Assert.Equal({"PsuIlluminusOff.exe -PSU -OFF"}, Started(folder))
        form.CheckBox1.Checked = False
        Assert.Empty(Answer(AddressOf form.Button1.PerformClick))
        ' Started waits for a second line; the record's last line shows that unchecking the box
        ' switches the same mode back to the online executable.
        Assert.Equal("PsuIlluminus.exe -PSU", Started(folder, 2).Last())
        form.Close()
    End Sub

    <Fact>
    Public Sub LaunchCopiesOnlyWhenTimesDiffer()
        Dim form = Open()
        Dim copy = InGame("bioshock.exe")
        ' The copy is given an extra line but the same last-write time as its source, so a launch
        ' that compares times must leave its content alone.
        Dim time As New DateTime(2020, 1, 1)
        File.Copy(InGame("PsuIlluminus.exe"), copy)
        File.AppendAllText(copy, "# kept" & vbLf)
        File.SetLastWriteTime(copy, time)
        File.SetLastWriteTime(InGame("PsuIlluminus.exe"), time)
        Assert.Empty(Answer(AddressOf form.Button1.PerformClick))
        Assert.EndsWith("# kept" & vbLf, File.ReadAllText(copy))
        ' Once the copy is one minute older than the source, the next launch overwrites it with
        ' the source's content.
        File.SetLastWriteTime(copy, time.AddMinutes(-1))
        Assert.Empty(Answer(AddressOf form.Button1.PerformClick))
        Assert.Equal(File.ReadAllText(InGame("PsuIlluminus.exe")), File.ReadAllText(copy))
        ' After the reset no mode was chosen, so both launches run mode 0, and each one is
        ' recorded as bioshock.exe -PSU.
        Assert.Equal({"bioshock.exe -PSU", "bioshock.exe -PSU"}, Started(folder, 2))
        form.Close()
    End Sub

    <Fact>
    Public Sub ProfileIsExtractedFromChosenFolder()
        ' The driver folder ends up holding only the cabinet atiumdag.dl_, with the plain DLL
        ' removed, while the empty folder has no profile to extract.
        Dim drivers = Directory.CreateDirectory(InGame("driver")).FullName
        Dim empty = Directory.CreateDirectory(InGame("empty")).FullName
        File.WriteAllText(Path.Combine(drivers, "atiumdag.dll"), "profile")
        Process.Start(New ProcessStartInfo("gcab", "-c atiumdag.dl_ atiumdag.dll") With {
            .WorkingDirectory = drivers, .UseShellExecute = False}).WaitForExit()
        File.Delete(Path.Combine(drivers, "atiumdag.dll"))
        ' Putting the stubs folder first on PATH means programs the form starts by name are looked
        ' up there before anywhere else.
        Environment.SetEnvironmentVariable("PATH", Stubs & Path.PathSeparator & Environment.GetEnvironmentVariable("PATH"))
        Dim form = Open()
        Dim cancel As Action(Of Form) = Sub(box) box.CancelButton.PerformClick()
        ' OK on the first box and Cancel on the second ends the press after two boxes, extracting
        ' nothing and leaving Button3 disabled.
        Assert.Equal(2, Answer(AddressOf form.Button2.PerformClick, Ok, cancel).Count)
        Assert.False(File.Exists(InGame("atiumdag.dll")))
        Assert.False(form.Button3.Enabled)

        ' "Browse For Folder" is the caption of Mono's folder dialog.
        form.FolderBrowserDialog1.SelectedPath = empty
        ' The first folder dialog is answered with the empty folder, which leads to a notice and a
        ' second dialog; this step picks the driver folder on that second dialog, giving the five
        ' captions below.
        Dim chooseDrivers As Action(Of Form) = Sub(box)
                                                   form.FolderBrowserDialog1.SelectedPath = drivers
                                                   Ok(box)
                                               End Sub
        Assert.Equal({"任意のプロファイルを選択する", "Browse For Folder", "おしらせ", "Browse For Folder", "おしらせ"},
                     Answer(AddressOf form.Button2.PerformClick, Ok, Ok, chooseDrivers))
        ' The extracted profile keeps its contents in the game folder, and its presence enables
        ' deletion and turns Label5 blue.
        Assert.Equal("profile", File.ReadAllText(InGame("atiumdag.dll")))
        Assert.True(form.Button3.Enabled)
        Assert.Equal(Color.Blue, form.Label5.ForeColor)
        form.Close()
    End Sub

    <Fact>
    Public Sub DeleteProfileResetsState()
        ' A profile already in the folder is detected at start, before any button is pressed.
        File.WriteAllText(InGame("atiumdag.dll"), "profile")
        Dim form = Open()
        Assert.True(form.Button3.Enabled)
        Assert.Equal(Color.Blue, form.Label5.ForeColor)
        Assert.Equal({"おしらせ"}, Answer(AddressOf form.Button3.PerformClick))
        Assert.False(File.Exists(InGame("atiumdag.dll")))
        Assert.False(form.Button3.Enabled)
        Assert.Equal(SystemColors.ControlText, form.Label5.ForeColor)
        Assert.Equal("標準のプロファイルが使用されます。", form.Label5.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub RemoveEverythingDeletesMadeFilesAndCloses()
        For Each name In {"bioshock.exe", "UT3.exe", "atiumdag.dll"}
            File.WriteAllText(InGame(name), "made")
        Next
        Dim form = Open()
        Assert.Equal({"ご利用ありがとうございました！"}, Answer(AddressOf form.Button5.PerformClick))
        ' Ordinal order puts uppercase before lowercase, so the expected list reads
        ' PsuIlluminus.exe, PsuIlluminusOff.exe, online.exe, option.exe.
        Assert.Equal({"PsuIlluminus.exe", "PsuIlluminusOff.exe", "online.exe", "option.exe"},
                     Directory.GetFiles(folder).Select(AddressOf Path.GetFileName).OrderBy(Function(name) name, StringComparer.Ordinal))
        ' Removal ends by disposing the window, so no Close follows.
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ChoicesComeBackAtNextStart()
        ' The main form that My.Application shows; a launch with the auto-close box ends the program.
        Dim form = MoveTo(ForcingAA.My.MyProject.Forms.Form1, folder)
        ' Acting in Shown makes the choices after the window is up, and a mode-2 launch with
        ' auto-close ends the Run loop below.
        AddHandler form.Shown, Sub()
                                   form.ComboBox1.SelectedIndex = 2
                                   form.CheckBox1.Checked = True
                                   form.CheckBox2.Checked = True
                                   form.Button1.PerformClick()
                               End Sub
        ForcingAA.My.MyProject.Application.Run({})
        ' Reload rereads the stored settings, so the next window shows what was saved on exit
        ' rather than values still in memory.
        ForcingAA.My.Settings.Reload()
        Dim again = Open()
        Assert.Equal(2, again.ComboBox1.SelectedIndex)
        Assert.True(again.CheckBox1.Checked)
        Assert.True(again.CheckBox2.Checked)
        again.Close()
        ' Reset restores the defaults and saves them, so the stored choices do not reach later
        ' tests.
        ForcingAA.My.Settings.Reset()
    End Sub
End Class
