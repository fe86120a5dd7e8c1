Imports System.Reflection

''' <summary>
''' 製品を子プロセスで本来の引数(/L など)のまま起動し、開いたダイアログに順に答える。
''' </summary>
Public Module Runner

    ''' <summary>
    ''' Answers left for the child; when a window appears with the queue empty, the process ends
    ''' with code 3.
    ''' </summary>
    Private qAnswer As Queue(Of String)
    ''' <summary>
    ''' Kept in a field so the watchdog timer stays referenced while the process runs.
    ''' </summary>
    Private tmLimit As Threading.Timer

    '子プロセス: JW_EXE の exe を起動し、JW_ANSWERS(; 区切り)で答える
    <STAThread>
    Sub Main(args() As String)
        ' UTF-8 matches the StandardOutputEncoding set in RunJw, so the Japanese text arrives
        ' intact.
        Console.OutputEncoding = Text.Encoding.UTF8
        qAnswer = New Queue(Of String)(Environment.GetEnvironmentVariable("JW_ANSWERS").Split({";"c}, StringSplitOptions.RemoveEmptyEntries))
        ' A Windows Forms timer ticks on the UI thread, so it keeps firing inside the product's
        ' message loop and its modal dialogs.
        Dim tmAnswer As New Timer With {.Interval = 300}
        AddHandler tmAnswer.Tick, AddressOf Answer
        tmAnswer.Start()
        ' A due time of 60000 ms with period -1 fires once; the resulting exit code 4 then fails
        ' RunJw's exit-code assertion.
        tmLimit = New Threading.Timer(Sub(o) Environment.Exit(4), Nothing, 60000, -1) '止まったら終える
        ' The product runs inside this process with the same arguments, so its forms appear in
        ' Application.OpenForms, where Answer finds them.
        Assembly.Load(Environment.GetEnvironmentVariable("JW_EXE")).EntryPoint.Invoke(Nothing, {args})
    End Sub

    '一番上のウィンドウの文字を出力し、メッセージは DialogResult、フォームはボタン(TextBox1=値 で入力)で答える
    Private Sub Answer(sender As Object, e As EventArgs)
        ' The last visible open form is taken as the window on top.
        Dim frm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
        If frm Is Nothing Then Exit Sub
        ' A form with a private msgbox_text field is treated as a message box: its text is printed
        ' and the answer is parsed as a DialogResult name such as OK or Yes.
        Dim fldText As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Console.WriteLine(frm.Text & ": " & If(fldText Is Nothing, ShownText(frm), fldText.GetValue(frm)))
        Do
            ' Exit code 3 makes RunJw's assertion fail and show the printed text.
            If qAnswer.Count = 0 Then Environment.Exit(3)
            Dim sAns() As String = qAnswer.Dequeue().Split("="c)
            If Not fldText Is Nothing Then
                frm.DialogResult = [Enum].Parse(GetType(DialogResult), sAns(0))
                Exit Do
            End If
            ' Controls are found by name among all descendants; "Name=value" sets Text and moves
            ' on to the next answer, while a bare name clicks a button and ends this tick.
            Dim ctl As Control = frm.Controls.Find(sAns(0), True)(0)
            If sAns.Length = 1 Then
                frm.BeginInvoke(New Action(AddressOf CType(ctl, Button).PerformClick)) 'Tick の外で押す(ダイアログが開いても答えられる)
                Exit Do
            End If
            ctl.Text = sAns(1)
        Loop
    End Sub

    'ラベルの文字とピクチャーボックスの色
    Private Function ShownText(ctlParent As Control) As String
        Dim sText As String = ""
        For Each ctl As Control In ctlParent.Controls
            If TypeOf ctl Is Label Then sText &= ctl.Text & "|"
            ' Colours print as Win32 integers, e.g. 14737632, the form in which the tests compare
            ' them.
            If TypeOf ctl Is PictureBox Then sText &= ctl.Name & "=" & Drawing.ColorTranslator.ToWin32(ctl.BackColor) & "|"
            ' Nested controls are included depth-first.
            sText &= ShownText(ctl)
        Next ctl
        Return sText
    End Function

    'テスト側: 空のデータファイルを入れたフォルダを作り、name=内容 のファイルを書く
    Function NewDir(ParamArray sFiles() As String) As String
        ' Each call gets a fresh random folder, so runs never share files.
        Dim sDir As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(sDir)
        ' Every .ini beside the test binary is copied first, and the given files then overwrite
        ' them.
        For Each sIni As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.ini")
            File.Copy(sIni, Path.Combine(sDir, Path.GetFileName(sIni)))
        Next sIni
        For Each sFile As String In sFiles
            ' The split is at the first "=" only, so the contents may contain "=" as well.
            Dim sPart() As String = sFile.Split({"="c}, 2)
            File.WriteAllText(Path.Combine(sDir, sPart(0)), sPart(1))
        Next sFile
        Return sDir
    End Function

    'テスト側: jwc_temp.txt に選択を書いて exe を起動し、表示された文字を返す
    Function RunJw(sDir As String, sExe As String, sArg As String, sSelection As String, sAnswers As String) As String
        ' The selection becomes the jwc_temp.txt that TextIn reads from the working directory.
        File.WriteAllText(Path.Combine(sDir, "jwc_temp.txt"), sSelection)
        ' The test binary itself is started under mono with the product's argument, so Main above
        ' receives sArg and the working directory is sDir.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JwwSolidTests.exe") & """ " & sArg) With {
            .WorkingDirectory = sDir, .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True,
            .StandardOutputEncoding = Text.Encoding.UTF8}
        psi.EnvironmentVariables("JW_EXE") = sExe
        psi.EnvironmentVariables("JW_ANSWERS") = sAnswers
        ' Lets the product's backslash-built paths resolve under Mono.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables("LANG") = "ja_JP.UTF-8"
        Using p As Process = Process.Start(psi)
            ' Output is read to the end before WaitForExit, so a full pipe cannot block the child.
            Dim sOut As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, sOut & p.StandardError.ReadToEnd())
            Return sOut
        End Using
    End Function

    '三角形の面積
    Function TriArea(X1 As Double, Y1 As Double, X2 As Double, Y2 As Double, X3 As Double, Y3 As Double) As Double
        ' Half the absolute cross product: (0,0),(60,0),(30,60) gives 3600 / 2 = 1800.
        Return Math.Abs((X2 - X1) * (Y3 - Y1) - (X3 - X1) * (Y2 - Y1)) / 2
    End Function

    'テスト用の試用状態(IntputDate が読むテストマーカー)
    Public ReadOnly sTrial() As String = {"DATAL.ini=001", "DATAF.ini=00005", "DATAI.ini=0000007"}

    '保存済みの外側の領域(stubs/outline_L.txt の U 字形、面積 50000)
    Public ReadOnly sStored As String = "DATA2.ini=" & "0\n0\n300\n0\n300\n200\n200\n200\n200\n100\n100\n100\n100\n200\n0\n200".Replace("\n", vbLf)

End Module
