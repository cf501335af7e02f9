''' <summary>
''' On load, moves to Form2Left and Form2Top and shows FigureData one bracketed record per line.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '「実行線図」の位置をModule1の値で設定
        Me.Left = Form2Left
        Me.Top = Form2Top

        '図形データを１レコード１行で表示
        TextBox1.Text = Replace(FigureData, "[", vbCrLf & "[").Trim()

    End Sub

End Class
