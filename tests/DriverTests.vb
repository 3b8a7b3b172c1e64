''' <summary>
''' Checks that showing Form1 opens the board driver, so a status read returns 0, and that closing
''' the form closes the driver again.
''' </summary>
Public Class DriverTests

    <Fact>
    Public Sub Form1OpensTheDriverWhileItIsOpen()
        Dim post, pre As Integer
        Dim status(1) As Integer
        Dim f = ShowForm1()
        Assert.Equal(0, Fcad416_Get_Status(0, post, pre, status(0)))
        f.Close()
        Assert.NotEqual(0, Fcad416_Get_Status(0, post, pre, status(0)))
    End Sub

End Class
