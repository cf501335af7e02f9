''' <summary>
''' Reads a figure file into one string of records shaped like "[color](x1,y1)(x2,y2)" and draws
''' each record as a coloured line on Form1.PictureBox1. ReadFigureData clears the picture box,
''' joins every field of the file and strips spaces. CutDuplications can then drop earlier copies of
''' a segment. DrawFigure passes the string to DrawLines, which parses each record with TransColorIN
''' and PickupCoordinate and hands the numbers to DrawLineInt. Lines are drawn straight onto the
''' control's surface, so any repaint of the box (ClearScreen) erases them.
''' </summary>
Module Module1

    'set below values when make executable package for release!
    Public MyFolder_Val As String = "."

    Public HelpHtmlFile As String = "平面座標の図形Viewer Help.mht" 'use also ShowHelp button 

    Public PosForm1Left As Integer = 0
    Public PosForm1Top As Integer = 0
    Public DlogReadLeft As Integer = 170
    Public DlogReadTop As Integer = 170

    Public Form2Left As Integer = 800
    Public Form2Top As Integer = 300

    Public KomaSu, KomaNo As Integer
    Public FigureData As String = ""


    ''' <summary>
    ''' Clears the picture box first, then returns the whole file as one string with no spaces.
    ''' </summary>
    Public Function ReadFigureData(ByVal FileName As String) As String

        ClearScreen()

        Dim CurrentRec As String
        CurrentRec = ""

        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)
            MyReader.TextFieldType = FileIO.FieldType.Delimited
            ' Fields are joined with no separator and no line breaks, so the delimiters vanish and
            ' a record may span several lines of the file.
            MyReader.SetDelimiters(Chr(16) & Chr(19))

            Dim currentRow As String()

            'Loop Until EOF
            While Not MyReader.EndOfData
                Try
                    currentRow = MyReader.ReadFields()

                    For Each currentField As String In currentRow
                        'set image code to CurrentRec
                        CurrentRec = CurrentRec & currentField
                    Next
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    ' A malformed line only produces a message box; reading goes on with the
                    ' following lines.
                    MsgBox("Line " & ex.Message &
                           "is not valid and will be skipped.")
                End Try
            End While
        End Using

        ' Removing spaces lets the parsers find brackets and commas by plain position counts.
        Return EraseSpace(CurrentRec)
    End Function

    ''' <summary>
    ''' Works backwards from the last record. Any earlier record with the same two points, in either
    ''' order, is deleted whatever its colour, so only the last copy survives. Example:
    ''' "[red](0,0)(1,1)[blue](1,1)(0,0)" returns "[blue](1,1)(0,0)". Text before the first "[" is
    ''' dropped.
    ''' </summary>
    Public Function CutDuplications(ByVal Data As String) As String
        Dim TopRec As String
        Dim LowPara As String
        Dim SeekPara As String
        Dim TopPara As String
        Dim TmpResult As String
        Dim LenStr, NextFound1, NextFound2, SeekLen, TopLen As Integer

        'Initialize Function result 
        TmpResult = ""

        While Data <> ""
            'find latest  [
            LenStr = InStrRev(Data, "[") ' if found : number . if not found : 0 

            If LenStr = 0 Then
                Exit While
            End If

            'オハコの記録
            '----------------------------------------------------------------------------
            'オハコ[cccc](xx,yy)(ww,zz) 4つの値の組
            'を探し取り出す [色指定(xx,yy)頂点(ww,zz)頂点]

            '定型でないものは処理されない


            NextFound1 = InStr(LenStr, Data, "(")
            'これでオハコ[cccc](xx,yy)を取り出す
            LowPara = Mid(Data, LenStr, NextFound1 - LenStr)

            'reduce length


            TopRec = Right(Data, Len(Data) - NextFound1 + 1)
            'Topレコードの始点座標と終点座標の切れ目を探し
            'その左側をTopPara
            TopLen = InStr(2, TopRec, "(", CompareMethod.Binary) - 1
            ' For TopRec "(1,1)(0,0)", the second "(" is at 6, so TopLen is 5 and TopPara is
            ' "(0,0)(1,1)".
            TopPara = Right(TopRec, Len(TopRec) - TopLen) & Left(TopRec, TopLen)

            ' Data is cut just before the current record, so the outer loop next takes the record
            ' before it.
            Data = Left(Data, LenStr - 1)

            SeekLen = Len(Data)

            NextFound2 = InStrRev(Data, "[")
            While NextFound2 <> 0

                'SeekPara Search Top
                NextFound1 = InStr(NextFound2, Data, "(", CompareMethod.Binary)

                'this include Left side []
                SeekPara = Mid(Data, NextFound1, SeekLen - NextFound1 + 1)

                'seekParaの検査をTopParaとLowParaに対して行う
                'Lowの場合、削除、Topの場合、Lowを削除TopParaをLowParaに変更。

                If TopRec = SeekPara Then
                    'delete this part
                    Data = Left(Data, NextFound2 - 1) & Right(Data, Len(Data) - SeekLen)
                ElseIf TopPara = SeekPara Then
                    ' A reversed copy of the segment counts as a duplicate too. (With both points the
                    ' same, TopPara equals TopRec and the branch above has deleted the record.)
                    'delete this part
                    Data = Left(Data, NextFound2 - 1) & Right(Data, Len(Data) - SeekLen)
                End If

                ' Stops once the record at the very start has been checked.
                If NextFound2 = 1 Then
                    Exit While
                End If
                ' Deletions only touch text right of NextFound2, so positions to its left stay
                ' valid for the next backward search.
                SeekLen = NextFound2 - 1 '- 左側の括弧を含めない。
                NextFound2 = InStrRev(Data, "[", SeekLen)

            End While

            ' Prepending keeps the surviving records in their original order.
            TmpResult = LowPara & TopRec & TmpResult

        End While
        Return TmpResult
    End Function


    Public Function TransColorIN(ByVal Col As String) As System.Drawing.Color
        Dim OutColor As System.Drawing.Color

        ' Converting to narrow lower case lets full-width or upper-case names such as "ＲＥＤ" match.
        Col = StrConv(Col, vbLowerCase + vbNarrow)


        Select Case Col
            Case "red"
                OutColor = Color.Red
            Case "yellow"
                OutColor = Color.Yellow
            Case "green"
                OutColor = Color.Green
            Case "blue"
                OutColor = Color.Blue
            Case "cyan"
                OutColor = Color.Cyan
            Case "brown"
                OutColor = Color.Brown
            Case "purple"
                OutColor = Color.Purple
            Case "orange"
                OutColor = Color.Orange
            ' Any name outside these eight, including an empty one, draws in black.
            Case Else
                OutColor = Color.Black
        End Select


        Return OutColor
    End Function

    Public Function Divide_FileName(ByVal FileName As String, _
                                ByRef FolderName As String) As String
        'get folder name
        Dim LenChar As Integer
        Dim TmpPos As Integer
        LenChar = 0

        ' TmpPos ends at the last IO.Path.DirectorySeparatorChar, or 0 if there is none. On Windows
        ' "C:\a\b.txt" gives folder "C:\a\" and returns "b.txt".
        Do
            ' Each pass saves the previous hit, then searches again from one character past it.
            TmpPos = LenChar
            LenChar = LenChar + 1
            LenChar = InStr(LenChar, FileName, IO.Path.DirectorySeparatorChar, CompareMethod.Binary)
        Loop Until LenChar = 0
        FolderName = Left(FileName, TmpPos)

        Divide_FileName = Right(FileName, Len(FileName) - TmpPos)

    End Function

    Public Function EraseSpace(ByVal Data As String) As String

        ' Walking from the end means removing a character never shifts positions still to be
        ' visited.
        For TmpLoop As Integer = Len(Data) To 1 Step -1
            If Mid(Data, TmpLoop, 1) = " " Then
                Data = Left(Data, TmpLoop - 1) & Right(Data, Len(Data) - TmpLoop)
            End If
        Next

        EraseSpace = Data
    End Function


    ''' <summary>
    ''' The parameter hides the module field of the same name inside this sub.
    ''' </summary>
    Public Sub DrawFigure(ByVal FigureData As String)
        DrawLines(FigureData)

    End Sub
    Public Sub ClearScreen()
        ' Refresh repaints the box, and lines drawn through CreateGraphics are not kept, so this
        ' erases them.
        Form1.PictureBox1.Refresh()

    End Sub

    ''' <summary>
    ''' Example: "[red](1,2)(3,4)" gives colour "red" (Mid from 2, length 5-1-1=3), start "1,2"
    ''' between 6 and 10, end "3,4" between 11 and 15. Then 15-15 characters remain and the loop
    ''' ends.
    ''' </summary>
    Public Sub DrawLines(ByVal Data As String)
        Dim LowByte As Integer
        Dim TopByte As Integer
        Dim Iro As System.Drawing.Color
        Dim StartX As Single
        Dim StartY As Single
        Dim EndX As Single
        Dim EndY As Single


        StartX = 0
        StartY = 0
        EndX = 0
        EndY = 0
        Iro = Color.Black

        While Data <> ""
            '
            'Take Away a record
            'color[xxx]
            LowByte = InStr(Data, "[")
            TopByte = InStr(Data, "]")
            ' The name is read from position 2, so each record must begin with "[".
            Iro = TransColorIN(Mid(Data, 2, TopByte - LowByte - 1))

            'get start point coodinate
            'move eploration point to next
            LowByte = InStr(TopByte, Data, "(")
            TopByte = InStr(LowByte, Data, ")")

            PickupCoordinate(Mid(Data, LowByte + 1, TopByte - LowByte - 1), StartX, StartY)

            'move eploration point to next
            LowByte = InStr(TopByte + 1, Data, "(")
            TopByte = InStr(LowByte, Data, ")")
            PickupCoordinate(Mid(Data, LowByte + 1, TopByte - LowByte - 1), EndX, EndY)

            ' Everything up to the second ")" is removed, so the next record must start right
            ' there.
            Data = Right(Data, Len(Data) - TopByte)

            ' Each segment is drawn with a pen 3 pixels wide.
            DrawLineInt(StartX, StartY, EndX, EndY, Iro, 3)
        End While

    End Sub

    ''' <summary>
    ''' Splits at the first comma. Val reads the leading number of each side, with "." as the
    ''' decimal point.
    ''' </summary>
    Public Sub PickupCoordinate(ByVal Zahyo As String, ByRef x As Single, ByRef y As Single)
        Dim Index As Integer

        Index = InStr(Zahyo, ",")

        x = Val(Left(Zahyo, Index - 1))
        y = Val(Right(Zahyo, Len(Zahyo) - Index))

    End Sub

    Public Sub DrawLineInt(ByVal x1 As Single, ByVal y1 As Single, _
                            ByVal x2 As Single, ByVal y2 As Single, _
                            ByVal Iro As System.Drawing.Color, _
                            ByVal Thick As Integer)
        Dim TopRankLimit As Single
        Dim LowRankLimit As Single

        ' Coordinates above this size are not drawn.
        TopRankLimit = 10000000
        LowRankLimit = 0.000001
        Dim Psn As New System.Drawing.Pen(Iro, Thick)
        Dim TmpX0, TmpY0 As Integer
        TmpX0 = 405
        TmpY0 = 306

        ' A segment whose four values are all near zero is skipped. A segment with only one end at
        ' the origin is still drawn.
        If Math.Abs(x1) < LowRankLimit And Math.Abs(y1) < LowRankLimit And Math.Abs(x2) < LowRankLimit And Math.Abs(y2) < LowRankLimit Then

            Exit Sub
        ElseIf Math.Abs(x1) > TopRankLimit Or Math.Abs(y1) > TopRankLimit Or Math.Abs(x2) > TopRankLimit Or Math.Abs(y2) > TopRankLimit Then
            Exit Sub
        End If
        Using Gr As Graphics = Form1.PictureBox1.CreateGraphics
            ' The origin sits at pixel (405,306) with 20 pixels per unit and y flipped upward, so
            ' point (1,2) lands at (425,266).
            Gr.DrawLine(Psn, (TmpX0 + x1 * 20), (TmpY0 - y1 * 20), (TmpX0 + x2 * 20), (TmpY0 - y2 * 20))
        End Using
        ' The pen is created for each line and disposed here.
        Psn.Dispose()
    End Sub

End Module
