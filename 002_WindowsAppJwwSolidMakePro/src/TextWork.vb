Imports System.IO
Imports System.Text
Imports ClassLibraryThings

''' <summary>
''' jwc_temp.txt の読み書きとライセンスの確認
''' </summary>
Public Class TextWork

    ''' <summary>
    ''' The path is fixed when the instance is constructed, so a later change of current directory
    ''' does not move an existing TextWork's file.
    ''' </summary>
    Dim sFilePathJ As String = Directory.GetCurrentDirectory() & "\" & "jwc_temp.txt"

    ''' <summary>
    ''' 選択された領域を読む。iF 1:線(/L) 2:ポリライン(/P)、iCopy 1:外側(DATA2.ini へ) 2:内側
    ''' </summary>
    Public Sub TextIn([iF] As Integer, iCopy As Integer)
        Dim lstRing As New List(Of List(Of Point))
        Dim lstLine As New List(Of Point())
        ' lstPl is non-Nothing only between a "pl" line and the next "#" line, so coordinate lines
        ' outside a polyline block are never added as polyline vertices.
        Dim lstPl As List(Of Point) = Nothing
        Dim r As Integer

        ' Each line is split on spaces with empty entries dropped, so " 10 20" gives two values;
        ' only lines that begin with a space are read as coordinates.
        For Each sLine As String In File.ReadAllLines(sFilePathJ, Encoding.Default)
            Dim sVal() As String = sLine.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If Strings.Left(sLine, 2) = "lg" Then
                ' Only the third character is taken, so a group or layer code longer than one
                ' character is cut to its first character.
                sLayerG = Strings.Mid(sLine, 3, 1)  '現グループ
            ElseIf Strings.Left(sLine, 2) = "ly" Then
                sLayerY = Strings.Mid(sLine, 3, 1)  '現レイヤ
            ElseIf [iF] = 2 And Strings.Left(sLine, 2) = "pl" Then
                lstPl = New List(Of Point)
            ElseIf Strings.Left(sLine, 1) = "#" And Not lstPl Is Nothing Then
                lstRing.Add(lstPl)
                lstPl = Nothing
            ElseIf Strings.Left(sLine, 1) = " " Then
                ' In line mode a four-value line is one segment, e.g. " 0 0 300 0" adds
                ' (0,0)-(300,0); in polyline mode a two-value line is one vertex of the open
                ' polyline.
                If [iF] = 1 And sVal.Length = 4 Then lstLine.Add({NewPt(sVal(0), sVal(1)), NewPt(sVal(2), sVal(3))})
                If Not lstPl Is Nothing And sVal.Length = 2 Then lstPl.Add(NewPt(sVal(0), sVal(1)))
            End If
        Next sLine

        '線を端点で繋いで閉じた領域にする
        Do While lstLine.Count > 0
            ' Chaining starts from the first remaining segment and keeps appending the far end of
            ' any segment that touches the current end within JdgSame's tolerance, in either
            ' direction. E.g. (0,0)-(10,0), (10,10)-(10,0), (10,10)-(0,10) and (0,10)-(0,0) give
            ' 0,0 → 10,0 → 10,10 → 0,10 → 0,0, which stops because the last point equals the
            ' first.
            Dim lstPt As New List(Of Point)(lstLine(0))
            lstLine.RemoveAt(0)
            Do Until JdgSame(lstPt(lstPt.Count - 1), lstPt(0))
                Dim stEnd As Point = lstPt(lstPt.Count - 1)
                Dim k As Integer = lstLine.FindIndex(Function(l) JdgSame(l(0), stEnd) Or JdgSame(l(1), stEnd))
                ' When no segment continues the chain, the unclosed chain is still added as a
                ' ring.
                If k < 0 Then Exit Do
                lstPt.Add(If(JdgSame(lstLine(k)(0), stEnd), lstLine(k)(1), lstLine(k)(0)))
                lstLine.RemoveAt(k)
            Loop
            lstRing.Add(lstPt)
        Loop

        '始点と同じ終点は除く
        Dim iMax As Integer = 0
        For Each lstPt As List(Of Point) In lstRing
            ' The five-point chain in the example above becomes four distinct vertices.
            If lstPt.Count > 1 AndAlso JdgSame(lstPt(lstPt.Count - 1), lstPt(0)) Then lstPt.RemoveAt(lstPt.Count - 1)
            iMax = Math.Max(iMax, lstPt.Count)
        Next lstPt

        ' In outer mode only the first ring is kept; if no ring was read, stPolylineOt keeps
        ' whatever it held before.
        If iCopy = 1 Then
            '外側の領域を X,Y 交互に保存
            If lstRing.Count > 0 Then stPolylineOt = lstRing(0).ToArray()
            ' Two entries per vertex, X then Y, so n vertices give 2n lines; the eight-vertex U
            ' shape used by the tests gives 16 lines.
            ReDim sArrayD2(UBound(stPolylineOt) * 2 + 1)
            For r = 0 To UBound(stPolylineOt)
                sArrayD2(r * 2) = stPolylineOt(r).ptX
                sArrayD2(r * 2 + 1) = stPolylineOt(r).ptY
            Next
            File.WriteAllLines(sFilePathD2, sArrayD2, Encoding.Default)

        ElseIf iCopy = 2 Then
            '内側の領域(行:領域 列:点、短い行は(0,0)で埋まる)
            RgnNum = lstRing.Count
            ' InptFlg is 1 only when at least one ring was read.
            InptFlg = If(RgnNum > 0, 1, 0)
            ' With no rings both bounds are -1, giving an empty array. SolidMake treats the first
            ' (0,0) in a row as the end of that ring.
            ReDim stPolylineIn(RgnNum - 1, iMax - 1)
            For s As Integer = 0 To RgnNum - 1
                For r = 0 To lstRing(s).Count - 1
                    stPolylineIn(s, r) = lstRing(s)(r)
                Next r
            Next s
        End If

    End Sub

    ''' <summary>
    ''' jwc_temp.txt を描画データ(グループ、レイヤ、色、三角形ソリッド)で書き換える
    ''' </summary>
    Public Sub TextOut()
        ' The file is overwritten with a group line, a layer line, a colour line, then one "sl"
        ' line per triangle row of stPolyline2.
        Dim lstOut As New List(Of String) From {"lg" & sCngLayerG, "ly" & sCngLayerY}
        ' LineClrFlg selects a numbered line colour "lc<n>"; otherwise the colour value follows
        ' "lc10 ", as in "lc10 4678655" in the tests.
        If LineClrFlg Then
            lstOut.Add("lc" & iLnType)
        Else
            lstOut.Add("lc10 " & ClrStr)
        End If
        ' With stPolyline2 at its initial upper bound of -1, only the three header lines are
        ' written.
        For t As Integer = 0 To stPolyline2.GetUpperBound(0)
            ' Each triangle writes six numbers, x and y of its three corners, e.g. "sl 0 0 300 0
            ' 300 200".
            lstOut.Add("sl " & stPolyline2(t, 0).ptX & " " & stPolyline2(t, 0).ptY & " " & stPolyline2(t, 1).ptX & " " &
                       stPolyline2(t, 1).ptY & " " & stPolyline2(t, 2).ptX & " " & stPolyline2(t, 2).ptY)
        Next t
        File.WriteAllLines(sFilePathJ, lstOut, Encoding.Default)
    End Sub

    ''' <summary>
    ''' ライセンスキー、または試用期間(28日以内・テスト用)なら 1、それ以外は 0
    ''' </summary>
    Public Function LisenceCHK(iKind As Integer) As Integer
        sArrayL = File.ReadAllLines(sFilePathL, Encoding.Default)
        ' Only the first line counts; shrinking to one element also gives an empty file a single
        ' Nothing entry, so index 0 is always readable.
        ReDim Preserve sArrayL(0)
        ' A matching key returns 1 at once, without reading the other data files.
        If sArrayL(0) = LsncKey Then Return 1

        Dim vDate() As String = IntputDate()
        ' The parts are strings compared with the number 1 through VB's loose conversion, so "1"
        ' matches.
        If vDate(0) = 1 And vDate(1) = 1 And vDate(2) = 1 Then Return 1  'テスト用
        ' E.g. the "0","0","0" parts returned for an empty licence give "0/0/0", which IsDate
        ' rejects, so the result is 0.
        Dim sDate As String = vDate(0) & "/" & vDate(1) & "/" & vDate(2)
        ' Today and the parsed date carry no time, so the difference is whole days: 28 days ago
        ' still returns 1, 29 days ago returns 0.
        If IsDate(sDate) AndAlso (Today() - CDate(sDate)).TotalDays <= 28 Then Return 1
        Return 0
    End Function

    Private Function NewPt(sX As String, sY As String) As Point
        ' Val reads the leading numeric part and returns 0 for text that does not start with a
        ' number, so a malformed coordinate becomes 0 instead of raising.
        Return New Point With {.ptX = Val(sX), .ptY = Val(sY)}
    End Function

    '同じ点か(0.001 以内)
    Private Function JdgSame(stP As Point, stQ As Point) As Boolean
        ' Each axis is checked separately, so the tolerance is a 0.001 square, not a distance; it
        ' lets segment ends that differ only by rounding join into one ring.
        Return Math.Abs(stP.ptX - stQ.ptX) < 0.001 And Math.Abs(stP.ptY - stQ.ptY) < 0.001
    End Function

    ''' <summary>
    ''' Builds the three date parts from the licence, outer and inner files. It returns all "0" when
    ''' the licence file is empty and all "1" when all three files carry their test marker.
    ''' </summary>
    Public Function IntputDate() As String()
        ' The parts start as Nothing and remain Nothing when the licence holds only the test
        ' marker and the other two markers are missing.
        Dim strSRet(2) As String
        Dim iLicFlg, iLicFlg2, iLicFlg3 As Integer

        iLicFlg = 0
        iLicFlg2 = 0
        iLicFlg3 = 0

        '<ライセンスデータ読み込み>
        sArrayL = File.ReadAllLines(sFilePathL, System.Text.Encoding.Default)
        ReDim Preserve sArrayL(0)


        ' Nothing from an empty file compares equal to "" in VB string comparison, so an empty
        ' file takes this branch.
        If sArrayL(0) = "" Then  'テキストデータ無し
            strSRet(0) = 0
            strSRet(1) = 0
            strSRet(2) = 0

        ElseIf Strings.Right(Strings.Left(sArrayL(0), 3), 1) = 1 Then  'テストキー用
            ' The test marker alone only sets a flag. The "1" result also needs the markers of the
            ' other two files checked below.
            iLicFlg = 1
        Else

            Dim sKeyWork1, sKeyWork2, sKeyWork3 As String
            Dim sKeyWork4, sKeyWork5, sKeyWork6 As String
            Dim sKeyWork7, sKeyWork8 As String

            ' Right(Left(s, n), 1) gives character n of the line, or its last character when the
            ' line is shorter than n.
            sKeyWork1 = Strings.Right(Strings.Left(sArrayL(0), 3), 1)   '日付キー１
            sKeyWork2 = Strings.Right(Strings.Left(sArrayL(0), 18), 1)  '日付キー２
            sKeyWork3 = Strings.Right(Strings.Left(sArrayL(0), 42), 1)  '日付キー３
            sKeyWork4 = Strings.Right(Strings.Left(sArrayL(0), 53), 1)  '日付キー４

            sKeyWork5 = Strings.Right(Strings.Left(sArrayL(0), 9), 1)   '使用回数キー１
            sKeyWork6 = Strings.Right(Strings.Left(sArrayL(0), 25), 1)  '使用回数キー２

            sKeyWork7 = Strings.Right(Strings.Left(sArrayL(0), 38), 1)   '使用キー種別１
            sKeyWork8 = Strings.Right(Strings.Left(sArrayL(0), 63), 1)  '使用キー種別２

            Dim strDate, strPayCnt, strKeyKind As String
            ' Digits that fail these checks are replaced by fixed defaults, so the result always
            ' has the same shape.
            If (sKeyWork1 = "2") And
                (sKeyWork2 = "1" Or sKeyWork2 = "0") Then

                ' E.g. characters "2", "1", "3" and "4" at the four positions give "2134".
                strDate = sKeyWork1 & sKeyWork2 & sKeyWork3 & sKeyWork4

            Else
                strDate = "2002"
            End If
            If sKeyWork5 = "0" Or
                sKeyWork5 = "1" Then
                ' Two characters, the first of which must be 0 or 1.
                strPayCnt = sKeyWork5 & sKeyWork6
            Else
                strPayCnt = "02"
            End If
            If sKeyWork7 = "0" Or
                sKeyWork7 = "1" Or
                sKeyWork7 = "2" Or
                sKeyWork7 = "3" Then
                ' Two characters, the first of which must be 0 to 3.
                strKeyKind = sKeyWork7 & sKeyWork8
            Else
                strKeyKind = "02"
            End If
            strSRet(0) = strDate
            strSRet(1) = strPayCnt
            strSRet(2) = strKeyKind

        End If

        '<外形データ読み込み> 
        sArrayF = File.ReadAllLines(sFilePathF, System.Text.Encoding.Default)
        ' Only the first line of each file is examined.
        ReDim Preserve sArrayF(0)
        If sArrayF(0) = "" Then  'テキストデータ無し
            iLicFlg2 = 0
        ElseIf Strings.Right(Strings.Left(sArrayF(0), 5), 1) = 5 Then
            iLicFlg2 = 1
        End If

        '<内形データ読み込み>
        sArrayI = File.ReadAllLines(sFilePathI, System.Text.Encoding.Default)
        ReDim Preserve sArrayI(0)
        If sArrayI(0) = "" Then  'テキストデータ無し
            iLicFlg3 = 0
        ElseIf Strings.Right(Strings.Left(sArrayI(0), 7), 1) = 7 Then
            iLicFlg3 = 1
        End If

        ' All three test markers must be present together before the test date is returned.
        If (iLicFlg = 1 And iLicFlg2 = 1 And iLicFlg3 = 1) Then

            ' These all-1 parts are exactly the case that LisenceCHK accepts without a key or a
            ' date check.
            strSRet(0) = 1
            strSRet(1) = 1
            strSRet(2) = 1

        End If

        Return strSRet

    End Function

End Class
