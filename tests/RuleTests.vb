Imports ClassLibraryThings
Imports ClassLibraryThings.Const格納場所

'内側の領域の判定と三角形分割の規則
Public Class RuleTests

    'U 字形の外側(面積 50000)、四角(1600)と三角(1800)の内側
    Private ReadOnly stOuter() As Point = Pts(0, 0, 300, 0, 300, 200, 200, 200, 200, 100, 100, 100, 100, 200, 0, 200)
    ''' <summary>
    ''' The square is 40 by 40 (1600) and the triangle has base 60 and height 60 (1800); both lie
    ''' inside the U's arms.
    ''' </summary>
    Private ReadOnly stHole1() As Point = Pts(20, 20, 60, 20, 60, 60, 20, 60)
    Private ReadOnly stHole2() As Point = Pts(220, 20, 250, 80, 280, 20)

    Private Shared Function Pts(ParamArray d() As Double) As Point()
        ' Consecutive values are paired as X,Y; an odd trailing value is dropped by the integer
        ' division.
        Return Enumerable.Range(0, d.Length \ 2).Select(Function(r) New Point With {.ptX = d(r * 2), .ptY = d(r * 2 + 1)}).ToArray()
    End Function

    'Form1 と同じく領域の辺を MyCal に入れる
    Private Shared Sub SetBound(stLoop() As Point)
        ' UBound gives n - 1, so LineBoundary makes n edges, the last of which closes back to the
        ' first point.
        Calculation2D.LineBoundary(UBound(stLoop))
        For r As Integer = 0 To UBound(stLoop)
            MyCal.BoundX1(r) = stLoop(r).ptX
            MyCal.BoundY1(r) = stLoop(r).ptY
            MyCal.BoundX2(r) = stLoop((r + 1) Mod stLoop.Length).ptX
            MyCal.BoundY2(r) = stLoop((r + 1) Mod stLoop.Length).ptY
        Next r
    End Sub

    <Fact>
    Sub PointInsideOutlineNotOnEdge()
        SetBound(stOuter)
        Assert.True(MyCal.JdgPntInPoly3(50, 50))
        Assert.False(MyCal.JdgPntInPoly3(150, 150)) '凹部
        Assert.False(MyCal.JdgPntInPoly3(150, 100)) '辺上
        Assert.False(MyCal.JdgPntInPoly3(400, 50))
    End Sub

    <Fact>
    Sub SegmentsCrossTouchOrOverlap()
        Assert.True(MyCal.JdgLineIntSec(0, 0, 10, 10, 0, 10, 10, 0))   '交差
        Assert.True(MyCal.JdgLineIntSec(0, 0, 10, 0, 5, 0, 5, 10))    '接する
        Assert.False(MyCal.JdgLineIntSec(0, 0, 10, 0, 0, 5, 4, 20))   '離れている
        Assert.False(MyCal.JdgLineIntSec(0, 0, 10, 0, 0, 1, 10, 1))   '平行
        Assert.True(MyCal.JdgLineIncruding2(0, 0, 10, 0, 5, 0, 20, 0))  '同一直線上で重なる
        Assert.False(MyCal.JdgLineIncruding2(0, 0, 10, 0, 10, 0, 20, 0)) '同一直線上で端だけ
        Assert.False(MyCal.JdgLineIncruding2(0, 0, 10, 0, 5, 1, 20, 1))  '平行
    End Sub

    '外側は右回り、内側は左回りと右回り。最初の試行と再試行の両方
    <Theory>
    <InlineData(0, 0)>
    <InlineData(1, 3)>
    Sub SolidsCoverOuterLessHoles([iF] As Integer, j As Integer)
        ' stOuter runs counter-clockwise, so its reverse makes SolidMake flip it; the square hole
        ' is counter-clockwise and the triangle hole clockwise (area -1800).
        stPolylineOt = stOuter.Reverse().ToArray()
        ' Row 0 holds the four square points; row 1 holds the three triangle points with column 3
        ' left at (0,0) as padding.
        ReDim stPolylineIn(1, 3)
        For r As Integer = 0 To 3
            stPolylineIn(0, r) = stHole1(r)
            If r < 3 Then stPolylineIn(1, r) = stHole2(r)
        Next r
        RgnNum = 2
        Dim bllMake As Boolean
        Dim intSansya As Integer
        ' Row (1,3) starts with hole index 3 mod 2 = 1 and takes bridge 3 mod the bridge count,
        ' instead of the shortest one.
        SolidMake(bllMake, [iF], j)
        Assert.True(bllMake)
        SansyaMain(stRange2, intSansya)
        ' 1 means all n - 2 triangles were cut.
        Assert.Equal(1, intSansya)

        Dim dArea As Double = 0
        For t As Integer = 0 To stPolyline2.GetUpperBound(0)
            Dim stA As Point = stPolyline2(t, 0), stB As Point = stPolyline2(t, 1), stC As Point = stPolyline2(t, 2)
            Dim dTri As Double = TriArea(stA.ptX, stA.ptY, stB.ptX, stB.ptY, stC.ptX, stC.ptY)
            dArea += dTri
            Dim dX As Double = (stA.ptX + stB.ptX + stC.ptX) / 3, dY As Double = (stA.ptY + stB.ptY + stC.ptY) / 3
            ' Zero-area triangles from the seams have no interior point to test.
            If dTri > 0 Then
                SetBound(stOuter)
                ' MyCal holds one boundary at a time, so it is reset before each check: the
                ' centroid must be inside the outline and outside both holes.
                Assert.True(MyCal.JdgPntInPoly3(dX, dY))
                SetBound(stHole1)
                Assert.False(MyCal.JdgPntInPoly3(dX, dY))
                SetBound(stHole2)
                Assert.False(MyCal.JdgPntInPoly3(dX, dY))
            End If
        Next t
        ' 50000 - 1600 - 1800 = 46600.
        Assert.Equal(50000 - 1600 - 1800, dArea, 6)
    End Sub

End Class
