'色の取得(001)、001 の DATA3.ini で 002 の描画設定が開く
Public Class ColorTests

    ''' <summary>
    ''' Passed to RunJw as the assembly name that the child process loads.
    ''' </summary>
    Const sColorGet As String = "WindowsAppJwwSolidColorGet"

    <Theory>
    <InlineData(True, "solid.txt", "4678655", "通知: 色を取得しました。")>
    <InlineData(True, "hq" & vbLf & "lc12", "lc12", "通知: 線色番号を取得しました。")>
    <InlineData(True, "hq" & vbLf & "lc", "lc-1", "通知: 色は取得できませんでした。")>
    <InlineData(False, "solid.txt", "", "")>
    Sub ColorGoesToData3(bTrial As Boolean, sSelection As String, sData3 As String, sMessage As String)
        ' In the row without the trial state, DATA3.ini must stay empty, and the empty message is
        ' contained in any output.
        Dim sDir As String = NewDir(If(bTrial, sTrial, {}))
        ' Selections starting with "hq" are inline text; anything else names a stub file read from
        ' the test directory.
        Dim sOut As String = RunJw(sDir, sColorGet, "", If(sSelection.StartsWith("hq"), sSelection, File.ReadAllText(sSelection)), "OK")
        Assert.Equal(sData3, File.ReadAllText(Path.Combine(sDir, "DATA3.ini")).Trim())
        Assert.Contains(sMessage, sOut)
    End Sub

    <Theory>
    <InlineData("hq" & vbLf & "lc12", "線色番号：12|", "lc12")>
    <InlineData("hq" & vbLf & "lc10 4678655", "PictureBox1=4678655|", "lc10 4678655")>
    <InlineData("", "PictureBox1=14737632|", "lc10 14737632")>
    Sub Form2OpensWithColourFrom001(sSelection As String, sShown As String, sColourLine As String)
        '001 を通さないときは DATA3.ini の色でない行で既定の色
        Dim sDir As String = NewDir(sTrial.Concat({sStored, "DATA3.ini=lc 100"}).ToArray())
        ' The empty row skips the colour program, so the maker sees the preset "lc 100" line and
        ' shows its default colour.
        If sSelection <> "" Then RunJw(sDir, sColorGet, "", sSelection, "OK")
        ' Button2 on the settings form leads to TextOut, whose third line in jwc_temp.txt is the
        ' colour line checked below.
        Dim sOut As String = RunJw(sDir, "WindowsAppJwwSolidMakePro", "/L", File.ReadAllText("inner_L.txt"), "OK;Button2")
        Assert.Contains(sShown, sOut)
        Assert.Equal(sColourLine, File.ReadAllLines(Path.Combine(sDir, "jwc_temp.txt"))(2))
    End Sub

End Class
