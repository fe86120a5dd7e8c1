' Everything happens in the load handler. It first runs a license and trial gate, then rebuilds
' the outer polygon from the alternating X/Y lines of sFilePathD2. Next it hands the /L or /P
' switch to MyTextWork.TextIn and records every outer edge in MyCal. When an outer polygon and
' inner input both exist, each inner region is checked against the outer boundary and against the
' other regions. After that the form asks for group, layer and colours, retries SolidMake and
' SansyaMain up to 20 times and writes the result with TextOut. State is shared through
' module-level arrays and flags (sArrayL, sArrayD2, stPolylineOt, stPolylineIn, RgnNum, InptFlg),
' and Purge resets those arrays before an early close.
Imports System.IO
Imports ClassLibraryThings

Public Class Form1
    ''' <summary>
    ''' Supplies the stored date for the trial check and does the input and output of the drawing
    ''' data, through TextIn and TextOut.
    ''' </summary>
    Public MyTextWork As New TextWork
    ''' <summary>
    ''' The dialogs are created once with the form, so showing one again reuses the same instance
    ''' and keeps its previous text, flags and colours.
    ''' </summary>
    Dim frmDialog2 As New Form2
    Dim frmDialog3 As New Form3
    Dim frmDialog4 As New Form4

    '============================================================================
    'データ読み込み
    Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim iCopy, j, r, s, ic, i, k As Integer
        Dim vDate(2), wDate As String
        Dim bllMake As Boolean
        Dim intSansya As Integer
        Dim aintKamen, aintRange As Integer
        Dim stRange4() As Point
        Dim X, Y, X1, Y1 As Double

        ' Only the first line of the license file matters; ReDim Preserve keeps just that element,
        ' and an empty file leaves that element Nothing.
        sArrayL = File.ReadAllLines(sFilePathL, System.Text.Encoding.Default)
        ReDim Preserve sArrayL(0)

        Dim iKeyFlg As Integer = 0

        ' A stored line equal to LsncKey skips the whole date check and dialogs.
        If sArrayL(0) = LsncKey Then
            iKeyFlg = 1
        Else

            '<<ライセンスチェック>>
            Dim iCnstMdyYear As Integer = 28     '制限経過日数

            Dim vDate1 As Date
            Dim intDateSub As Integer
            j = 0
            ' Only three slots exist, which become year, month and day when the Date is built
            ' below.
            For Each wDate In MyTextWork.IntputDate()
                vDate(j) = wDate
                j += 1
            Next wDate

            ' Any zero part forces a day count of 1000, above the 28-day limit, so the expired
            ' path is taken.
            If (CDbl(vDate(0)) = 0 Or CDbl(vDate(1)) = 0 Or CDbl(vDate(2)) = 0) Then

                intDateSub = 1000

            ElseIf (vDate(0) = 1 And vDate(1) = 1 And vDate(2) = 1) Then  'テスト用

                intDateSub = 0
                MessageBox.Show("ソリッドの中抜きができる外部変形です。" & vbCrLf _
                               & "はじめに外側の領域を入力し、次に内側を入力します。" & vbCrLf _
                               & "領域の一部がはみ出したり接することはできません。",
                               "操作方法")
            Else

                ' Both dates are date-only, so TotalDays is a whole number; a stored date 10 days
                ' before today gives 10. An out-of-range month or day makes the Date constructor
                ' throw.
                vDate1 = New Date(CInt(vDate(0)), CInt(vDate(1)), CInt(vDate(2)))
                intDateSub = CInt((Today() - vDate1).TotalDays)

            End If

            ' More than 28 days leads to the choice dialog. JdgFlg 1 or any value other than 2
            ' purges and closes, while 2 opens key entry.
            If intDateSub > iCnstMdyYear Then

                frmDialog3.ShowDialog()
                If frmDialog3.JdgFlg = 1 Then

                    Call Purge()
                    Me.Close()
                    Exit Sub

                ElseIf frmDialog3.JdgFlg = 2 Then

                    ' If key entry returns a JdgFlg other than 1, control falls through to label1
                    ' with iKeyFlg still 0, and the form purges and closes.
                    frmDialog4.ShowDialog()
                    If frmDialog4.JdgFlg = 1 Then

                        iKeyFlg = 0
                        If frmDialog4.TextBox1.Text = LsncKey Then
                            MessageBox.Show("ライセンスが登録されました。", "認証完了")
                            iKeyFlg = 1

                            ReDim sArrayL(0)
                            sArrayL(0) = LsncKey
                            ' The valid key replaces the license file's content, so later runs
                            ' match at the first comparison.
                            File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)


                        ElseIf frmDialog4.TextBox1.Text = AdimnKey Then

                            ' The admin key does not store itself; it rewrites the date files with
                            ' today's date instead.
                            Call OutputDate()
                            iKeyFlg = 1

                        Else

