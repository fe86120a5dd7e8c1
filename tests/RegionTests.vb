'ソリッドの中抜き(002)
Public Class RegionTests

    Const sMake As String = "WindowsAppJwwSolidMakePro"

    <Theory>
    <InlineData("/L", "outline_L.txt")>
    <InlineData("/P", "outline_P.txt")>
    Sub OutlineIsStoredAndInnerRegionsAsked(sArg As String, sSelection As String)
        Dim sDir As String = NewDir(sTrial)
        ' Each answer goes to whichever window is on top when Runner's timer fires.
        Dim sOut As String = RunJw(sDir, sMake, sArg, File.ReadAllText(sSelection), "OK;Button1")
        Assert.Contains("入力確認: 続けて内側の領域を入力して下さい。", sOut)
        ' Dropping "DATA2.ini=" (10 characters) and splitting on line feeds gives the expected 16
        ' X,Y lines for the eight vertices.
        Assert.Equal(sStored.Substring(10).Split(CChar(vbLf)), File.ReadAllLines(Path.Combine(sDir, "DATA2.ini")))
        ' After the outline is taken, jwc_temp.txt is rewritten starting with "hq".
        Assert.Equal("hq", File.ReadAllLines(Path.Combine(sDir, "jwc_temp.txt"))(0))
    End Sub

    <Fact>
    Sub InnerRingsBecomeSolidsCoveringOuterLessHoles()
        Dim sDir As String = NewDir(sTrial.Concat({sStored}).ToArray())
        ' The outline is already stored, so this run supplies the inner rings and fills the
        ' settings form before Button2.
        Dim sOut As String = RunJw(sDir, sMake, "/L", File.ReadAllText("inner_L.txt"), "OK;TextBox1=Z;TextBox2=3;Button2;OK")
        Assert.Contains("注意: 描画グループは現グループとします。", sOut)
        Dim sJwc() As String = File.ReadAllLines(Path.Combine(sDir, "jwc_temp.txt"))
        ' The group falls back to the current group 0, while the layer becomes the entered 3.
        Assert.Equal({"lg0", "ly3"}, sJwc.Take(2))
        Assert.StartsWith("lc10 ", sJwc(2))
        Dim dArea As Double = 0
        ' Every line after the three headers is an "sl" triangle; Substring(3) drops the "sl "
        ' prefix.
        For Each sLine As String In sJwc.Skip(3)
            Dim d() As Double = sLine.Substring(3).Split(" "c).Select(AddressOf Double.Parse).ToArray()
            dArea += TriArea(d(0), d(1), d(2), d(3), d(4), d(5))
        Next sLine
        ' The triangles must add up to the U shape's 50000 less both holes, to 6 decimal places.
        Assert.Equal(50000 - 1600 - 1800, dArea, 6)
        ' After success DATA2.ini is cleared and DATA.ini holds 19 lines.
        Assert.Equal("", File.ReadAllText(Path.Combine(sDir, "DATA2.ini")))
        Assert.Equal(19, File.ReadAllLines(Path.Combine(sDir, "DATA.ini")).Length)
    End Sub

    <Fact>
    Sub InvalidInnerRingsAreRefused()
        '2つ目(1つ目より短い)の領域の閉じる辺が外側の辺と交わる: 番号を示し、No で外側を残して再入力
        Dim sDir As String = NewDir(sTrial.Concat({sStored}).ToArray())
        ' The triangle's three vertices lie in the U's arms, but its closing edge from (280,150)
        ' to (20,150) passes through the notch between x = 100 and x = 200.
        Dim sOut As String = RunJw(sDir, sMake, "/P", "hq" & vbLf & "pl" & vbLf & " 20 20" & vbLf & " 60 20" & vbLf & " 60 60" & vbLf & " 20 60" & vbLf & "#" & vbLf &
                                   "pl" & vbLf & " 20 150" & vbLf & " 150 20" & vbLf & " 280 150" & vbLf & "#", "OK;OK;No;Button1")
        ' The message names the offending ring by its 1-based number.
        Assert.Contains("境界線上にあります。No.2", sOut)
        Assert.Contains("入力確認: 再度、内側の領域を入力して下さい。", sOut)
        ' No keeps the stored outline at its 16 lines.
        Assert.Equal(16, File.ReadAllLines(Path.Combine(sDir, "DATA2.ini")).Length)

        '領域どうしが接する: 重なりのエラー、Yes で外側を消去
        sDir = NewDir(sTrial.Concat({sStored}).ToArray())
        ' The square's corner (60,60) is also the triangle's first vertex, so the two rings touch.
        sOut = RunJw(sDir, sMake, "/P", "hq" & vbLf & "pl" & vbLf & " 20 20" & vbLf & " 60 20" & vbLf & " 60 60" & vbLf & " 20 60" & vbLf & "#" & vbLf &
                     "pl" & vbLf & " 60 60" & vbLf & " 90 60" & vbLf & " 90 90" & vbLf & "#", "OK;OK;Yes")
        Assert.Contains("エラー: 領域どうしが重なっているか接しています。", sOut)
        Assert.Equal("", File.ReadAllText(Path.Combine(sDir, "DATA2.ini")))
    End Sub

    <Fact>
    Sub CancelInForm2KeepsOutlineOnNo()
        Dim sDir As String = NewDir(sTrial.Concat({sStored}).ToArray())
        ' Button3 cancels the settings form, Yes confirms stopping, and No keeps the outline.
        Dim sOut As String = RunJw(sDir, sMake, "/P", File.ReadAllText("inner_P.txt"), "OK;Button3;Yes;No")
        Assert.Contains("中止確認: 作業を中止します。宜しいですか?", sOut)
        Assert.Contains("確認: 外側の領域も消去しますか?", sOut)
        Assert.Equal(16, File.ReadAllLines(Path.Combine(sDir, "DATA2.ini")).Length)
        Assert.Equal("hq", File.ReadAllLines(Path.Combine(sDir, "jwc_temp.txt"))(0))
    End Sub

End Class
