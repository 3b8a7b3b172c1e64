''' <summary>
''' Drives the form's auxiliary output, input and status buttons through their click handlers and
''' checks the text boxes and message boxes they leave, expecting a written digit to come back on
''' the input.
''' </summary>
Public Class AuxAndStatusTests

    ''' <summary>
    ''' Output and then input run inside one Messages call, so a rejected digit shows its message
    ''' and the input box then shows whatever the board already held.
    ''' </summary>
    Private Function WriteThenRead(ByVal f As Form, ByVal digit As String) As List(Of String)
        Ctl(Of TextBox)(f, "TextBox15").Text = digit
        Return Messages(Sub()
                            Ctl(Of Button)(f, "Button10").PerformClick()
                            Ctl(Of Button)(f, "Button8").PerformClick()
                        End Sub)
    End Function

    <Fact>
    Public Sub ADigitWrittenIsReadBack()
        Dim f = ShowForm1()
        Assert.Empty(WriteThenRead(f, "c"))
        Assert.Equal("C", Ctl(Of TextBox)(f, "TextBox14").Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub AnEmptyOrNonHexOutputShowsItsMessageAndWritesNothing()
        Dim f = ShowForm1()
        WriteThenRead(f, "5")
        Assert.Equal({"出力データ未設定"}, WriteThenRead(f, ""))
        Assert.Equal("5", Ctl(Of TextBox)(f, "TextBox14").Text)
        Assert.Equal({"出力データ不適切"}, WriteThenRead(f, "x"))
        Assert.Equal("5", Ctl(Of TextBox)(f, "TextBox14").Text)
        ' "1A" starts with a digit but fails Byte.TryParse, and its first character, 49, lies in
        ' neither letter range, so it falls through to the rejection message.
        Assert.Equal({"出力データ不適切"}, WriteThenRead(f, "1A"))
        Assert.Equal("5", Ctl(Of TextBox)(f, "TextBox14").Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub WithTheDriverClosedInputAndStatusShowTheirErrors()
        Dim f = ShowForm1()
        Ctl(Of TextBox)(f, "TextBox14").Text = "7"
        Fcad416_Close_Driver()
        Assert.Equal({"汎用入力関数でエラー発生", "ゲットステータス関数でエラー発生"}, Messages(Sub()
                                                                                  Ctl(Of Button)(f, "Button8").PerformClick()
                                                                                  Ctl(Of Button)(f, "Button9").PerformClick()
                                                                              End Sub))
        ' A failed read exits before assigning, so the box keeps the 7 set before the driver
        ' closed.
        Assert.Equal("7", Ctl(Of TextBox)(f, "TextBox14").Text)
        Assert.Equal("", Ctl(Of TextBox)(f, "TextBox16").Text)
        f.Close()
    End Sub

End Class
