''' <summary>
''' Dialog that reports how it was closed through JdgFlg: Button1 sets 1, Button2 sets 2, and any
''' other close leaves the value as it was, 0 on a new instance.
''' </summary>
Public Class Form3
    ' 1:終了 2:ライセンスキー入力 0:それ以外で閉じた
    Public Property JdgFlg As Integer

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        JdgFlg = 1
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        JdgFlg = 2
        Me.Close()
    End Sub

End Class
