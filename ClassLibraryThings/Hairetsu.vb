Imports System.IO

Namespace Const格納場所

    ''' <summary>
    ''' 外部変形の共通変数。ファイルはカレントディレクトリに置く。
    ''' </summary>
    Public Module Hairetsu

        'ファイル読み込み用配列
        Public sArrayD(), sArrayD2(), sArrayD3(), sArrayL(), sArrayF(), sArrayI() As String

        'ファイルパス(D:描画設定 D2:外側の領域 D3:取得色 L:ライセンス F:外形 I:内形)
        Public sFilePathD As String = Directory.GetCurrentDirectory() & "\" & "DATA.ini"
        ''' <summary>
        ''' All paths are built from the current directory when the module is first used; the tests
        ''' reassign them to point at a temporary folder.
        ''' </summary>
        Public sFilePathD2 As String = Directory.GetCurrentDirectory() & "\" & "DATA2.ini"
        Public sFilePathD3 As String = Directory.GetCurrentDirectory() & "\" & "DATA3.ini"
        Public sFilePathL As String = Directory.GetCurrentDirectory() & "\" & "DATAL.ini"
        Public sFilePathF As String = Directory.GetCurrentDirectory() & "\" & "DATAF.ini"
        Public sFilePathI As String = Directory.GetCurrentDirectory() & "\" & "DATAI.ini"

        '発行キーはソースに無い。改行はどの入力・ファイル行とも一致しない
        Public LsncKey As String = vbLf
        Public AdimnKey As String = vbLf

        'グループ・レイヤ(現在値と描画先)、色
        Public sLayerG, sLayerY, sCngLayerG, sCngLayerY, ClrStr As String
        Public iLnType As Integer
        Public LineClrFlg As Boolean
        Public NumR, NumG, NumB As Integer

        '領域数・入力フラグ
        Public OptRgnNum, RgnNum, InptFlg As Integer

        '外側・内側の領域、三角形(行が三角形)、内側を繋いだ領域
        Public stPolylineOt() As Point
        Public stPolylineIn(,) As Point
        Public stPolyline1() As Point
        ''' <summary>
        ''' Bounds (-1, 2) mean zero triangle rows of three corners, so TextOut writes only headers
        ''' until SansyaMain resizes the array.
        ''' </summary>
        Public stPolyline2(-1, 2) As Point
        Public stRange2() As Point

        ''' <summary>
        ''' The single shared instance; LineBoundary resizes its boundary arrays, and SolidWork uses
        ''' its segment tests.
        ''' </summary>
        Public MyCal As New Calculation2D

    End Module

End Namespace