' Retry loop: the same Form4 instance is re-shown with a warning and a cleared box until a key
' matches or the dialog returns JdgFlg 0.
label0:
                            frmDialog4.Label4.Text = "ライセンスキーが異なります。"
                            frmDialog4.TextBox1.Text = ""
                            frmDialog4.Label4.BackColor = Color.Yellow
                            frmDialog4.ShowDialog()

                            If frmDialog4.TextBox1.Text = LsncKey Then
                                MessageBox.Show("ライセンスが登録されました。", "認証完了")
                                ReDim sArrayL(0)
                                sArrayL(0) = frmDialog4.TextBox1.Text
                                File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)
                                iKeyFlg = 1

                            ElseIf frmDialog4.TextBox1.Text = AdimnKey Then

                                Call OutputDate()
                                iKeyFlg = 1

                            Else

                                ' A wrong key blanks the license file before deciding whether to
                                ' retry.
                                ReDim sArrayL(0)
                                sArrayL(0) = ""
                                File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)

                                If frmDialog4.JdgFlg = 0 Then
                                    ' Leaving via label1 with iKeyFlg 0 purges and closes.
                                    GoTo label1
                                End If

                            End If

                        End If

                        If iKeyFlg = 0 Then
                            GoTo label0
                        End If

                    End If

                Else

                    Call Purge()
                    Me.Close()
                    Exit Sub

                End If

