' Shows a dialog listing the ".txt" files in Module1.MyFolder_Val whose listed name starts with
' "Z-" or "z-". Choosing one with OK or a double-click closes the dialog and reads that file into
' the shared FigureData. Duplicates are then cut and the '[' marks are counted into KomaSu, with
' KomaNo set to the same count. DrawFigure then draws the data.
Imports LineFigureViewer.Module1

Public Class Dialog1


    Private Sub Dialog1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The dialog opens at the position stored in Module1.
        Me.Left = Module1.DlogReadLeft
        Me.Top = Module1.DlogReadTop

        Dim WrkText2 As String

        ListBox1.Items.Clear()

        Me.Text = " [読込]　ファイルの中から 表示する図形を選んでください"

        For Each FileName1 As String In My.Computer.FileSystem.GetFiles(Module1.MyFolder_Val)

            ' The comparison is case-sensitive, so a name ending in ".TXT" is not listed.
            If Microsoft.VisualBasic.Right(FileName1, 4) = ".txt" Then
                ' Each list entry holds what Divide_FileName returns, and reading later prefixes
                ' MyFolder_Val to that entry to rebuild the path.
                WrkText2 = Module1.Divide_FileName(FileName1, Module1.MyFolder_Val)

                If Microsoft.VisualBasic.Left(WrkText2, 2) = "Z-" Or Microsoft.VisualBasic.Left(WrkText2, 2) = "z-" Then

                    ListBox1.Items.Add(WrkText2)

                End If
            End If
        Next

    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim ReadFilePath As String

        ' With nothing selected, the message is shown and the dialog stays open so the user can
        ' choose again.
        If ListBox1.SelectedItem = Nothing Then
            MsgBox(" [ 図形ファイル名 ] を選んで、[ OK ] ボタンを押してください" & vbCrLf & vbCrLf &
                   " [Tab]Key と 上下の矢印キー　を使います。", MsgBoxStyle.OKOnly, " 読込み")
            GoTo NO_INK
        End If

        Dispose()

        ReadFilePath = ListBox1.SelectedItem
        Form1.Text = "　図形表示 [ " & ReadFilePath & " ]"
        ReadFilePath = Module1.MyFolder_Val & ReadFilePath

        FigureData = ReadFigureData(ReadFilePath)
        FigureData = Module1.CutDuplications(FigureData)
        ' The count must come after CutDuplications, so it reflects the cleaned data.
        KomaSu = GetKomaData(FigureData)
        KomaNo = KomaSu

        DrawFigure(FigureData)
NO_INK:

    End Sub


    ''' <summary>
    ''' Counts every '[' in Data by restarting InStr one past the last hit. For "a[b[c", the hits
    ''' are at 2 and 4, then InStr returns 0, giving 2. Data with no '[' gives 0.
    ''' </summary>
    Function GetKomaData(ByVal Data As String) As Integer


        '----------------------------------------------------------
        ' コマ数を取得する
        '----------------------------------------------------------
        Dim MaxNo As Integer
        Dim i As Integer

        MaxNo = 0

        i = InStr(Data, "[")

        Do Until i = 0

            MaxNo = MaxNo + 1

            i = InStr(i + 1, Data, "[")

        Loop

        GetKomaData = MaxNo

    End Function

    ' Not wired to ListBox1.DoubleClick: ListBox_DoubleClick alone reads the file on a double-click.
    Private Sub Double_Click(sender As Object, e As EventArgs)
        Dim InputData As String

        Dispose()

        InputData = Module1.MyFolder_Val & ListBox1.SelectedItem
        FigureData = ReadFigureData(InputData)
        KomaSu = GetKomaData(FigureData)
        KomaNo = KomaSu
        DrawFigure(FigureData)

    End Sub

    Private Sub ListBox_DoubleClick(sender As Object, e As EventArgs) Handles ListBox1.DoubleClick
        Dim InputData As String
        Dim i As Integer

        ' A double-click on the blank part of the list, with no name chosen, reads nothing.
        If ListBox1.SelectedItem = Nothing Then
            Exit Sub
        End If

        Dispose()

        InputData = Module1.MyFolder_Val & ListBox1.SelectedItem
        FigureData = ReadFigureData(InputData)
        ' As with OK, duplicates go before counting.
        FigureData = Module1.CutDuplications(FigureData)
        KomaSu = GetKomaData(FigureData)
        KomaNo = KomaSu
        ' For "C:\f\Z-a.txt" on Windows, i is 5 and the title shows "Z-a.txt"; with no
        ' IO.Path.DirectorySeparatorChar, i is 0 and the whole path stays.
        i = InStrRev(InputData, IO.Path.DirectorySeparatorChar)
        Form1.Text = " 折線図形 表示窓 [ " & Microsoft.VisualBasic.Right(InputData, Len(InputData) - i) & " ]"

        DrawFigure(FigureData)

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Closing this way leaves FigureData, KomaSu and KomaNo unchanged.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
