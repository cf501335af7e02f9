' One test a job, through the default instances and Module1's state as the program joins them.
Public Class JobsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own random folder, because xUnit builds a new instance of the class for
    ''' every test.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(Folder)
        ' Resets the shared figure state so that a value left by an earlier test cannot change
        ' what the next one sees.
        FigureData = ""
        KomaSu = 0
        KomaNo = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The open forms are copied to a list first, because disposing a form removes it from
        ' Application.OpenForms during the loop.
        For Each OpenForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            OpenForm.Dispose()
        Next
        Directory.Delete(Folder, True)
    End Sub

    Private Shared ReadOnly Property Main As Form1
        Get
            ' The My.Forms default instance is recreated on the next access after disposal, so
            ' closing the window does not break later tests.
            Return Global.LineFigureViewer.My.MyProject.Forms.Form1
        End Get
    End Property

    ' Top, ＜, ＞, Last: True where the button is not dimmed.
    Private Shared Function Lit() As Boolean()
        ' A dimmed button has its ForeColor set to Transparent, so any other color counts as lit.
        Return {Main.Button2, Main.Button3, Main.Button4, Main.Button5}.Select(Function(b) b.ForeColor <> Color.Transparent).ToArray()
    End Function

    Private Shared Sub DoubleClick(ByVal Target As Control)
        ' OnDoubleClick is protected, so reflection calls it to raise DoubleClick without real
        ' mouse input.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {EventArgs.Empty})
    End Sub

    ' Presses 読込 with figure files and others in Folder, and returns the dialog it opens.
    Private Function OpenReadDialog() As Dialog1
        ' The figure file holds spaces, a record broken over three lines, and a red segment that
        ' the blue one repeats in reverse.
        File.WriteAllText(Path.Combine(Folder, "Z-a.txt"), "[red] (1,2)(3,4)" & vbLf & "[blue](3,4)(1,2)[green](5,6)" & vbLf & " (7,8)")
        ' Other.txt and the upper-case Z-c.TXT are decoys, and the read test expects neither of
        ' them in the list.
        For Each Name As String In {"z-b.txt", "Other.txt", "Z-c.TXT"}
            File.WriteAllText(Path.Combine(Folder, Name), "[red](0,0)(1,1)")
        Next
        MyFolder_Val = Folder
        Main.Show()
        Main.Button1.PerformClick()
        Return Global.LineFigureViewer.My.MyProject.Forms.Dialog1
    End Function

    <Fact>
    Public Sub StartShowsTheTitleWithSteppingDimmed()
        Main.Show()

        Assert.Equal("　折 線 図 形　表 示 窓", Main.Text)
        Assert.Equal({False, False, False, False}, Lit())
    End Sub

    <Fact>
    Public Sub ReadThroughTheDialogListsFigureFilesAndDropsSpacesAndDuplicates()
        Dim Dialog As Dialog1 = OpenReadDialog()

        ' The names are sorted ordinally so the check does not depend on the order in which the
        ' dialog adds them.
        Assert.Equal({"Z-a.txt", "z-b.txt"}, Dialog.ListBox1.Items.Cast(Of String)().OrderBy(Function(s) s, StringComparer.Ordinal))
        Dialog.ListBox1.SelectedItem = "Z-a.txt"
        Dialog.OK_Button.PerformClick()

        ' Red (1,2)(3,4) is blue (3,4)(1,2) reversed, so only the later blue survives; the two
        ' records that remain leave KomaSu at 2 and KomaNo on the last one.
        Assert.Equal("[blue](3,4)(1,2)[green](5,6)(7,8)", FigureData)
        Assert.Equal(2, KomaSu)
        Assert.Equal(2, KomaNo)
        ' OK and the double-click set different titles, and each test pins its own.
        Assert.Equal("　図形表示 [ Z-a.txt ]", Main.Text)
        ' The blue segment from (3,4) to (1,2) passes the pixel (445,246) of the drawing.
        Using Shot As New Bitmap(1, 1), Screen As Graphics = Graphics.FromImage(Shot)
            ' Copies one screen pixel, so the window must be shown and uncovered when this runs.
            Screen.CopyFromScreen(Main.PictureBox1.PointToScreen(New Point(445, 246)), Point.Empty, Shot.Size)
            Assert.Equal(Color.Blue.ToArgb(), Shot.GetPixel(0, 0).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ReadByDoubleClickInTheList()
        Dim Dialog As Dialog1 = OpenReadDialog()

        ' On the list's blank part, with no name chosen, the dialog stays open.
        DoubleClick(Dialog.ListBox1)
        Assert.False(Dialog.IsDisposed)

        Dialog.ListBox1.SelectedItem = "Z-a.txt"
        DoubleClick(Dialog.ListBox1)

        Assert.Equal("[blue](3,4)(1,2)[green](5,6)(7,8)", FigureData)
        Assert.Equal(2, KomaSu)
        Assert.Equal(2, KomaNo)
        Assert.Equal(" 折線図形 表示窓 [ Z-a.txt ]", Main.Text)
    End Sub

    <Fact>
    Public Sub TopBackForwardAndLastStepThroughTheSegments()
        Main.Show()
        FigureData = "[red](1,1)(2,2)[blue](3,3)(4,4)[green](5,5)(6,6)"
        KomaSu = 3
        KomaNo = 3

        ' At the first record Top and ＜ are dimmed, at the last ＞ and Last are dimmed, and in
        ' between all four are lit.
        Main.Button2.PerformClick()
        Assert.Equal(1, KomaNo)
        Assert.Equal({False, False, True, True}, Lit())
        Main.Button4.PerformClick()
        Assert.Equal(2, KomaNo)
        Assert.Equal({True, True, True, True}, Lit())
        Main.Button4.PerformClick()
        Assert.Equal(3, KomaNo)
        Assert.Equal({True, True, False, False}, Lit())
        Main.Button3.PerformClick()
        Main.Button3.PerformClick()
        Assert.Equal(1, KomaNo)
        Assert.Equal({False, False, True, True}, Lit())
        Main.Button5.PerformClick()
        Assert.Equal(3, KomaNo)
        Assert.Equal({True, True, False, False}, Lit())
    End Sub

    <Fact>
    Public Sub CloseButtonClosesTheMainWindow()
        Dim Window As Form1 = Main
        Window.Show()

        ' Button6 closes the window, and closing a modeless form that was shown also disposes it.
        Window.Button6.PerformClick()

        Assert.True(Window.IsDisposed)
    End Sub

    <Fact>
    Public Sub DoubleClickOnTheDrawingOpensForm2OnceAFigureIsRead()
        Main.Show()
        DoubleClick(Main.PictureBox1)
        Assert.Empty(Application.OpenForms.OfType(Of Form2)())

        FigureData = "[red](1,1)(2,2)[blue](3,3)(4,4)"
        DoubleClick(Main.PictureBox1)

        Dim Second As Form2 = Application.OpenForms.OfType(Of Form2)().Single()
        ' Form2 takes its location from Form2Left and Form2Top, so this pins those values.
        Assert.Equal(New Point(800, 300), Second.Location)
        ' Form2 puts a line break before each "[" and trims the leading one, which leaves one line
        ' per record.
        Assert.Equal({"[red](1,1)(2,2)", "[blue](3,3)(4,4)"}, Second.TextBox1.Lines)
    End Sub

    <Fact>
    Public Sub HelpFileStandsBesideTheProgram()
        ' HelpHtmlFile must be copied next to the built assembly, and its text is a MIME-wrapped
        ' HTML page.
        Dim Text As String = File.ReadAllText(Path.Combine(Path.GetDirectoryName(GetType(Form1).Assembly.Location), HelpHtmlFile))

        Assert.StartsWith("MIME-Version: 1.0", Text)
        Assert.Contains("Content-Type: text/html; charset=utf-8", Text)
        Assert.Contains("<html>", Text)
    End Sub

End Class
