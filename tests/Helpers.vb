''' <summary>
''' What the tests share: the driver calls they check the board with, the main window as the
''' program shows it, and the message boxes that a click or a paint shows.
''' </summary>
Module Helpers

    Declare Function Fcad416_Get_Status Lib "Fcad416" (ByVal board_no As Short, ByRef Post_Sampled As Integer, ByRef Pre_Sampled As Integer, ByRef Status As Integer) As Integer
    Declare Function Fcad416_Close_Driver Lib "Fcad416" () As Integer

    Function ShowForm1() As VB2008Plus.Form1
        Dim f As New VB2008Plus.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        Return CType(f.Controls(name), T)
    End Function

    ''' <summary>
    ''' Runs act and returns the text of each message box it showed, closing them as they come.
    ''' </summary>
    Function Messages(ByVal act As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                    seen.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                    box.Close()
                Next
            End Sub
        timer.Start()
        act()
        timer.Dispose()
        Return seen
    End Function

End Module
