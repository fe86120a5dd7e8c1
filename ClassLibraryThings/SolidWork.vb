Imports ClassLibraryThings.Const格納場所

''' <summary>
''' 内側の領域を外側と繋ぎ、三角形に分割する
''' </summary>
Public Module SolidWork

    '内側の各領域を、どの辺とも交わらないブリッジで外側に繋ぎ、stRange2 に一周の領域を作る
    'iF = 0:最短のブリッジ、iF = 1:試行 j ごとに繋ぐ順とブリッジを変える
    Public Sub SolidMake(ByRef bllMake As Boolean, [iF] As Integer, j As Integer)
        ' Point is a structure, so the copied list can be spliced without touching stPolylineOt;
        ' the outer ring is then forced counter-clockwise by its signed area.
        Dim lstRange As New List(Of Point)(stPolylineOt)
        If Area(lstRange) < 0 Then lstRange.Reverse() '外側は左回り

        Dim lstHole As New List(Of List(Of Point))
        ' Only the first RgnNum rows are read, each up to its first (0,0), which TextIn leaves as
        ' padding.
        For s As Integer = 0 To RgnNum - 1
            Dim lstIn As New List(Of Point)
            For r As Integer = 0 To stPolylineIn.GetUpperBound(1)
                If stPolylineIn(s, r).ptX = 0 And stPolylineIn(s, r).ptY = 0 Then Exit For
                lstIn.Add(stPolylineIn(s, r))
            Next r
            ' Holes run opposite to the outer ring, so each spliced ring keeps one consistent
            ' orientation for SansyaMain.
            If Area(lstIn) > 0 Then lstIn.Reverse() '内側は右回り
            lstHole.Add(lstIn)
        Next s

        Do While lstHole.Count > 0
            ' With iF = 0 the first remaining hole is always joined; with iF = 1, e.g. j = 3 with
            ' two holes picks index 1.
            Dim lstIn As List(Of Point) = lstHole(([iF] * j) Mod lstHole.Count)
            Dim lstBridge As New List(Of Integer()) '{内側の点, 外側の点}
            Dim lstLen As New List(Of Double)

            ' Every pair of a hole vertex and a current outer vertex is tried, so cost grows with
            ' the product of their sizes; squared lengths are enough to rank the pairs.
            For a As Integer = 0 To lstIn.Count - 1
                For b As Integer = 0 To lstRange.Count - 1
                    If JdgBridge(lstIn(a), lstRange(b), lstRange, lstHole) Then
                        lstBridge.Add({a, b})
                        lstLen.Add((lstIn(a).ptX - lstRange(b).ptX) ^ 2 + (lstIn(a).ptY - lstRange(b).ptY) ^ 2)
                    End If
                Next b
            Next a
            ' One hole with no usable bridge fails the whole make, and stRange2 keeps its previous
            ' value.
            If lstBridge.Count = 0 Then
                bllMake = False
                Exit Sub
            End If

            ' Ties go to the first pair found.
            Dim iSel As Integer = lstLen.IndexOf(lstLen.Min())
            If [iF] = 1 Then iSel = j Mod lstBridge.Count

            '外側の点 → 内側を一周 → 外側の点
            Dim a0 As Integer = lstBridge(iSel)(0), b0 As Integer = lstBridge(iSel)(1)
            Dim lstAdd As New List(Of Point)
            For r As Integer = 0 To lstIn.Count
                lstAdd.Add(lstIn((a0 + r) Mod lstIn.Count))
            Next r
            lstAdd.Add(lstRange(b0))
            lstRange.InsertRange(b0 + 1, lstAdd)
            ' Lists compare by reference here, so exactly the joined hole is removed.
            lstHole.Remove(lstIn)
        Loop

        ' Later holes are bridged against the grown ring, seam points included, except the
        ' duplicated ones that JdgBridge refuses.
        stRange2 = lstRange.ToArray()
        bllMake = True
    End Sub

    'ブリッジ stA-stB が使えるか(外側の点が繋ぎ目でなく、どの辺とも交わらず接しない)
    Private Function JdgBridge(stA As Point, stB As Point, lstRange As List(Of Point), lstHole As List(Of List(Of Point))) As Boolean
        ' A point that occurs more than once is a seam end, and Point.Equals compares both fields
        ' exactly, with no tolerance.
        If lstRange.FindAll(Function(p) p.Equals(stB)).Count > 1 Then Return False
        ' The bridge is tested against every remaining hole, including the one being joined, and
        ' against the current outer ring.
        Return Not lstHole.Concat({lstRange}).Any(Function(lstLoop) JdgLineToLoop(stA, stB, lstLoop))
    End Function

    '線分 stA-stB が、stA・stB を端に持たない領域の辺と交わるか接する
    Private Function JdgLineToLoop(stA As Point, stB As Point, lstLoop As IList(Of Point)) As Boolean
        For r As Integer = 0 To lstLoop.Count - 1
            Dim stP As Point = lstLoop(r), stQ As Point = lstLoop((r + 1) Mod lstLoop.Count)
            ' Edges sharing an exact end with the bridge are skipped, because the bridge must
            ' touch them there.
            If Not (stP.Equals(stA) Or stQ.Equals(stA) Or stP.Equals(stB) Or stQ.Equals(stB)) AndAlso
               MyCal.JdgLineIntSec(stA.ptX, stA.ptY, stB.ptX, stB.ptY, stP.ptX, stP.ptY, stQ.ptX, stQ.ptY) Then
                Return True
            End If
        Next r
        Return False
    End Function

    'stRange4 を耳切りで三角形に分割し stPolyline2 に格納(n 点で n - 2 個できれば intSansya = 1)
    Public Sub SansyaMain(stRange4() As Point, ByRef intSansya As Integer)
        ' lstIdx holds the indexes of vertices not yet cut off; iSign lets the convexity test work
        ' for either orientation.
        Dim lstIdx As New List(Of Integer)(Enumerable.Range(0, stRange4.Length))
        Dim iSign As Integer = If(Area(stRange4) < 0, -1, 1)
        Dim t, r, iMiss As Integer
        ' n points give n - 2 triangle rows, e.g. 8 points give 6.
        ReDim stPolyline2(stRange4.Length - 3, 2)

        ' The loop stops when fewer than 3 vertices remain or when a whole pass over the remaining
        ' vertices finds no ear; iMiss counts consecutive misses.
        Do While lstIdx.Count >= 3 And iMiss < lstIdx.Count
            Dim stA As Point = stRange4(lstIdx((r + lstIdx.Count - 1) Mod lstIdx.Count))
            Dim stB As Point = stRange4(lstIdx(r))
            Dim stC As Point = stRange4(lstIdx((r + 1) Mod lstIdx.Count))
            If JdgEar(stA, stB, stC, iSign, stRange4, lstIdx) Then
                stPolyline2(t, 0) = stA
                stPolyline2(t, 1) = stB
                stPolyline2(t, 2) = stC
                t += 1
                ' After removal r already names the next vertex, so r is not advanced.
                lstIdx.RemoveAt(r)
                iMiss = 0
            Else
                r += 1
                iMiss += 1
            End If
            If r >= lstIdx.Count Then r = 0
        Loop

        ' Success means all n - 2 triangles were cut; if the loop stalls, the remaining rows stay
        ' at default points and the result is 0.
        intSansya = If(t = stRange4.Length - 2, 1, 0)
    End Sub

    '三角形 stA-stB-stC が耳か(stB が凸で、中に点が無く、対角線 stA-stC が辺と交わらない。面積0は耳とする)
    Private Function JdgEar(stA As Point, stB As Point, stC As Point, iSign As Integer, stRange4() As Point, lstIdx As List(Of Integer)) As Boolean
        ' d is twice the triangle's area with the orientation normalised, so a negative d means B
        ' is a reflex corner.
        Dim d As Double = iSign * Calculation2D.Cross(stA.ptX, stA.ptY, stB.ptX, stB.ptY, stC.ptX, stC.ptY)
        If d < -Calculation2D.dEps Then Return False
        ' Zero-area triangles add no area, so they are cut without the containment checks.
        If d <= Calculation2D.dEps Then Return True
        Dim lstLoop As List(Of Point) = lstIdx.Select(Function(i) stRange4(i)).ToList()
        For Each stQ As Point In lstLoop
            ' A remaining vertex blocks the ear only when it lies strictly inside all three edges;
            ' vertices on an edge, such as duplicated seam points, do not block it.
            If iSign * Calculation2D.Cross(stA.ptX, stA.ptY, stB.ptX, stB.ptY, stQ.ptX, stQ.ptY) > Calculation2D.dEps AndAlso
               iSign * Calculation2D.Cross(stB.ptX, stB.ptY, stC.ptX, stC.ptY, stQ.ptX, stQ.ptY) > Calculation2D.dEps AndAlso
               iSign * Calculation2D.Cross(stC.ptX, stC.ptY, stA.ptX, stA.ptY, stQ.ptX, stQ.ptY) > Calculation2D.dEps Then
                Return False
            End If
        Next stQ
        ' The diagonal must also keep clear of every edge of the remaining ring except those
        ' ending at A or C.
        Return Not JdgLineToLoop(stA, stC, lstLoop)
    End Function

    '符号付き面積(左回りで正)
    Private Function Area(lstPt As IList(Of Point)) As Double
        ' Shoelace sum: (0,0),(10,0),(10,10),(0,10) gives 200 / 2 = 100, and the reverse order
        ' gives -100.
        Dim dSum As Double = 0
        For r As Integer = 0 To lstPt.Count - 1
            Dim stP As Point = lstPt(r), stQ As Point = lstPt((r + 1) Mod lstPt.Count)
            dSum += stP.ptX * stQ.ptY - stQ.ptX * stP.ptY
        Next r
        Return dSum / 2
    End Function

End Module
