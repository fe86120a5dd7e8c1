''' <summary>
''' 座標
''' </summary>
Public Structure Point
    Public ptX As Double
    Public ptY As Double
End Structure
