''' <summary>
''' Dialog that reports its outcome through JdgFlg: Button1 closes with 1, and Button2 closes with
''' 0, the same value a new instance starts with.
''' </summary>
Public Class Form4
    ' 1:O K 0:キャンセル
    Public Property JdgFlg As Integer

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        JdgFlg = 1
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        JdgFlg = 0
        Me.Close()
    End Sub

End Class
