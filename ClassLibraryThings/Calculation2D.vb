Imports ClassLibraryThings.Const格納場所

''' <summary>
''' 2次元の判定(外側ポリラインの境界線を持つ)
''' </summary>
Public Class Calculation2D

    ''' <summary>
    ''' Four parallel arrays hold the boundary edges: edge r runs from (BoundX1(r), BoundY1(r)) to
    ''' (BoundX2(r), BoundY2(r)), and all four must be filled to the same length before
    ''' JdgPntInPoly3 is called.
    ''' </summary>
    Public BoundX1(), BoundY1(), BoundX2(), BoundY2() As Double

    ''' <summary>
    ''' Friend so that SolidWork, in the same library, uses the same tolerance for its cross
    ''' products.
    ''' </summary>
    Friend Const dEps As Double = 0.000001

    '境界線 ic + 1 本分の領域を用意
    Public Shared Sub LineBoundary(ic As Integer)
        ' These statements resize the arrays of the shared MyCal instance, not of any other
        ' Calculation2D, and discard their old contents.
        ReDim MyCal.BoundX1(ic)
        ReDim MyCal.BoundY1(ic)
        ReDim MyCal.BoundX2(ic)
        ReDim MyCal.BoundY2(ic)
    End Sub

    '点が境界の内側か(境界線上は内側としない)
    Public Function JdgPntInPoly3(X As Double, Y As Double) As Boolean
        Dim bIn As Boolean = False
        ' Even-odd ray casting to the right: each edge that straddles Y and crosses to the right
        ' of X flips bIn. For (50,50) in the tests' U shape only the edge x = 300 qualifies, one
        ' flip, so the point is inside.
        For r As Integer = 0 To UBound(BoundX1)
            If JdgPntOnLine(X, Y, BoundX1(r), BoundY1(r), BoundX2(r), BoundY2(r)) Then Return False
            ' The half-open test skips horizontal edges, so the division below never divides by
            ' zero, and a vertex shared by two edges is counted once.
            If (BoundY1(r) > Y) <> (BoundY2(r) > Y) Then
                If X < BoundX1(r) + (BoundX2(r) - BoundX1(r)) * (Y - BoundY1(r)) / (BoundY2(r) - BoundY1(r)) Then
                    bIn = Not bIn
                End If
            End If
        Next r
        Return bIn
    End Function

    '線分(X,Y)-(X1,Y1)と線分(Z2,Z3)-(Z4,Z5)が交差するか接する
    Public Function JdgLineIntSec(X As Double, Y As Double, X1 As Double, Y1 As Double,
                                  Z2 As Double, Z3 As Double, Z4 As Double, Z5 As Double) As Boolean
        ' d1 and d2 give the sides of the second segment's ends relative to the first segment; d3
        ' and d4 the reverse. A proper crossing needs each pair strictly on opposite sides beyond
        ' dEps.
        Dim d1 As Double = Cross(X, Y, X1, Y1, Z2, Z3)
        Dim d2 As Double = Cross(X, Y, X1, Y1, Z4, Z5)
        Dim d3 As Double = Cross(Z2, Z3, Z4, Z5, X, Y)
        Dim d4 As Double = Cross(Z2, Z3, Z4, Z5, X1, Y1)
        If ((d1 > dEps And d2 < -dEps) Or (d1 < -dEps And d2 > dEps)) And
           ((d3 > dEps And d4 < -dEps) Or (d3 < -dEps And d4 > dEps)) Then
            Return True
        End If
        ' Otherwise touching and collinear overlap are caught by testing each of the four
        ' endpoints against the other segment: (5,0) on (0,0)-(10,0) returns True, while parallel
        ' segments 1 apart return False.
        Return JdgPntOnLine(Z2, Z3, X, Y, X1, Y1) Or JdgPntOnLine(Z4, Z5, X, Y, X1, Y1) Or
               JdgPntOnLine(X, Y, Z2, Z3, Z4, Z5) Or JdgPntOnLine(X1, Y1, Z2, Z3, Z4, Z5)
    End Function

    '2線分が同一直線上にあり重なるか
    Public Function JdgLineIncruding2(X As Double, Y As Double, X1 As Double, Y1 As Double,
                                      Z2 As Double, Z3 As Double, Z4 As Double, Z5 As Double) As Boolean
        ' Both ends of the second segment must lie on the line through the first segment.
        If Math.Abs(Cross(X, Y, X1, Y1, Z2, Z3)) > dEps Or Math.Abs(Cross(X, Y, X1, Y1, Z4, Z5)) > dEps Then
            Return False
        End If
        '線分方向へ投影した区間の重なり
        Dim dX As Double = X1 - X, dY As Double = Y1 - Y
        ' t1 and t2 are projections scaled by the squared length. Segments sharing only an
        ' endpoint, such as (10,0)-(20,0) against (0,0)-(10,0), give 100 and 200 against a length
        ' of 100 and are refused.
        Dim t1 As Double = (Z2 - X) * dX + (Z3 - Y) * dY
        Dim t2 As Double = (Z4 - X) * dX + (Z5 - Y) * dY
        Return Math.Max(t1, t2) > dEps And Math.Min(t1, t2) < dX * dX + dY * dY - dEps
    End Function

    '(X,Y)が線分(X1,Y1)-(X2,Y2)上にあるか
    Private Function JdgPntOnLine(X As Double, Y As Double, X1 As Double, Y1 As Double, X2 As Double, Y2 As Double) As Boolean
        ' The point must be collinear within dEps and inside the segment's bounding box widened by
        ' dEps.
        Return Math.Abs(Cross(X1, Y1, X2, Y2, X, Y)) <= dEps And
               X >= Math.Min(X1, X2) - dEps And X <= Math.Max(X1, X2) + dEps And
               Y >= Math.Min(Y1, Y2) - dEps And Y <= Math.Max(Y1, Y2) + dEps
    End Function

    '(X1,Y1)-(X2,Y2)に対する(X,Y)の外積
    Public Shared Function Cross(X1 As Double, Y1 As Double, X2 As Double, Y2 As Double, X As Double, Y As Double) As Double
        ' Positive when (X,Y) lies left of the direction (X1,Y1)→(X2,Y2), negative when right, and
        ' near zero when collinear; e.g. direction (1,0) with point (0,1) gives 1.
        Return (X2 - X1) * (Y - Y1) - (Y2 - Y1) * (X - X1)
    End Function

End Class
