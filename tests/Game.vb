Imports System.IO

''' <summary>
''' Lays out game folders with the stand-ins of stubs/ and answers the program's modal boxes as a
''' user would.
''' </summary>
Friend Module Game
    Friend ReadOnly Stubs As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "stubs")
    Friend ReadOnly Ok As Action(Of Form) = Sub(box) box.AcceptButton.PerformClick()

    ''' <summary>A new game folder holding the game stand-in under its four names.</summary>
    Friend Function LayOut() As String
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        For Each name In {"PsuIlluminus.exe", "PsuIlluminusOff.exe", "option.exe", "online.exe"}
            File.Copy(Path.Combine(Stubs, "game.sh"), Path.Combine(folder, name))
        Next
        Return folder
    End Function

    ''' <summary>
    ''' Under the test host Application.StartupPath is the host's own folder: the folder in Form1's
    ''' paths is moved to the game folder, their file names kept.
    ''' </summary>
    Friend Function MoveTo(form As Form1, folder As String) As Form1
        For Each field In GetType(Form1).GetFields()
            If field.FieldType Is GetType(String) Then
                field.SetValue(form, CStr(field.GetValue(form)).Replace(Application.StartupPath, folder))
            End If
        Next
        Return form
    End Function

    ''' <summary>
    ''' Runs action and answers each modal box it opens with the next of steps, or with OK once
    ''' none is left. Returns the captions of the boxes in order.
    ''' </summary>
    Friend Function Answer(action As Action, ParamArray steps As Action(Of Form)()) As List(Of String)
        Dim captions As New List(Of String)
        Dim pending As New Queue(Of Action(Of Form))(steps)
        Dim last As Form = Nothing
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick,
            Sub()
                Dim box = Application.OpenForms.OfType(Of Form)().LastOrDefault(
                    Function(f) f.Visible AndAlso f.AcceptButton IsNot Nothing AndAlso f IsNot last)
                If box Is Nothing Then Return
                last = box
                captions.Add(box.Text)
                If pending.Count > 0 Then pending.Dequeue()(box) Else Ok(box)
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return captions
    End Function

    ''' <summary>Waits up to 10 s for condition to come true.</summary>
    Friend Sub WaitFor(condition As Func(Of Boolean))
        Dim until = DateTime.Now.AddSeconds(10)
        Do Until condition() OrElse DateTime.Now > until
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    ''' <summary>The stand-in's record, a line "name arguments" per start, once it holds count lines.</summary>
    Friend Function Started(folder As String, Optional count As Integer = 1) As String()
        Dim record = Path.Combine(folder, "stub.log")
        Dim lines As String() = {}
        WaitFor(Function()
                    If File.Exists(record) Then lines = File.ReadAllLines(record)
                    Return lines.Length >= count
                End Function)
        Return lines.Select(Function(line) line.TrimEnd()).ToArray()
    End Function
End Module