label1:
                If iKeyFlg = 0 Then
                    Call Purge()
                    Me.Close()
                    Exit Sub
                End If

            Else
                ' Still inside the limit: the date-bearing files are rewritten through OutputDate
                ' and start-up continues.
                Call OutputDate()
            End If


        End If

        OptRgnNum = 2

        ' The file holds one coordinate per line, X then Y. Eight lines give i = 7 and four
        ' points, where even r fills ptX of r/2 and odd r fills ptY of (r-1)/2. An empty file
        ' gives i = -1 and an empty array.
        sArrayD2 = File.ReadAllLines(sFilePathD2, System.Text.Encoding.Default)
        i = UBound(sArrayD2)
        ReDim stPolylineOt(((i + 1) / 2) - 1)

        ' More than one line means an outer polygon already exists, and iCopy tells TextIn which
        ' of the two cases applies.
        If i > 0 Then

            For r = 0 To i

                If r Mod 2 = 0 Then
                    stPolylineOt(r / 2).ptX = Val(sArrayD2(r))
                Else
                    stPolylineOt((r - 1) / 2).ptY = Val(sArrayD2(r))
                End If

            Next r

            iCopy = 2

        Else

            iCopy = 1

        End If

        Dim args() As String = Environment.GetCommandLineArgs()
        ' Only two slots exist: the program path and the first switch.
        Dim sTmp(1) As String
        ' Brackets are required because VB keywords are case-insensitive and iF would otherwise
        ' read as If. When neither switch is present it stays 0.
        Dim [iF] As Integer

        j = 0
        For Each sStrArg As String In args
            sTmp(j) = sStrArg
            j += 1
        Next sStrArg

        If sTmp(1) = "/L" Then
            [iF] = 1
        ElseIf sTmp(1) = "/P" Then
            [iF] = 2
        End If

        '//-----関数使用-----
        MyTextWork.TextIn([iF], iCopy)

        ic = UBound(stPolylineOt)

        ' LineBoundary is called before the edge arrays below are filled.
        Call Calculation2D.LineBoundary(ic) 'ポリラインの境界を求める

        ' Each edge runs from point r to r+1, and the last one wraps back to point 0 to close the
        ' polygon; with no outer points, ic is -1 and nothing runs.
        For r = 0 To ic

            If r <> ic Then

                X = stPolylineOt(r).ptX
                Y = stPolylineOt(r).ptY
                X1 = stPolylineOt(r + 1).ptX
                Y1 = stPolylineOt(r + 1).ptY

            Else

                X = stPolylineOt(ic).ptX
                Y = stPolylineOt(ic).ptY
                X1 = stPolylineOt(0).ptX
                Y1 = stPolylineOt(0).ptY

            End If

            'X,Y,X1,Y1座標をクラス、プロパティ、ヒープにセット 
            MyCal.BoundX1(r) = X
            MyCal.BoundY1(r) = Y
            MyCal.BoundX2(r) = X1
            MyCal.BoundY2(r) = Y1

        Next r

        '//------内側のループがある-----
        If i > 0 And InptFlg = 1 Then

            Dim intLoop, intLine As Integer
            Dim Z2 As Double
            Dim Z3 As Double
            Dim Z4 As Double
            Dim Z5 As Double
            Dim ibln As Integer

            ' iCopy is reused here as a per-region result: 0 passes, 1 means a point lies outside
            ' the outer polygon, 2 an edge crosses the outer boundary, 3 an edge crosses another
            ' inner region, and 4 the JdgLineIncruding2 test fired.
            iCopy = 0
            aintKamen = RgnNum - 1
            ' Regions share one fixed row length, and unused slots are (0,0), which the loops
            ' treat as the end of a region.
            aintRange = stPolylineIn.GetLength(1) - 1

            For s = 0 To aintKamen

                iCopy = 0
                ' Any vertex that fails JdgPntInPoly3 marks the region; scanning stops at the
                ' first (0,0) padding slot.
                For r = 0 To aintRange 'ポリラインの内側の点が外側ポリライン内にあるか否か

                    X = stPolylineIn(s, r).ptX
                    Y = stPolylineIn(s, r).ptY

                    If X = 0 And Y = 0 Then
                        Exit For
                    Else
                        If Not MyCal.JdgPntInPoly3(X, Y) Then
                            iCopy = 1
                        End If
                    End If

                Next r

                For r = 0 To aintRange
                    If r <> aintRange Then

                        X = stPolylineIn(s, r).ptX
                        Y = stPolylineIn(s, r).ptY
                        X1 = stPolylineIn(s, r + 1).ptX
                        Y1 = stPolylineIn(s, r + 1).ptY

                    Else

                        X = stPolylineIn(s, aintRange).ptX
                        Y = stPolylineIn(s, aintRange).ptY
                        X1 = stPolylineIn(s, 0).ptX
                        Y1 = stPolylineIn(s, 0).ptY

                    End If

                    '短い領域は最後の点から始点へ閉じる
                    If X1 = 0 And Y1 = 0 Then
                        X1 = stPolylineIn(s, 0).ptX
                        Y1 = stPolylineIn(s, 0).ptY
                    End If

                    If X = 0 And Y = 0 Then
                        Exit For
                    Else

                        ' Every edge of the region is tested against every outer edge, including
                        ' the closing one; a crossing overwrites any earlier 1.
                        For ibln = 0 To UBound(stPolylineOt)

                            If ibln <> UBound(stPolylineOt) Then
                                Z2 = stPolylineOt(ibln).ptX
                                Z3 = stPolylineOt(ibln).ptY
                                Z4 = stPolylineOt(ibln + 1).ptX
                                Z5 = stPolylineOt(ibln + 1).ptY

                            Else

                                Z2 = stPolylineOt(UBound(stPolylineOt)).ptX
                                Z3 = stPolylineOt(UBound(stPolylineOt)).ptY
                                Z4 = stPolylineOt(0).ptX
                                Z5 = stPolylineOt(0).ptY

                            End If

                            ' Tests run in order and each hit overwrites iCopy, so the value left
                            ' is whichever test fired last; a later 4 replaces an earlier 3.
                            If MyCal.JdgLineIntSec(X, Y, X1, Y1, Z2, Z3, Z4, Z5) Then
                                iCopy = 2
                            End If

                        Next ibln

                        For intLoop = 0 To aintKamen
                            If s <> intLoop Then
                                For intLine = 0 To aintRange
                                    If intLine <> aintRange Then
                                        Z2 = stPolylineIn(intLoop, intLine).ptX
                                        Z3 = stPolylineIn(intLoop, intLine).ptY
                                        Z4 = stPolylineIn(intLoop, intLine + 1).ptX
                                        Z5 = stPolylineIn(intLoop, intLine + 1).ptY

                                    Else
                                        Z2 = stPolylineIn(intLoop, aintRange).ptX
                                        Z3 = stPolylineIn(intLoop, aintRange).ptY
                                        Z4 = stPolylineIn(intLoop, 0).ptX
                                        Z5 = stPolylineIn(intLoop, 0).ptY
                                    End If

                                    ' And binds tighter than Or, so the scan of the other region
                                    ' stops when either endpoint is (0,0).
                                    If Z2 = 0 And Z3 = 0 Or Z4 = 0 And Z5 = 0 Then
                                        Exit For
                                    Else
                                        If MyCal.JdgLineIntSec(X, Y, X1, Y1, Z2, Z3, Z4, Z5) Then
                                            iCopy = 3
                                        End If
                                        If MyCal.JdgLineIncruding2(X, Y, X1, Y1, Z2, Z3, Z4, Z5) Then
                                            iCopy = 4
                                        End If
                                    End If

                                Next intLine
                            End If
                        Next intLoop
                    End If

                Next r

                ' Every failing region leaves through Exit For, so reaching the check after the
                ' loop with iCopy 0 means every region passed, or that there were none.
                If iCopy = 3 Then

                    MessageBox.Show("領域どうしが重なっているか接しています。作業を中止します。", "エラー",
                                     MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim iSel As DialogResult
                    iSel = MessageBox.Show("外側の領域を消去しますか?", "確認", MessageBoxButtons.YesNo,
                      MessageBoxIcon.Question)
                    If iSel = DialogResult.Yes Then
                        ' Yes discards the stored outer polygon entirely.
                        File.WriteAllText(sFilePathD2, String.Empty)
                        Me.Close()
                        Exit For
                    Else
                        ' No rewrites the outer polygon from memory as X/Y lines, so the next run
                        ' can take new inner regions against the same outer boundary.
                        File.WriteAllText(sFilePathD2, String.Empty)
                        ReDim sArrayD2(UBound(stPolylineOt) * 2 + 1)
                        For r = 0 To UBound(stPolylineOt)
                            sArrayD2(r * 2) = stPolylineOt(r).ptX
                            sArrayD2(r * 2 + 1) = stPolylineOt(r).ptY
                        Next
                        File.WriteAllLines(sFilePathD2, sArrayD2, System.Text.Encoding.Default)

                        Label1.Text = "再度、内側の領域を入力して下さい。"
                        Exit For
                    End If

                ElseIf iCopy > 0 Then

                    ' Codes 1, 2 and 4 share this message, which names the 1-based region number.
                    MessageBox.Show("内側の領域の一部が外側にはみ出しいるか境界線上にあります。No." & (s + 1) & vbCrLf _
                                    & "作業を中止ます。", "エラー",
                                     MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Dim iSel As DialogResult
                    iSel = MessageBox.Show("外側の領域を消去しますか?", "確認",
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If iSel = DialogResult.Yes Then
                        File.WriteAllText(sFilePathD2, String.Empty)
                        Me.Close()
                        Exit For
                    Else
                        File.WriteAllText(sFilePathD2, String.Empty)
                        ReDim sArrayD2(UBound(stPolylineOt) * 2 + 1)
                        For r = 0 To UBound(stPolylineOt)
                            sArrayD2(r * 2) = stPolylineOt(r).ptX
                            sArrayD2(r * 2 + 1) = stPolylineOt(r).ptY
                        Next
                        File.WriteAllLines(sFilePathD2, sArrayD2, System.Text.Encoding.Default)
                        Label1.Text = "再度、内側の領域を入力して下さい。"
                        Exit For
                    End If

                End If

            Next s

            If iCopy = 0 Then

                Label1.Text = ""
                Button1.Enabled = False
                Button2.Enabled = False

                frmDialog2.ShowDialog()

                If frmDialog2.Cancelflg = 0 Then

                    File.WriteAllText(sFilePathD2, String.Empty)

                    ' Nineteen lines are written: group, layer, ClrStr and the 16 custom colours
                    ' from the dialog's colour picker.
                    ReDim sArrayD(18)

                    ' A valid group is a single hex digit, matched without regard to case and
                    ' stored as typed; empty or other input falls back to the current group
                    ' sLayerG.
                    If frmDialog2.TextBox1.Text = "" Then
                        MessageBox.Show("描画グループは現グループとします。", "注意")
                        sCngLayerG = sLayerG
                    ElseIf frmDialog2.TextBox1.Text = "0" Or
                               frmDialog2.TextBox1.Text = "1" Or
                               frmDialog2.TextBox1.Text = "2" Or
                               frmDialog2.TextBox1.Text = "3" Or
                               frmDialog2.TextBox1.Text = "4" Or
                               frmDialog2.TextBox1.Text = "5" Or
                               frmDialog2.TextBox1.Text = "6" Or
                               frmDialog2.TextBox1.Text = "7" Or
                               frmDialog2.TextBox1.Text = "8" Or
                               frmDialog2.TextBox1.Text = "9" Or
                               frmDialog2.TextBox1.Text.ToUpper = "A" Or
                               frmDialog2.TextBox1.Text.ToUpper = "B" Or
                               frmDialog2.TextBox1.Text.ToUpper = "C" Or
                               frmDialog2.TextBox1.Text.ToUpper = "D" Or
                               frmDialog2.TextBox1.Text.ToUpper = "E" Or
                               frmDialog2.TextBox1.Text.ToUpper = "F" Then
                        sCngLayerG = frmDialog2.TextBox1.Text
                    Else
                        MessageBox.Show("描画グループは現グループとします。", "注意")
                        sCngLayerG = sLayerG
                    End If

                    ' The layer follows the same single-hex-digit rule, with the current layer
                    ' sLayerY as the fallback.
                    If frmDialog2.TextBox2.Text = "" Then
                        MessageBox.Show("描画レイヤーは現レイヤーとします。", "注意")
                        sCngLayerY = sLayerY
                    ElseIf frmDialog2.TextBox2.Text = "0" Or
                               frmDialog2.TextBox2.Text = "1" Or
                               frmDialog2.TextBox2.Text = "2" Or
                               frmDialog2.TextBox2.Text = "3" Or
                               frmDialog2.TextBox2.Text = "4" Or
                               frmDialog2.TextBox2.Text = "5" Or
                               frmDialog2.TextBox2.Text = "6" Or
                               frmDialog2.TextBox2.Text = "7" Or
                               frmDialog2.TextBox2.Text = "8" Or
                               frmDialog2.TextBox2.Text = "9" Or
                               frmDialog2.TextBox2.Text.ToUpper = "A" Or
                               frmDialog2.TextBox2.Text.ToUpper = "B" Or
                               frmDialog2.TextBox2.Text.ToUpper = "C" Or
                               frmDialog2.TextBox2.Text.ToUpper = "D" Or
                               frmDialog2.TextBox2.Text.ToUpper = "E" Or
                               frmDialog2.TextBox2.Text.ToUpper = "F" Then
                        sCngLayerY = frmDialog2.TextBox2.Text
                    Else
                        MessageBox.Show("描画レイヤーは現レイヤーとします。", "注意")
                        sCngLayerY = sLayerY
                    End If

                    sArrayD(0) = sCngLayerG
                    sArrayD(1) = sCngLayerY
                    sArrayD(2) = ClrStr

                    For r = 0 To 15

                        sArrayD(3 + r) = frmDialog2.ColorDialog1.CustomColors(r).ToString

                    Next
                    File.WriteAllLines(sFilePathD, sArrayD, System.Text.Encoding.Default)

                    j = 0
                    ' Up to 20 attempts run, with j from 0 to 19, stopping once SolidMake reports
                    ' success and SansyaMain returns 1; the first attempt passes 0 and later ones
                    ' pass 1.
                    Do Until (bllMake And intSansya = 1) Or j > 19

                        If j = 0 Then
                            [iF] = 0
                        Else
                            [iF] = 1
                        End If

                        bllMake = False

                        SolidMake(bllMake, [iF], j)

                        j += 1

                        ' A success without stRange2 skips SansyaMain, so intSansya keeps its old
                        ' value and the loop goes on.
                        If bllMake And Not (stRange2 Is Nothing) Then

                            ReDim stRange4(UBound(stRange2))
                            k = 0
                            ' Points within 0.001 in both X and Y of the previous point are
                            ' dropped, and so is point 0 when it repeats the last point. Example:
                            ' (0,0),(10,0),(10,0.0004),(0,0) keeps only (10,0) and (0,0), so k is
                            ' 2.
                            For r = 0 To UBound(stRange2)
                                If r = 0 Then
                                    If (Math.Abs(stRange2(0).ptX - stRange2(UBound(stRange2)).ptX) < 0.001 And
                                       Math.Abs(stRange2(0).ptY - stRange2(UBound(stRange2)).ptY) < 0.001) Then
                                    Else
                                        stRange4(k).ptX = stRange2(0).ptX
                                        stRange4(k).ptY = stRange2(0).ptY
                                        k += 1
                                    End If
                                Else
                                    If Math.Abs(stRange2(r).ptX - stRange2(r - 1).ptX) < 0.001 And
                                       Math.Abs(stRange2(r).ptY - stRange2(r - 1).ptY) < 0.001 Then
                                    Else
                                        stRange4(k).ptX = stRange2(r).ptX
                                        stRange4(k).ptY = stRange2(r).ptY
                                        k += 1
                                    End If
                                End If

                            Next

                            ReDim Preserve stRange4(k - 1)

                            intSansya = 0
                            SansyaMain(stRange4, intSansya)

                        End If

                    Loop

                    ' Output is still written and the form closed after a failure; only the
                    ' message differs.
                    If Not (bllMake And intSansya = 1) Then
                        MessageBox.Show("内側の領域算出に失敗しました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If

                    MyTextWork.TextOut()
                    Me.Close()

                Else
                    ' A cancelled dialog offers to discard the outer polygon too; either answer
                    ' closes the form, and No first keeps the outer polygon as X/Y lines.
                    Dim iSel As DialogResult
                    iSel = MessageBox.Show("外側の領域も消去しますか?", "確認",
                      MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If iSel = DialogResult.Yes Then
                        File.WriteAllText(sFilePathD2, String.Empty)
                        Me.Close()
                    Else
                        File.WriteAllText(sFilePathD2, String.Empty)
                        ReDim sArrayD2(UBound(stPolylineOt) * 2 + 1)
                        For r = 0 To UBound(stPolylineOt)
                            sArrayD2(r * 2) = stPolylineOt(r).ptX
                            sArrayD2(r * 2 + 1) = stPolylineOt(r).ptY
                        Next
                        File.WriteAllLines(sFilePathD2, sArrayD2, System.Text.Encoding.Default)

                        Label1.Text = "再度、内側の領域を入力して下さい。"
                        Me.Close()
                    End If

                End If

            End If   'If iCopy = 0 Then

        End If  'If i > 0 And InptFlg = 1 Then

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub


    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Rewrites the license file and two companion files, each a single line in which chosen
    ''' characters are spliced into fixed digit strings at fixed places.
    ''' </summary>
    Private Sub OutputDate()

        '書き込み処理
        Dim cDat As Date
        cDat = Date.Today

        Dim strDsp As String
        Dim sDtKey2 As String
        Dim sDtKey4 As String
        Dim sDtKey6 As String
        Dim sDtKey8 As String
        Dim sDtKey9 As String
        Dim sDtKeyC As String
        Dim sDtKeyD As String
        ' The Date is turned into text using the current culture's short date format, and
        ' characters 1, 2, 3, 4, 6, 7, 9 and 10 are taken, so which digits land in the key depends
        ' on that format.
        strDsp = Strings.Left(cDat, 1)
        sDtKey2 = Strings.Right(Strings.Left(cDat, 2), 1)
        sDtKey4 = Strings.Right(Strings.Left(cDat, 3), 1)
        sDtKey6 = Strings.Right(Strings.Left(cDat, 4), 1)
        sDtKey8 = Strings.Right(Strings.Left(cDat, 6), 1)
        sDtKey9 = Strings.Right(Strings.Left(cDat, 7), 1)
        sDtKeyC = Strings.Right(Strings.Left(cDat, 9), 1)
        sDtKeyD = Strings.Right(Strings.Left(cDat, 10), 1)


        '<ライセンスデータ書き込み>
        ReDim sArrayL(0)
        sArrayL(0) = "32" & strDsp & "46580" & sDtKey8 & "02153457" & sDtKey2 & "600417" & sDtKey9 & "763565863173" & sDtKeyC &
            "214" & sDtKey4 & "8058414566" & sDtKey6 & "714358629" & sDtKeyD & "58943858021751434198703341465073821468058560351432"

        File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)

        '<外形データ書き込み> 
        Dim rnd As New System.Random
        ' One set of eight random digits feeds both companion files, in a different order in each.
        Dim skey3 As String = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skey4 As String = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skey5 As String = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skey6 As String = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skey7 As String = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skey8 As String = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skey9 As String = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skeyA As String = rnd.Next(0, 10)        '0から9のランダムな値を取得

        ReDim sArrayF(0)
        sArrayF(0) = "5358" & skey3 & "35410582055802" & skey4 & "2721300485704739" & skey5 & "2096384295623408610" & skey6 & "39005725603" & skey7 &
           "396" & skey8 & "931723918480502348" & skey9 & "0257123985" & skeyA & "418951924656623479"
        File.WriteAllLines(sFilePathF, sArrayF, System.Text.Encoding.Default)

        '<内形データ書き込み> 
        ReDim sArrayI(0)
        sArrayI(0) = "755206" & skey6 & "91057234552" & skeyA & "02058634576123757203985" & skey5 & "107520399" & skey4 &
            "020150670245" & skey9 & "1289927123048505" & skey3 & "0410567" & skey7 & "92507621274567236" & skeyA & "094157902342"
        File.WriteAllLines(sFilePathI, sArrayI, System.Text.Encoding.Default)


    End Sub

    ''' <summary>
    ''' Writes the same three files with the same fixed segments as OutputDate, but constants take
    ''' the places of the date characters and random digits take the rest; skeyG appears twice in
    ''' the third file.
    ''' </summary>
    Private Sub InitializeDate()

        Dim rnd As New System.Random
        Dim sKey1 As String = 1
        Dim sKey2 As String = 0

        Dim skey3 As String = 2        '任意の数(桁数)
        Dim skey4 As String = 1        '任意の数(桁数)
        Dim skey5 As String = 0        '任意の数(桁数)
        Dim skey6 As String = 5        '任意の数(桁数)
        Dim skey7 As String = 0        '任意の数(桁数)
        Dim skey8 As String = 1        '日付セット用
        Dim skey9 As String = 1        '任意の数(桁数)

        Dim skeyA As String
        skeyA = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skeyB As String
        skeyB = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skeyC As String = 1       '任意の数(桁数)
        Dim skeyD As String
        skeyD = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skeyE As String
        skeyE = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skeyF As String
        skeyF = rnd.Next(0, 10)        '0から9のランダムな値を取得
        Dim skeyG As String
        skeyG = rnd.Next(0, 10)        '0から9のランダムな値を取得

        '<ライセンスデータ書き込み> 
        ReDim sArrayL(0)
        sArrayL(0) = "32" & sKey1 &
          "46580" & skey5 & "02153457" & sKey2 &
          "600417" & skey6 &
          "763565863173" & skey7 & "214" & skey3 &
          "8058414566" & skey4 & "714358629" & skey8 &
          "58943858021751434198703341465073821468058560351432"
        File.WriteAllLines(sFilePathL, sArrayL, System.Text.Encoding.Default)

        '<外形データ書き込み> 
        ReDim sArrayF(0)
        sArrayF(0) = "5358" & skey9 &
           "35410582055802" & skeyA & "2721300485704739" & skeyB & "2096384295623408610" & skeyC & "39005725603" & skeyD & "396" & skeyE &
           "931723918480502348" & skeyF & "0257123985" & skeyG & "418951924656623479"
        File.WriteAllLines(sFilePathF, sArrayF, System.Text.Encoding.Default)

        '<内形データ書き込み> 
        ReDim sArrayI(0)
        sArrayI(0) = "755206" & skeyC &
           "91057234552" & skeyG & "02058634576123757203985" & skeyB & "107520399" & skeyA &
           "020150670245" & skeyF & "1289927123048505" & skey9 & "0410567" & skeyD &
           "92507621274567236" & skeyG & "094157902342"
        File.WriteAllLines(sFilePathI, sArrayI, System.Text.Encoding.Default)

    End Sub

    ''' <summary>
    ''' Shrinks every shared data array to a single element before the form closes early, so no
    ''' earlier values stay in them.
    ''' </summary>
    Private Sub Purge()  '変数パージ

        ReDim sArrayD(0)
        ReDim sArrayD2(0)
        ReDim sArrayL(0)
        ReDim sArrayF(0)
        ReDim sArrayI(0)
        ReDim stPolyline1(0)
        ReDim stPolyline2(0, 0)
        ReDim stPolylineOt(0)
        ReDim stPolylineIn(0, 0)

    End Sub

End Class
