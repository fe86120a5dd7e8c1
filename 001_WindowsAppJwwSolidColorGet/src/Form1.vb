' On load, if MyTextWork.LisenceCHK(2) returns 1, the form reads jwc_temp.txt and looks for a
' color in its "lc" lines. It writes one line to DATA3.ini: the text after the last "lc10 " line
' if there is one, otherwise "lc" plus a derived number. It then shows a notice and closes itself
' in every case.
Imports WindowsAppJwwSolidMakePro

Public Class Form1
    Private MyTextWork As New WindowsAppJwwSolidMakePro.TextWork

    ''' <summary>
    ''' Both paths use the current working directory, not the executable's folder.
    ''' </summary>
    Dim sFilePathJ As String = System.IO.Directory.GetCurrentDirectory() & "\" & "jwc_temp.txt"
    Dim sFilePathD3 As String = System.IO.Directory.GetCurrentDirectory() & "\" & "DATA3.ini"

    Private sArrayJ() As String
    Private sArrayD3() As String

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If MyTextWork.LisenceCHK(2) = 1 Then

            '文字列をStringに読み込む
            sArrayJ = System.IO.File.ReadAllLines(sFilePathJ,
                    System.Text.Encoding.Default)

            '配列の要素分LOOP
            Dim iUB As Integer
            ' An empty file gives -1 here, so both loops are skipped.
            iUB = UBound(sArrayJ)

            Dim nTxtFlag As Integer = 0
            Dim InfoSTR As String
            Dim Info As String
            Dim Num As Integer

            '完全色名取得
            For iii As Integer = 0 To iUB
                InfoSTR = sArrayJ(iii)

                If Microsoft.VisualBasic.Left(InfoSTR, 5) = "lc10 " Then
                    ' The loop doesn't exit, so the last "lc10 " line wins. For example, "lc10
                    ' abc" gives "abc".
                    Info = Microsoft.VisualBasic.Right(InfoSTR, InfoSTR.Length - 5)
                    nTxtFlag = 1
                End If

            Next

            '完全色名がない場合LOOP
            If nTxtFlag = 0 Then
                '"lc"タグ取得
                For iii As Integer = 0 To iUB
                    InfoSTR = sArrayJ(iii)

                    'lc文字があった場合
                    If Microsoft.VisualBasic.Left(InfoSTR, 2) = "lc" Then
                        ' The last matching line wins. A line under 5 characters converts what
                        ' follows "lc" ("lc12" gives 12, a bare "lc" gives -1); a 5-character line
                        ' converts its last three; other lengths give -1. Other non-numeric text
                        ' throws, and with no "lc" line Num stays 0, writing "lc0".
                        If InfoSTR.Length < 5 Then
                            If Not Integer.TryParse(Microsoft.VisualBasic.Mid(InfoSTR, 3), Num) Then Num = -1
                        ElseIf InfoSTR.Length = 5 Then
                            Num = Microsoft.VisualBasic.Right(InfoSTR, 3)
                        Else
                            Num = -1
                        End If
                    End If
                Next

            End If

            ' sArrayD3 starts as Nothing, so this creates a one-element array, and the file is
            ' overwritten with a single line.
            ReDim Preserve sArrayD3(0)

            '取得出来た場合、文字色を追記
            If Info = "" Then
                sArrayD3(0) = "lc" & Num
            Else
                sArrayD3(0) = Info
            End If

            '文字列をファイルに書き込む(「すべてのファイル」で新規作成)
            System.IO.File.WriteAllLines(sFilePathD3, sArrayD3,
                    System.Text.Encoding.Default)
            ' The messages are checked in order: color name, then number, then failure. Any Num
            ' other than -1 counts as found, including 0.
            If Info <> "" Then
                MessageBox.Show("色を取得しました。", "通知", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf Num <> -1 Then
                MessageBox.Show("線色番号を取得しました。", "通知", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("色は取得できませんでした。", "通知", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End If

        '閉じる
        Me.Close()

    End Sub
End Class
