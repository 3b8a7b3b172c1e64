' Runs a form that reads and writes a board's auxiliary lines and reads its sampling status
' through the Fcad416 functions declared in Module1. Loading the form opens the driver and fills
' board_no(0), the board number every button handler passes on, and closing the form closes the
' driver. Every driver call returns a code, and any nonzero code shows a message and ends the
' handler.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One-element array whose element 0 receives the board number from the driver open and is
    ''' reused by each later call.
    ''' </summary>
    Dim board_no(0) As Short
    Dim num_board As Short
    Dim indata, outdata As Byte

    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox16 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox18 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox17 As System.Windows.Forms.TextBox


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Ret As Long

        'ドライバオープン
        Ret = Fcad416_Open_Driver(num_board, board_no(0))

        If Ret <> 0 Then
            MsgBox("ドライバオープンでエラー発生")
            Exit Sub
        End If
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        'ドライバクローズ
        Fcad416_Close_Driver()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim Ret As Long

        '入力
        Ret = Fcad416_In_Aux(board_no(0), indata)

        If Ret <> 0 Then
            MsgBox("汎用入力関数でエラー発生")
            Exit Sub
        End If

        TextBox14.Text = Hex(indata)

    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim Ret As Long

        '出力
        If TextBox15.Text = "" Then
            MsgBox("出力データ未設定")
            Exit Sub
        ElseIf Asc(TextBox15.Text) >= Asc("0") And Asc(TextBox15.Text) <= Asc("9") AndAlso Byte.TryParse(TextBox15.Text, outdata) Then
            outdata = TextBox15.Text
        ElseIf Asc(TextBox15.Text) >= Asc("A") And Asc(TextBox15.Text) <= Asc("F") Then
            outdata = Asc(TextBox15.Text) - Asc("A") + 10
        ElseIf Asc(TextBox15.Text) >= Asc("a") And Asc(TextBox15.Text) <= Asc("f") Then
            outdata = Asc(TextBox15.Text) - Asc("a") + 10
        Else
            MsgBox("出力データ不適切")
            Exit Sub

        End If

        ' Keeps only the low four bits, so decimal input above 15 wraps: "20" gives 20 And 15 = 4.
        outdata = outdata And 15
        Ret = Fcad416_Out_Aux(board_no(0), outdata)
        If Ret <> 0 Then
            MsgBox("汎用出力関数でエラー発生")
        End If
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim Ret As Long


        'ステータス読み込み
        Ret = Fcad416_Get_Status(board_no(0), Post_Sampled, Pre_Sampled, Status(0))

        If Ret <> 0 Then
            MsgBox("ゲットステータス関数でエラー発生")
            Exit Sub
        End If

        TextBox16.Text = Post_Sampled
        TextBox17.Text = Pre_Sampled
        ' Treats Status(1) as the high byte and Status(0) as the low byte, e.g. 2 and 5 give 2 *
        ' 256 + 5 = 517, shown as "205".
        TextBox18.Text = Hex(Status(1) * 256 + Status(0))

    End Sub

End Class
