''' <summary>
''' Shows a line figure held in the shared string FigureData one step at a time. Each step is the
''' prefix of the data up to the next "[" mark, so a later step redraws everything an earlier one
''' drew. The navigation handlers move the shared counter KomaNo between 1 and KomaSu, cut the
''' matching prefix with InStr and Left, and pass it to DrawLines. They clear the screen first when
''' moving back or to the top. ButtonChange only recolours the four navigation buttons, while the
''' handlers guard the limits themselves; loading goes through Dialog1, and a double-click opens
''' Form2 once FigureData is non-empty.
''' </summary>
Public Class Form1

#Region "Formイベント"
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '「図形表示窓｣を設定
        Me.Text = "　折 線 図 形　表 示 窓"

        '「図形表示窓」の位置をModule1の値で設定
        Me.Left = PosForm1Left
        Me.Top = PosForm1Top

        'Form1の図形表示スクリーン色設定
        PictureBox1.BackColor = Color.WhiteSmoke

        ' All four navigation captions start hidden, since no steps exist until data is loaded.
        ButtonChange(False, False, False, False)

    End Sub

    Private Sub Form1_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        ' KomaPos starts at 1, so the first search skips an opening "[". With KomaNo 0 the loop
        ' does not run and Left(FigureData, 0) draws an empty string.
        Dim KomaPos As Integer = 1

        ' As the ＞ button finds it: the current step KomaNo ends before the next "[", or at the end.
        For i As Integer = 1 To KomaNo
            KomaPos = InStr(KomaPos + 1, FigureData, "[")
        Next
        ' A zero result means no further "[" follows, so the current step runs to the end of the
        ' data.
        If KomaPos = 0 Then
            KomaPos = Len(FigureData) + 1
        End If

        '図形表示
        DrawLines(Microsoft.VisualBasic.Left(FigureData, KomaPos - 1))

    End Sub

#End Region

#Region "「図形データ読込」ボタン処理"

    Private Sub 読込Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        '「図形でーたファイル選択用」ダイアログ
        Dialog1.Show()

        '「ボタンちぇんじ」＝「Top||Ushiro[>]」「Mae||Last[<]」
        ButtonChange(True, True, False, False)

    End Sub

#End Region

#Region "「Topへ」ボタン処理"

    Private Sub Top_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim KomaPos As Integer
        Dim SearchMark As String = ""

        ' 「おこまない数」
        If KomaNo <= 1 Then
            Exit Sub
        End If

        ' At step 1 there is nothing earlier, so top and previous are shown as unavailable while
        ' next and last are shown.
        ButtonChange(False, False, True, True)
        KomaNo = 1

        ' トップの「[」チェック
        KomaPos = InStr(2, FigureData, "[")

        ' Searching from position 2 skips a "[" at the very start, so the first later "[" ends
        ' step 1; for "[a][b]" InStr returns 4 and "[a]" is drawn.
        If KomaPos > 0 Then
            SearchMark = Microsoft.VisualBasic.Left(FigureData, KomaPos - 1)

            'スクリーン・クリア
            ClearScreen()

            '「線図描画」実行
            DrawLines(SearchMark)

        Else
            MsgBox("表示する図形がありません。", , "Topボタン")
        End If

    End Sub

#End Region

#Region "「Mae<」ボタン処理"

    Private Sub 前へButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim i As Integer
        Dim KomaPos As Integer
        Dim SearchMark As String = ""

        '「コマ番号」チェック　「ないとき」
        If KomaNo = 0 Then

            '「メッセージ」表示
            MsgBox("表示する図形がありません。", , "前へボタン")
            Exit Sub

        End If

        '「コマNo」前へ
        '図形コマは１番
        If KomaNo = 1 Then
            Exit Sub
        End If

        '「一つ前の図形」
        KomaPos = 2
        ' The search begins at position 3. With "[a][b][c]" and KomaNo going from 3 to 2, the loop
        ' finds 4 then 7, so Left keeps "[a][b]".
        KomaNo -= 1

        For i = 1 To KomaNo
            ' 「左右」チェック
            KomaPos = InStr(KomaPos + 1, FigureData, "[")

        Next

        If KomaPos = 0 Then

            ButtonChange(False, False, True, True)
            SearchMark = FigureData

        Else

            ButtonChange(True, True, True, True)

            SearchMark = Microsoft.VisualBasic.Left(FigureData, KomaPos - 1)

        End If

        ' Reaching step 1 hides the top and previous captions again, overriding the choice made
        ' above.
        If KomaNo = 1 Then
            ButtonChange(False, False, True, True)
        End If

        'スクリーン・クリア
        ClearScreen()

        '「線図描画」実行
        DrawLines(SearchMark)

    End Sub

#End Region

#Region "「Ushiro>」ボタン処理"

    Private Sub 後へButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim i As Integer
        Dim KomaPos As Integer
        Dim SearchMark As String

        '「コマ番号」チェック　「ないとき」
        If KomaNo = 0 Then

            '「メッセージ」表示
            MsgBox("表示する図形がありません。", , "次へボタン")
            Exit Sub

        End If

        ' 「次の図形」表示
        If KomaNo = KomaSu Then
            Exit Sub
        End If

        KomaPos = 1
        KomaNo += 1

        ' Next and last stay shown only while steps remain after the new one.
        If KomaNo < KomaSu Then

            ButtonChange(True, True, True, True)

        Else

            ButtonChange(True, True, False, False)

        End If

        ' With "[a][b][c]" at step 2, the searches start at 2 and 5 and find 4 then 7, so the
        ' first 6 characters are drawn.
        For i = 1 To KomaNo

            ' 「左右」チェック
            KomaPos = InStr(KomaPos + 1, FigureData, "[")

        Next

        'データ処理
        If KomaPos = 0 Then

            SearchMark = FigureData

        Else

            SearchMark = Microsoft.VisualBasic.Left(FigureData, KomaPos - 1)

        End If

        ' The screen is not cleared here, because the new prefix contains everything the previous
        ' step drew.
        DrawLines(SearchMark)

    End Sub

#End Region

#Region "「Last>>」ボタン処理"

    Private Sub Last_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Last draws the entire data as the final step. When already there, it only reports, and
        ' only if KomaSu shows no steps at all.
        If KomaNo <> KomaSu Then

            ButtonChange(True, True, False, False)

            KomaNo = KomaSu

            DrawLines(FigureData)
        Else
            If KomaSu <= 0 Then
                MsgBox("表示する図形がありません。", , "Lastボタン")
            End If
        End If

    End Sub

#End Region

#Region "「ボタンちぇんじ」"

    '「ちぇんじ」＝「Top||Ushiro[<>]」「Mae||Last[<<>>]」
    Public Sub ButtonChange(ByVal Top As Boolean, ByVal Mae As Boolean, ByVal Ushiro As Boolean, ByVal Last As Boolean)

        ' A transparent fore colour hides the caption but leaves the button clickable, which is
        ' why each handler checks KomaNo itself.
        If Top = True Then
            Button2.ForeColor = Color.SlateBlue
        Else
            Button2.ForeColor = Color.Transparent
        End If

        If Mae = True Then
            Button3.ForeColor = Color.MediumVioletRed
        Else
            Button3.ForeColor = Color.Transparent
        End If

        If Ushiro = True Then
            Button4.ForeColor = Color.MediumVioletRed
        Else
            Button4.ForeColor = Color.Transparent
        End If

        If Last = True Then
            Button5.ForeColor = Color.SlateBlue
        Else
            Button5.ForeColor = Color.Transparent
        End If

    End Sub

#End Region

#Region "「終了Button」ボタン処理"

    Private Sub 閉じるButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        ' Anyone who opened this form as a dialog receives OK when it closes.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()

    End Sub

#End Region

#Region "「Help」表示"

    Private Sub Help_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        Dim p As New System.Diagnostics.Process()

        p.StartInfo.FileName = HelpHtmlFile      ' 実行するファイルのパスを指定する
        p.Start()                   ' ファイルを実行する
    End Sub

#End Region

#Region "DBLクリック ToForm2転送"

    Private Sub PictureBox1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.DoubleClick

        '図形データを描き込まれているときのみ
        If FigureData = "" Then
            Exit Sub
        End If

        '「実行線図」表示
        Form2.Show()

    End Sub

#End Region

End Class
