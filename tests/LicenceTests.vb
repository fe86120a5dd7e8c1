Imports WindowsAppJwwSolidMakePro
Imports ClassLibraryThings.Const格納場所

'ライセンスと試用
Public Class LicenceTests

    Const sMake As String = "WindowsAppJwwSolidMakePro"

    <Fact>
    Sub EmptyLicenceFilesOpenForm3AndEndQuits()
        Dim sDir As String = NewDir()
        ' Button1 is the end choice, so no outline is stored and DATA2.ini stays empty.
        Dim sOut As String = RunJw(sDir, sMake, "/L", File.ReadAllText("outline_L.txt"), "Button1")
        Assert.Contains("試用期間終了: 試用期間が終了しました。", sOut)
        Assert.Equal("", File.ReadAllText(Path.Combine(sDir, "DATA2.ini")))
    End Sub

    <Fact>
    Sub WrongKeyBlanksLicenceFileAndCancelQuits()
        Dim sDir As String = NewDir("DATAL.ini=9999999999")
        ' The answers choose key entry, type 12345, submit it, and end with the Button2 that
        ' quits; the wrong key also empties DATAL.ini.
        Dim sOut As String = RunJw(sDir, sMake, "/L", File.ReadAllText("outline_L.txt"), "Button2;TextBox1=12345;Button1;Button2")
        Assert.Contains("ライセンスキーが異なります。", sOut)
        Assert.Equal("", File.ReadAllText(Path.Combine(sDir, "DATAL.ini")).Trim())
        Assert.Equal("", File.ReadAllText(Path.Combine(sDir, "DATA2.ini")))
    End Sub

    <Fact>
    Sub TestMarkersShowUsageAndStartTrialToday()
        ' sTrial writes the three test markers, so the maker starts in its test case.
        Dim sDir As String = NewDir(sTrial)
        Dim sOut As String = RunJw(sDir, sMake, "/L", File.ReadAllText("outline_L.txt"), "OK;Button1")
        Assert.Contains("操作方法: ソリッドの中抜きができる外部変形です。", sOut)
        ' The module paths are pointed at the temporary folder, so IntputDate in this process
        ' reads the files as the child left them.
        sFilePathL = Path.Combine(sDir, "DATAL.ini")
        sFilePathF = Path.Combine(sDir, "DATAF.ini")
        sFilePathI = Path.Combine(sDir, "DATAI.ini")
        ' After the run the date parts must be today's year, month and day.
        Assert.Equal({Today.ToString("yyyy"), Today.ToString("MM"), Today.ToString("dd")}, New TextWork().IntputDate())
    End Sub

End Class
