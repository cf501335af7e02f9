' The rules that reading, stepping and drawing rest on.
Public Class RulesTests

    <Fact>
    Public Sub CutDuplicationsKeepsTheLastCopyOfEachSegmentInFileOrder()
        ' The text before the first "[" is dropped; red matches green reversed and blue matches
        ' cyan, so only the later copies stay, in file order.
        Assert.Equal("[yellow](0,0)(9,9)[green](3,4)(1,2)[cyan](5,6)(7,8)",
                     CutDuplications("title[red](1,2)(3,4)[yellow](0,0)(9,9)[blue](5,6)(7,8)[green](3,4)(1,2)[cyan](5,6)(7,8)"))
    End Sub

    <Fact>
    Public Sub EraseSpaceRemovesOnlyAsciiSpaces()
        ' The leading, inner and double ASCII spaces go, while the trailing full-width space
        ' stays.
        Assert.Equal("[red](1,2)(3,4)　", EraseSpace(" [red] (1, 2)  (3,4)　"))
    End Sub

    <Fact>
    Public Sub TransColorINMatchesAnyCaseOrWidthAndDrawsUnknownNamesBlack()
        Dim Names As String() = {"red", "yellow", "green", "blue", "cyan", "brown", "purple", "orange"}

        ' Each of the eight names maps to the Color of the same name.
        Assert.Equal(Names, Names.Select(Function(n) TransColorIN(n).Name.ToLower()))
        Assert.Equal(Color.Red, TransColorIN("RED"))
        ' Full-width letters are matched like ASCII ones.
        Assert.Equal(Color.Blue, TransColorIN("ｂｌｕｅ"))
        Assert.Equal(Color.Black, TransColorIN("pink"))
    End Sub

    <Fact>
    Public Sub GetKomaDataCountsTheRecords()
        Using Dialog As New Dialog1()
            Assert.Equal(2, Dialog.GetKomaData("[a](1,1)(2,2)[b](3,3)(4,4)"))
            ' Without any "[" there is no record to count.
            Assert.Equal(0, Dialog.GetKomaData("(1,1)(2,2)"))
        End Using
    End Sub

    <Fact>
    Public Sub ReadFigureDataJoinsRecordsOverSeveralLines()
        Dim FileName As String = Path.GetTempFileName()
        ' A record split in the middle of a pair over two lines, and a blank line between records,
        ' are joined back with the spaces erased.
        File.WriteAllText(FileName, "[red] (1," & vbLf & "2)(3,41619)" & vbLf & vbLf & "[blue](5,6)(7,8)" & vbLf)
        Try
            Assert.Equal("[red](1,2)(3,41619)[blue](5,6)(7,8)", ReadFigureData(FileName))
        Finally
            File.Delete(FileName)
        End Try
    End Sub

    <Fact>
    Public Sub Divide_FileNameSplitsAtTheLastSeparator()
        Dim Sep As String = Path.DirectorySeparatorChar
        Dim FolderName As String = ""

        ' FolderName receives everything up to and including the last separator, and an empty
        ' string when there is none.
        Assert.Equal("Z-a.txt", Divide_FileName("top" & Sep & "sub" & Sep & "Z-a.txt", FolderName))
        Assert.Equal("top" & Sep & "sub" & Sep, FolderName)
        Assert.Equal("Z-a.txt", Divide_FileName("Z-a.txt", FolderName))
        Assert.Equal("", FolderName)
    End Sub

End Class
