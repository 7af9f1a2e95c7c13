''' <summary>
''' Launches the game executable named by PsuIlluminus under one of several names, chosen by combo
''' box or command-line switch, and manages an extra atiumdag.dll file in the same folder. Launch
''' under another name works by copying PsuIlluminus (or PsuIlluminusOff) to bioshock.exe or UT3.exe
''' and starting the copy with "-PSU". Form1_Load checks that the form sits beside PsuIlluminus.exe
''' and handles the -bs, -ut and -nm switches. Button1 does the same launch from the UI, and Button2
''' and Button3 create and remove atiumdag.dll. Button5 deletes every file this form generates.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Every path below is built from the startup folder, so the form only works when run from the
    ''' game's own directory.
    ''' </summary>
    Public StCurrentDir As String = Application.StartupPath
    Public PsuIlluminus As String = StCurrentDir + "\PsuIlluminus.exe"
    Public PsuIlluminusOff As String = StCurrentDir + "\PsuIlluminusOff.exe"
    Public Online As String = StCurrentDir + "\online.exe"
    Public PsuOption As String = StCurrentDir + "\option.exe"
    ''' <summary>
    ''' bioshock and ut3 are not shipped files: they are created as copies of the launch executable
    ''' and deleted again by the -nm switch and Button5.
    ''' </summary>
    Public bioshock As String = StCurrentDir + "\bioshock.exe"
    Public ut3 As String = StCurrentDir + "\UT3.exe"
    ''' <summary>
    ''' Atiumdag is written by Button2 through expand.exe and deleted by Button3 and Button5;
    ''' whether it exists decides the state of Button3 and Label5.
    ''' </summary>
    Public Atiumdag As String = StCurrentDir + "\atiumdag.dll"

    ''' <summary>
    ''' Restores the last combo selection, which raises ComboBox1_SelectedIndexChanged so Label1
    ''' matches it. It then either disables the UI or processes a command-line switch.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.SelectedIndex = My.Settings.CbIndex '前回終了時にセットした選択項目をロード
        ' Without PsuIlluminus.exe nothing can be copied or started, so the launch controls are
        ' disabled and only a warning is shown.
        If Not System.IO.File.Exists(PsuIlluminus) Then
            MessageBox.Show("このディレクトリにPSUはないみたいですよ。" +
                            vbLf + vbCr + "このソフトはPSUの実行ファイル（PsuIlluminus.exe）がある" +
                            "ディレクトリに置いてください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ComboBox1.Enabled = False
            Button1.Enabled = False
            CheckBox1.Enabled = False
            Label1.ForeColor = Color.Red
            Label1.Text = "ForcingAA.exe を配置するディレクトリが間違っているみたいです。" +
                             vbCrLf +
                             "このソフトは、PSUがインストールされた（PsuIlluminus.exeがある）フォルダに" +
                            vbCrLf + "手動でコピーを行ってから実行してください。"
        Else

            Try
                ' args(0) is this program's own path, so 1 < args.Length means at least one real
                ' argument. Only args(1) is read, and an unknown value falls through to the normal
                ' form.
                Dim args() As String = System.Environment.GetCommandLineArgs()
                'コマンドプロンプトの引数が1個以上渡されている場合
                If 1 < args.Length Then
                    Select Case args(1)
                        Case "-bs", "/bs", "-BS", "/BS"
                            ' The copy is refreshed when it is missing or its last-write time
                            ' differs from the source. Equal times are taken to mean the copy is
                            ' current, which avoids recopying on every launch.
                            If Not System.IO.File.Exists(bioshock) Then
                                System.IO.File.Copy(PsuIlluminus, bioshock, True)
                            ElseIf Not System.IO.File.GetLastWriteTime(PsuIlluminus) = System.IO.File.GetLastWriteTime(bioshock) Then
                                System.IO.File.Copy(PsuIlluminus, bioshock, True)
                            Else

                            End If
                            ' A switch launch always uses plain "-PSU" (never "-OFF") and closes
                            ' the form without showing it.
                            System.Diagnostics.Process.Start(bioshock, "-PSU")
                            Me.Close()
                        Case "-ut", "/ut", "-UT", "/UT"
                            If Not System.IO.File.Exists(ut3) Then
                                System.IO.File.Copy(PsuIlluminus, ut3, True)
                            ElseIf Not System.IO.File.GetLastWriteTime(PsuIlluminus) = System.IO.File.GetLastWriteTime(ut3) Then
                                System.IO.File.Copy(PsuIlluminus, ut3, True)
                            Else

                            End If
                            System.Diagnostics.Process.Start(ut3, "-PSU")
                            Me.Close()
                        ' -nm first removes both renamed copies, so afterwards only the original
                        ' executable is left to start.
                        Case "-nm", "/nm", "-NM", "/NM"
                            If System.IO.File.Exists(bioshock) Then
                                System.IO.File.Delete(bioshock)
                            End If
                            If System.IO.File.Exists(ut3) Then
                                System.IO.File.Delete(ut3)
                            End If
                            System.Diagnostics.Process.Start(PsuIlluminus, "-PSU")
                            Me.Close()
                    End Select
                End If
            Catch ex As Exception
                ' A failed copy, delete or start shows the message and closes the form.
                MessageBox.Show("エラー:" & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                Me.Close()
            End Try
        End If

        ' Runs whether or not the executable was found, so the profile status reflects the file on
        ' disk even when the form is disabled.
        If System.IO.File.Exists(Atiumdag) Then
            Button3.Enabled = True
            Label5.ForeColor = Color.Blue
            Label5.Text = "指定したプロファイルが使用されます。"
        End If

        Me.ActiveControl = Button1

    End Sub

    ''' <summary>
    ''' Launches according to ComboBox1. CheckBox1 picks which executable is the copy source and
    ''' adds "-OFF" to the arguments.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim psuOpt As String = "-PSU"
        ' This overwrites the PsuIlluminus field itself, so the chosen source stays in effect for
        ' indices 0 to 2 until the next click resets it.
        If CheckBox1.Checked = True Then
            ' For this launch the copy source is the story-mode executable.
            PsuIlluminus = PsuIlluminusOff
            psuOpt = "-PSU -OFF"
        Else
            PsuIlluminus = StCurrentDir + "\PsuIlluminus.exe"
        End If

        ' Stored so Form1_Load can restore the same choice next time.
        My.Settings.CbIndex = ComboBox1.SelectedIndex '選択した項目をセット

        Try
            ' 0 and 1 copy then start the renamed copy, 2 starts the source directly, 3 starts
            ' option.exe, and 4 starts online.exe with no arguments. Example: CheckBox1 checked
            ' and index 0 copies PsuIlluminusOff.exe to bioshock.exe, then starts it with "-PSU
            ' -OFF".
            Select Case ComboBox1.SelectedIndex
                Case 0
                    If Not System.IO.File.Exists(bioshock) Then
                        System.IO.File.Copy(PsuIlluminus, bioshock, True)
                    ElseIf Not System.IO.File.GetLastWriteTime(PsuIlluminus) = System.IO.File.GetLastWriteTime(bioshock) Then
                        System.IO.File.Copy(PsuIlluminus, bioshock, True)
                    Else

                    End If
                    System.Diagnostics.Process.Start(bioshock, psuOpt)
                    ' CheckBox2 closes the form only after a game launch (indices 0 to 2). The
                    ' option and launcher entries leave it open.
                    If CheckBox2.Checked = True Then Me.Close()
                Case 1
                    If Not System.IO.File.Exists(ut3) Then
                        System.IO.File.Copy(PsuIlluminus, ut3, True)
                    ElseIf Not System.IO.File.GetLastWriteTime(PsuIlluminus) = System.IO.File.GetLastWriteTime(ut3) Then
                        System.IO.File.Copy(PsuIlluminus, ut3, True)
                    Else

                    End If
                    System.Diagnostics.Process.Start(ut3, psuOpt)
                    If CheckBox2.Checked = True Then Me.Close()
                Case 2
                    System.Diagnostics.Process.Start(PsuIlluminus, psuOpt)
                    If CheckBox2.Checked = True Then Me.Close()
                Case 3
                    System.Diagnostics.Process.Start(PsuOption, psuOpt)
                Case 4
                    System.Diagnostics.Process.Start(Online, "")
            End Select
        Catch ex As Exception
            MessageBox.Show("エラー:" & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes bioshock.exe, UT3.exe and atiumdag.dll, each only if present, then closes the form
    ''' even if a delete failed.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If System.IO.File.Exists(bioshock) Then
                System.IO.File.Delete(bioshock)
            End If
            If System.IO.File.Exists(ut3) Then
                System.IO.File.Delete(ut3)
            End If
            If System.IO.File.Exists(Atiumdag) Then
                System.IO.File.Delete(Atiumdag)
            End If

            MessageBox.Show("起動用の一時ファイルを削除しました。" +
                            vbLf + vbCr + "別途、この実行ファイル（ForcingAA.exe）と" +
                            "ユーザーフォルダに作られたアプリケーション設定ファイル（user.config）を" +
                            "エクスプローラなどから削除してください。",
                            "ご利用ありがとうございました！", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        Catch ex As Exception
            MessageBox.Show("エラー:" & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
        Me.Close()

    End Sub

    ''' <summary>
    ''' Updates the description for each entry. Indices 3 and 4 uncheck and disable CheckBox1 so
    ''' Button1 cannot apply the "-OFF" source to option.exe or online.exe.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Select Case ComboBox1.SelectedIndex
            Case 0
                Label1.Text = "BIOSHOCK と同様のアンチエイリアスをかけて起動します。" + _
                vbLf + vbCr + "通常の使用では、これを選択してください。" + _
                vbLf + vbCr + "このモードで起動した場合、一切の公式サポートを自粛してください。" + _
                vbLf + vbCr + vbLf + vbCr + "このモードでの直接起動パラメータは「-bs」です。" + _
                vbLf + vbCr
                CheckBox1.Enabled = True
            Case 1
                Label1.Text = "Unreal Tournament 3 と同様のアンチエイリアスをかけて起動します。" + _
                vbLf + vbCr + "BIOSHOCK 互換モードでパフォーマンス的な問題がある場合、" + _
                vbLf + vbCr + "これを選択すると部分的に改善する可能性があるかもしれません。" + _
                vbLf + vbCr + "このモードで起動した場合、一切の公式サポートを自粛してください。" + _
                vbLf + vbCr + "このモードでの直接起動パラメータは「-ut」です。" + _
                vbLf + vbCr
                CheckBox1.Enabled = True
            Case 2
                Label1.Text = "アンチエイリアスをかけないでPSUを通常起動します。" + _
                vbLf + vbCr + vbLf + vbCr + "このモードでの直接起動パラメータは「-nm」です。" + _
                vbLf + vbCr + vbLf + vbCr + vbLf + vbCr + vbLf + vbCr
                CheckBox1.Enabled = True
            Case 3
                Label1.Text = "PSUのオプションを起動します。" + _
                vbLf + vbCr + vbLf + vbCr + "解像度や画質を変更する場合などは、これを選択してください。" + _
                vbLf + vbCr + "オプション画面を閉じると標準のランチャーが起動しますので、" + _
                vbLf + vbCr + "不要な場合はEXITをクリックして終了してください。" + _
                vbLf + vbCr
                CheckBox1.Checked = False
                CheckBox1.Enabled = False
            Case 4
                Label1.Text = "PSUの標準ランチャーを起動します。" + _
                vbLf + vbCr + vbLf + vbCr + vbLf + vbCr + vbLf + vbCr + vbLf + vbCr
                CheckBox1.Checked = False
                CheckBox1.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Lets the user pick a folder containing atiumdag.dl_ and unpacks it with expand.exe into
    ''' Atiumdag in the startup folder.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim ExtCmd As String = "expand.exe"
        Dim selPath As String = ""
        Dim atiumFile As String = "atiumdag.dl_"
        MessageBox.Show("任意のCatalystのドライバフォルダからプロファイルのみを抽出する事で、" +
                        "現在のCatalystとは違うバージョンのプロファイルを適用することができます。" +
                        vbLf + vbCr + vbLf + vbCr + "抽出したいバージョンのCatalystのインストーラの中にあるドライバフォルダを選択してください。" +
                        vbLf + vbCr + vbLf + vbCr + "意味がよく分からない場合は、このソフトをダウンロードしたWebサイトも参考にしてみてください。", "任意のプロファイルを選択する", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        ' The dialog repeats after a folder without atiumdag.dl_. The loop ends only on a
        ' successful extraction or when the dialog is cancelled.
        Do
            If FolderBrowserDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                selPath = FolderBrowserDialog1.SelectedPath
                If System.IO.File.Exists(selPath + "\" + atiumFile) Then
                    ' Both paths are wrapped in double quotes so folders with spaces reach
                    ' expand.exe as single arguments. WaitForExit makes the existence check below
                    ' see the finished result.
                    System.Diagnostics.Process.Start(ExtCmd, """" + selPath + "\" + atiumFile + """ """ + Atiumdag + """").WaitForExit()
                    MessageBox.Show("プロファイルの展開が終了しました。", "おしらせ", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    ' The file is checked again because expand.exe may exit without producing it.
                    ' In that case the UI stays unchanged even though the completion message was
                    ' shown.
                    If System.IO.File.Exists(Atiumdag) Then
                        Button3.Enabled = True
                        Label5.ForeColor = Color.Blue
                        Label5.Text = "指定したプロファイルが使用されます。"
                    End If
                    Exit Do
                Else
                    MessageBox.Show("その場所にプロファイルはないみたいです。", "おしらせ", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                End If
            Else
                Exit Do
            End If
        Loop

    End Sub

    ''' <summary>
    ''' Removes atiumdag.dll and returns Label5 and Button3 to the state Form1_Load shows when the
    ''' file is absent.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            If System.IO.File.Exists(Atiumdag) Then
                System.IO.File.Delete(Atiumdag)
            End If
            MessageBox.Show("プロファイルを削除しました。" + vbLf + vbCr +
                            "以降は Catalyst 標準のプロファイルが適用されます。", "おしらせ", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            ' Runs only if the delete did not throw, so after an error the button stays enabled
            ' for another attempt.
            Button3.Enabled = False
            Label5.ForeColor = SystemColors.ControlText
            Label5.Text = "標準のプロファイルが使用されます。"
        Catch ex As Exception
            MessageBox.Show("エラー:" & ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
