' Shows a color-selection dialog and stores the chosen drawing color in the shared Hairetsu state.
' On load, it reads D.txt and D3.txt, picks a starting color or line-color number from them, and
' shows that color in PictureBox1. Button1 lets the user pick a new color, Button3 cancels after
' asking, and Button2 just closes. The caller reads Hairetsu.ClrStr, the RGB values, LineClrFlg
' and Cancelflg after the form closes.
Imports System.IO
Imports ClassLibraryThings.Const格納場所
Imports System.Text

Public Class Form2
    ''' <summary>
    ''' Set to 1 only when the user confirms cancelling in Button3; no other code here sets it.
    ''' </summary>
    Public Property Cancelflg As Integer
    ''' <summary>
    ''' Win32 color integer, later converted to a Color by ColorTranslator.FromWin32.
    ''' </summary>
    Dim win32Color As Integer
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'ファイルを配列に読み込む(D.txt,D3.txt)
        Hairetsu.sArrayD = File.ReadAllLines(Hairetsu.sFilePathD, Encoding.Default)
        Hairetsu.sArrayD3 = File.ReadAllLines(Hairetsu.sFilePathD3, Encoding.Default)
        '配列数を増やす
        ReDim Preserve Hairetsu.sArrayD(18)
        ReDim Preserve Hairetsu.sArrayD3(0)

        '前作業のまま使用することを考えて記述
        'テキストボックス１：D.txt(0行目）
        If Hairetsu.sArrayD(0) = "" Then
            TextBox1.Text = Hairetsu.sLayerG 'G_LayerG
        Else
            TextBox1.Text = Hairetsu.sArrayD(0)
        End If
        'テキストボックス２：D.txt(1行目）
        If Hairetsu.sArrayD(1) = "" Then
            TextBox2.Text = Hairetsu.sLayerY  'G_LayerY
        Else
            TextBox2.Text = Hairetsu.sArrayD(1)
        End If
        'ピクチャーボックス：D.txt(2行目)--->win32Color
        If Hairetsu.sArrayD(2) = "" Then
            win32Color = -2039584 'G_PColor
        Else
            win32Color = Hairetsu.sArrayD(2) 'G_PColor
        End If

        'D3.txt(0行目）
        If Hairetsu.sArrayD3(0) = "" Then
            'D3.txtが空の時はD.txtか???
            If Hairetsu.ClrStr <> "" Then
                ' An empty D3.txt falls back to ClrStr left from earlier use, else keeps the D.txt
                ' color.
                win32Color = Hairetsu.ClrStr 'G_PColor
            End If
        Else
            '          「ファイル格納場所」Module1-31]
            Dim sMojiD3 As String
            sMojiD3 = Hairetsu.sArrayD3(0)  'G_M034
            ' "lc" with under 5 characters keeps what follows it as the line-colour number,
            ' e.g. "lc12" gives "12". A longer "lc" line that is not exactly 5 characters falls to
            ' the colour branch.
            If Strings.Left(sMojiD3, 2) = "lc" And sMojiD3.Length < 5 Then
                Label1.Text = "線色番号：" & Strings.Mid(sMojiD3, 3) 'G_M034
                Hairetsu.iLnType = Strings.Mid(sMojiD3, 3) 'G_iLnType
                ' A line-color number replaces the color, so the preview is set to white.
                win32Color = 16777215 'G_PColor
                Hairetsu.LineClrFlg = True 'G_LineClrFlg
            ElseIf Strings.Left(sMojiD3, 2) = "lc" And sMojiD3.Length = 5 Then
                '"A100"==>"lc 11" 'G_M034 '"lc 11"==> "11"を分離
                Label1.Text = "線色番号：" & Strings.Right(sMojiD3, 3) 'G_M034
                ' For "lc 11", Right of 3 characters gives " 11", space included.
                Hairetsu.iLnType = Strings.Right(sMojiD3, 3) 'G_iLnType
                win32Color = 16777215 'G_PColor
                Hairetsu.LineClrFlg = True 'G_LineClrFlg
            Else '"lc 12" 以外(D3.txtは任意の１行）
                Hairetsu.ClrStr = Hairetsu.sArrayD3(0) 'G_M034を格納
                '数値でなければ D.txt か既定の色のまま
                If IsNumeric(Hairetsu.ClrStr) Then win32Color = Hairetsu.ClrStr
                Hairetsu.LineClrFlg = False
            End If
        End If
        '「描画色の取得」ピクチャーボックスにwin32Color='16755370 'オレンジでなく黒に' を入れる
        PictureBox1.BackColor = ColorTranslator.FromWin32(win32Color) '緑色選択dbColor=G_PColor
        ' Reading the components back from the PictureBox keeps NumR/G/B and ClrStr in step with
        ' whichever branch set win32Color.
        Hairetsu.NumR = PictureBox1.BackColor.R
        Hairetsu.NumG = PictureBox1.BackColor.G
        Hairetsu.NumB = PictureBox1.BackColor.B
        ' Packs red in the low byte, e.g. R=255, G=99, B=71 gives 255 + 25344 + 4653056 = 4678655.
        Hairetsu.ClrStr = (Hairetsu.NumR + (Hairetsu.NumG * 256) + Hairetsu.NumB * 256 * 256).ToString 'カラー文字列を得る'G_CrtSen=G_SiyouColor=G_M034
        '色選択ダイアログから選択する場合へ for Buton1 
        If Hairetsu.sArrayD(3) = "" Then
            ColorDialog1.CustomColors = {&HFEFEFE, &HFFAAAA, &HFF8888, &HFF6666, &HFF4444, &HFF2222,
                                &HAAFFAA, &H88FF88, &H66FF66, &H44FF44, &H22FF22, &HAAAAFF,
                                &H8888FF, &H6666FF, &H4444FF, &H2222FF}
        Else
            ColorDialog1.CustomColors = {Hairetsu.sArrayD(3), Hairetsu.sArrayD(4), Hairetsu.sArrayD(5), Hairetsu.sArrayD(6), Hairetsu.sArrayD(7), Hairetsu.sArrayD(8),
                                        Hairetsu.sArrayD(9), Hairetsu.sArrayD(10), Hairetsu.sArrayD(11), Hairetsu.sArrayD(12), Hairetsu.sArrayD(13), Hairetsu.sArrayD(14),
                                        Hairetsu.sArrayD(15), Hairetsu.sArrayD(16), Hairetsu.sArrayD(17), Hairetsu.sArrayD(18)} 'G_CCstm(16)} (11)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim ans As DialogResult = MessageBox.Show("作業を中止します。宜しいですか?", "中止確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) '中止かVB終了か
        If ans = System.Windows.Forms.DialogResult.Yes Then
            ' Stays unset when the user answers No, and the form remains open.
            Cancelflg = 1
            Me.Close()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ColorDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' Only an OK result changes anything; Cancel leaves the loaded color in place.
            PictureBox1.BackColor = ColorDialog1.Color
            'この色をdbColorに格納する [選択色を配列に格納]
            Hairetsu.NumR = ColorDialog1.Color.R    '255
            Hairetsu.NumG = ColorDialog1.Color.G    '99
            Hairetsu.NumB = ColorDialog1.Color.B    '71
            Hairetsu.ClrStr = (Hairetsu.NumR + (Hairetsu.NumG * 256) + Hairetsu.NumB * 256 * 256).ToString 'G_CrtSen
            ' Clearing the label and LineClrFlg marks that a plain color now replaces any
            ' line-color number.
            Label1.Text = "" 'True Color 24Bit 背景色の黒=0 白=16777215
            Hairetsu.LineClrFlg = False 'G_LineClrFlg 線色番号の値(線色番号に変更)
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Closes without touching Cancelflg, so the values set on load or by Button1 stand.
        Me.Close()
    End Sub

End Class
