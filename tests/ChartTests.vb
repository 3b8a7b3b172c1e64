''' <summary>
''' Starts a capture through the form's start button with a channel count, memory size and scan
''' count, then checks the chart in PictureBox1 by pixel colour: a red centre line and aqua levels
''' at fixed rows, black traces counted down column 3, and blue boundary markers along row 5. Some
''' tests close the driver first to see which message the start or the paint shows and what is left
''' drawn.
''' </summary>
Public Class ChartTests

    Private Function Start(ByVal channels As String, ByVal memory As String, ByVal scans As String) As VB2008Plus.Form1
        Dim f = ShowForm1()
        Ctl(Of ComboBox)(f, "ComboBox1").Text = channels
        Ctl(Of ComboBox)(f, "ComboBox11").Text = memory
        Ctl(Of TextBox)(f, "TextBox1").Text = scans
        ' Every start built by this helper must finish without a message box, or the test fails
        ' here.
        Assert.Empty(Messages(Sub() Ctl(Of Button)(f, "Button1").PerformClick()))
        Return f
    End Function

    ''' <summary>
    ''' What the start's own paint left on the screen.
    ''' </summary>
    Private Function Screen(ByVal f As Form) As Bitmap
        Dim box = Ctl(Of PictureBox)(f, "PictureBox1")
        Dim shot As New Bitmap(box.Width, box.Height)
        ' Copies the screen pixels over the box, so it sees the paint that already happened rather
        ' than a fresh one.
        Graphics.FromImage(shot).CopyFromScreen(box.PointToScreen(Point.Empty), Point.Empty, box.Size)
        Return shot
    End Function

    ''' <summary>
    ''' PictureBox1 painted again, into a bitmap.
    ''' </summary>
    Private Function Drawn(ByVal f As Form) As Bitmap
        Dim box = Ctl(Of PictureBox)(f, "PictureBox1")
        Dim shot As New Bitmap(box.Width, box.Height)
        box.DrawToBitmap(shot, New Rectangle(0, 0, box.Width, box.Height))
        Return shot
    End Function

    Private Function Has(ByVal b As Bitmap, ByVal x As Integer, ByVal y As Integer, ByVal c As Color) As Boolean
        Return b.GetPixel(x, y).ToArgb() = c.ToArgb()
    End Function

    ''' <summary>
    ''' The separate black runs down column 3: one for each trace there.
    ''' </summary>
    Private Function Traces(ByVal b As Bitmap) As Integer
        ' A row counts when it is black and the row above is not, so a trace two pixels thick
        ' still counts once.
        Return Enumerable.Range(0, b.Height).Count(Function(y) Has(b, 3, y, Color.Black) And (y = 0 OrElse Not Has(b, 3, y - 1, Color.Black)))
    End Function

    Private Function Markers(ByVal b As Bitmap) As Integer()
        Return Enumerable.Range(0, b.Width).Where(Function(x) Has(b, x, 5, Color.Blue)).ToArray()
    End Function

    Private Sub AssertAxisAndLevels(ByVal b As Bitmap)
        Assert.True(Has(b, 3, 185, Color.Red))
        Assert.True(Has(b, 3, 92, Color.Aqua))
        Assert.True(Has(b, 3, 277, Color.Aqua))
    End Sub

    <Fact>
    Public Sub AStartDrawsATraceOverTheCentreLineAndLevels()
        Dim f = Start("1", "0", "1000")
        Dim b = Drawn(f)
        AssertAxisAndLevels(b)
        Assert.Equal(1, Traces(b))
        Assert.Empty(Markers(b))
        f.Close()
    End Sub

    <Fact>
    Public Sub WithPreTriggerMemoryTheFirstPaintMarksTheBoundary()
        Dim f = Start("8", "1M", "131072")
        ' The paint the start left and a fresh repaint must both put a single marker at x 325.
        Dim first = Screen(f)
        Assert.Equal({325}, Markers(first))
        Assert.Equal(8, Traces(first))
        Assert.Equal({325}, Markers(Drawn(f)))
        f.Close()
    End Sub

    <Fact>
    Public Sub StatusAfterAStartShowsTheCountsTaken()
        Dim f = Start("2", "1M", "1000")
        Ctl(Of Button)(f, "Button9").PerformClick()
        ' TextBox18 holds the status word in hex, so "1001" is hex text, not a decimal count.
        Assert.Equal({"1000", "524288", "1001"}, {"TextBox16", "TextBox17", "TextBox18"}.Select(Function(n) Ctl(Of TextBox)(f, n).Text))
        f.Close()
    End Sub

    <Fact>
    Public Sub WithTheDriverClosedAStartShowsItsErrorAndDrawsNothing()
        Dim f = ShowForm1()
        Fcad416_Close_Driver()
        Assert.Equal({"チャンネル設定関数でエラー発生"}, Messages(Sub() Ctl(Of Button)(f, "Button1").PerformClick()))
        ' No red on the centre row means the failed start left the centre line undrawn.
        Assert.False(Has(Drawn(f), 3, 185, Color.Red))
        f.Close()
    End Sub

    <Fact>
    Public Sub WithTheDriverClosedThePaintLeavesOnlyTheAxisAndLevelsAndShowsItsErrorOnce()
        Dim f = Start("1", "0", "1000")
        Dim b As Bitmap = Nothing
        Fcad416_Close_Driver()
        ' Hidden, so that closing the message box shows no part of the chart to paint again.
        f.Hide()
        Assert.Equal({"ステータスエラー"}, Messages(Sub() b = Drawn(f)))
        AssertAxisAndLevels(b)
        Assert.Equal(0, Traces(b))
        ' A second repaint shows no message, so the status error is raised only once.
        Assert.Empty(Messages(Sub() Drawn(f)))
        f.Close()
    End Sub

    <Fact>
    Public Sub EmptyOrNonNumericBoxesReadAsZero()
        ' An empty scan count reads as zero scans, which leaves no trace to draw.
        Dim f = Start("1", "0", "")
        Assert.Equal(0, Traces(Drawn(f)))
        f.Close()
        f = Start("1", "0", "1000")
        ' These boxes change after the start, so only the repaint that Drawn triggers reads them.
        Ctl(Of TextBox)(f, "TextBox7").Text = ""
        Ctl(Of TextBox)(f, "TextBox10").Text = "x"
        ' Centred on 0, the level read from "x" lies on the centre line.
        Dim b = Drawn(f)
        Assert.Equal(1, Traces(b))
        Assert.True(Has(b, 3, 185, Color.Aqua))
        f.Close()
    End Sub

End Class
