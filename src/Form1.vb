' Runs a sampling session on a board through the Fcad416_ calls and plots the captured samples in
' PictureBox1. Button1_Click sets the scan channels and the memory setting, then starts sampling.
' Only if all three calls return 0 does it set In_Use and force a repaint. While In_Use holds,
' each repaint of pictureBox1_Paint does the same work: it reads the status and sample counts for
' board number 0, reads the post-trigger block and then the pre-trigger block into one Short
' buffer, and draws each channel as a line scaled by the centre and range text boxes. Both methods
' share Channel_Number, In_Use, Pre_Sampled, Post_Sampled and Status. Paint draws nothing until a
' click has succeeded, and each failed board call in Paint clears In_Use, so drawing stops until
' the next successful click.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This is a count per channel. The reads in Paint multiply it by Channel_Number to get a
    ''' number of Shorts, and by 2 more to get a number of bytes. Paint overwrites it with the
    ''' status call and may then recompute it from ComboBox11.
    ''' </summary>
    Dim Pre_Sampled As Long         'プレサンプル数
    ''' <summary>
    ''' This is also a count per channel, and the status call in Paint overwrites it on every
    ''' drawing repaint. Values below 2 switch the plot to a 20-pixel stub per channel instead of a
    ''' full trace.
    ''' </summary>
    Dim Post_Sampled As Long        'ポストサンプル数
    ''' <summary>
    ''' Paint passes Status(0) to the status call and then tests Status(1) against 16. That test
    ''' decides whether Pre_Sampled is recomputed from the ComboBox11 index.
    ''' </summary>
    Dim Status(1) As Integer
    ''' <summary>
    ''' Paint draws only while this is True, stored in the Integer as -1. Any other value leaves the
    ''' picture box untouched.
    ''' </summary>
    Dim In_Use As Integer           '使用中に１

    ''' <summary>
    ''' This is set only by Button1_Click. Paint reuses the value from the last click as the
    ''' interleave stride, the offset of the post-trigger block and the divisor in the pre-trigger
    ''' recount.
    ''' </summary>
    Dim Channel_Number As Long      'チャンネル数

    ''' <summary>
    ''' Paint moves this box to 30,220 on the form and sets it to 650 by 370 each time it draws. All
    ''' drawing uses the box's own coordinates.
    ''' </summary>
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' The SelectedIndex of this box is used twice: once as the memory setting passed to the board,
    ''' and once as the multiplier when Paint recomputes Pre_Sampled.
    ''' </summary>
    Friend WithEvents ComboBox11 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' This box holds the second reference level, in the units used before the times-256 scaling in
    ''' Paint.
    ''' </summary>
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This box holds the first reference level, read the same way as TextBox10.
    ''' </summary>
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This box holds the half-range of the vertical scale. Paint treats 0, or text with no leading
    ''' number, as 1.
    ''' </summary>
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This box holds the sample value placed at the vertical middle of the chart, where the red
    ''' line is drawn.
    ''' </summary>
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Tells the board which channels to scan and how much pre-trigger memory to keep, samples,
    ''' then has the chart drawn. A nonzero answer shows a message box and ends the click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Ret As Long
        Dim i As Long
        ' The array is rebuilt on each click to hold exactly Channel_Number entries, one per
        ' scanned channel.
        Dim Scan_Order() As Integer

        ' The text is converted to Long by implicit conversion, so "4" gives 4. Empty or
        ' non-numeric text throws InvalidCastException before any board call runs. A value of 0
        ' makes the ReDim below give an empty array, so Scan_Order(0) then throws
        ' IndexOutOfRangeException.
        Channel_Number = ComboBox1.Text         'チャンネル数
        ' The upper bound is Channel_Number - 1, so 4 channels give indexes 0 to 3.
        ReDim Scan_Order(Channel_Number - 1)
        For i = 0 To Channel_Number - 1
            ' The scan order is the identity: with 4 channels the array is {0, 1, 2, 3}. Paint
            ' reads the interleaved data in this same order, with channel j at offset j.
            Scan_Order(i) = i                   'スキャン順
        Next i

        ' The first element is passed in the array's place. The fourth argument is fixed at 0. Any
        ' nonzero return ends the click before the memory is set, so In_Use keeps its previous
        ' value.
        Ret = Fcad416_Set_SampCh(board_no(0), Channel_Number, Scan_Order(0), 0)
        If Ret <> 0 Then
            MsgBox("チャンネル設定関数でエラー発生")
            Exit Sub
        End If

        ' SelectedIndex is -1 when nothing is selected, and that value is passed to the board as
        ' is. Paint later multiplies the same index by 1048576 when it recomputes Pre_Sampled.
        Ret = Fcad416_Set_Memory(board_no(0), ComboBox11.SelectedIndex)
        If Ret <> 0 Then
            MsgBox("メモリ設定関数でエラー発生")
            Exit Sub
        End If

        ' Val returns a Double taken from the leading number in the text, so "1000Hz" gives 1000
        ' and text with no leading number gives 0.
        Ret = Fcad416_Start_Samp(Val(TextBox1.Text))
        If Ret <> 0 Then
            MsgBox("サンプリング開始関数でエラー発生")
            Exit Sub
        End If

        ' This line is reached only when the channel, memory and start calls have all returned 0.
        In_Use = True
        ' Refresh invalidates the box and repaints it at once, so the Paint handler runs before
        ' this click handler returns.
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Clears the chart, draws the centre axis and reference levels, reads the board status and
    ''' both sample blocks, then plots each channel. Every read failure stops the drawing until the
    ''' next start, shows a message box and returns.
    ''' </summary>
    Private Sub pictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim i, j As Long
        Dim X1, Y1, X2, Y2, Y3, DataLostMarkerPosX As Single
        Dim V_center, V_Scale, V_max, V_min, Level1, Level2, Width2, Heg2 As Single
        Dim g As Graphics
        g = e.Graphics
        ' This buffer holds every channel's samples interleaved. Sample i of channel j sits at
        ' index j + i * Channel_Number, with the pre-trigger block first and the post-trigger
        ' block after it.
        Dim pData() As Short

        ' This is the ratio of the whole record to its pre-trigger part. The chart width divided
        ' by it gives the X of the blue boundary line.
        Dim DataLostMarker As Double

        Dim PSData As Single
        Dim Ret As Long
        Dim BoardNo As Integer

        '▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽▼▽
        ReDim pData(8388608)  'プロットデータ
        ' The status and both data reads below use this fixed board number.
        BoardNo = 0     '１枚目のボード

        If In_Use = True Then     'データ表示中Ｍ
            ' The width and height are taken before the box is resized below. All X and Y scaling
            ' in this paint therefore uses the size the box had when Paint was entered.
            Width2 = PictureBox1.Width
            Heg2 = PictureBox1.Height

            PictureBox1.BackColor = Color.White

            ' Position and size are set on every drawing paint, so a later paint sees 650 by 370
            ' in Width2 and Heg2.
            PictureBox1.Left = 30
            PictureBox1.Top = 220
            PictureBox1.Height = 370
            PictureBox1.Width = 650

            g.FillRectangle(Brushes.White, 30, 220, Width2, Heg2)  'クリア
            ' Val reads the number that the text starts with, and 0 when it starts with none.
            V_center = Val(TextBox7.Text)
            ' This value is a half-range: the chart spans V_center - V_Scale to V_center +
            ' V_Scale.
            V_Scale = Val(TextBox8.Text)      'Vルゴ幅

            ' V_max - V_min is the divisor of every Y mapping below. A zero scale would make that
            ' divisor 0, so 1 is used instead, giving a span of 2.
            If V_Scale = 0 Then
                V_Scale = 1
            End If

            ' With centre 32768 and scale 32768, the range is 0 to 65536. That covers every
            ' unsigned 16-bit sample after the 65536 correction below. A negative scale makes
            ' V_max smaller than V_min; then neither level line can pass its test and the traces
            ' are drawn inverted.
            V_max = V_center + V_Scale
            V_min = V_center - V_Scale

            ' Val reads the number in each text box, 0 when there is none, so a value of 10 becomes
            ' 2560. These two levels are drawn as aqua lines only when they lie strictly inside
            ' V_min..V_max, so a level exactly on an edge is not shown.
            Level1 = Val(TextBox9.Text) * 256
            Level2 = Val(TextBox10.Text) * 256

            '■　グラフクリア
            g.FillRectangle(Brushes.White, 0, 0, Width2, Heg2)
            ' Half height is where V_center maps under Heg2 * (V_max - v) / (V_max - V_min), so
            ' the red line marks the centre value.
            g.DrawLine(Pens.Red, 0, Heg2 / 2, Width2, Heg2 / 2)    'X軸
            If Level1 < V_max And Level1 > V_min Then
                ' With V_max 65536, V_min 0 and Heg2 370, a level of 2560 gives Y3 = 370 * 62976 /
                ' 65536 ≈ 355.5, near the bottom, because larger values are drawn higher.
                Y3 = Heg2 * (V_max - Level1) / (V_max - V_min)
                g.DrawLine(Pens.Aqua, 0, Y3, Width2, Y3)
            End If
            ' This is the same strict range test as for Level1, written with the operands the
            ' other way round.
            If V_min < Level2 And V_max > Level2 Then
                Y3 = Heg2 * (V_max - Level2) / (V_max - V_min)
                g.DrawLine(Pens.Aqua, 0, Y3, Width2, Y3)
            End If

            'ステータスを見る
            Ret = Fcad416_Get_Status(BoardNo, Post_Sampled, Pre_Sampled, Status(0)) '正常ならreturnに０が返る

            '0 (OK), Other値 (NG) -> Module1.vb

            If Ret <> 0 Then
                ' Returning here keeps the axis and reference lines already drawn but shows no
                ' traces. Drawing stops until the next start, so the repaints that follow the
                ' modal box draw nothing and show no second box.
                In_Use = False
                MsgBox("ステータスエラー")
                Exit Sub
            End If

            ' Only the bit with value 16 in Status(1) is tested. When it is set, the pre-trigger
            ' count reported by the status call is replaced.
            If (Status(1) And 16) = 16 Then
                ' Dividing with / gives a Double, which is rounded when stored in the Long. Index
                ' 2 with 4 channels gives 524288. Index 1 with 3 channels gives 349525.33, stored
                ' as 349525. Index 0 gives 0, which skips the RAM read and the blue line.
                Pre_Sampled = ComboBox11.SelectedIndex * 1048576 / Channel_Number    '（数）*（１２５ｋ　２５０ｋ　５００ｋ　Ｍ）-> コンボボックスに登録されてある場所
                'ComboBox11.SelectedIndex -> 選択されたインデックス	
            End If

            ' The marker ratio is total samples over pre-trigger samples, and the marker X is
            ' Width2 divided by it. It is worked out from the counts just read from the board,
            ' after the recount from ComboBox11, so it falls at this measurement's boundary.
            If Pre_Sampled > 1 And Post_Sampled > 1 Then            'DataLostMarker
                ' With Pre 1000 and Post 3000 the ratio is 3999 / 1000 = 3.999. At width 650 the
                ' line falls at about 162.54, which matches sample 1000 plotted at 650 * 1000 /
                ' 4000 = 162.5.
                DataLostMarker = (Pre_Sampled + Post_Sampled - 1) / Pre_Sampled

            ElseIf Pre_Sampled And Post_Sampled = 1 Then
                ' With Pre 1 and Post 1 the ratio is 2, which puts the blue line at half the
                ' width.
                DataLostMarker = (Pre_Sampled + Post_Sampled) / Pre_Sampled
            Else
                ' This branch covers a pre-trigger count of 0, which keeps the earlier divisions
                ' from dividing by zero. A ratio of 1 would put the line at the right edge, but
                ' the line is drawn only when Pre_Sampled is above 0.
                DataLostMarker = 1
            End If

            ' When both counts are 0, nothing is read or plotted beyond the axis and the level
            ' lines.
            If Post_Sampled + Pre_Sampled > 0 Then

                ' The post-trigger block is written starting at element Pre_Sampled *
                ' Channel_Number, so it follows the space kept for the pre-trigger block. The last
                ' argument is a byte count, 2 per Short: 3000 samples on 4 channels give 24000
                ' bytes.
                Ret = Fcad416_Read_DllData(BoardNo, Post_Sampled, 0, pData(Pre_Sampled * Channel_Number), Post_Sampled * Channel_Number * 2)
                'Dll内のデータを読み込む	
                If Ret <> 0 Then
                    ' The pre-trigger read has not run yet, so nothing is plotted. Drawing stops
                    ' until the next successful click.
                    In_Use = False
                    MsgBox("Read Dll エラー")

                    Exit Sub
                End If

                ' The pre-trigger block fills the front of the buffer, so index 0 is sample 0 of
                ' channel 0.
                If Pre_Sampled > 0 Then
                    'Read直前のデータを読み込む
                    Ret = Fcad416_Read_DirectRam(BoardNo, Pre_Sampled, 0, pData(0), Pre_Sampled * Channel_Number * 2)
                    'RAM内のデータを読み込む	
                    If Ret <> 0 Then
                        ' The post-trigger data already read stays in the buffer but is not
                        ' plotted, because the method returns before the channel loop.
                        In_Use = False
                        MsgBox("Read RAM エラー")

                        Exit Sub
                    End If

                    ' This X uses the same Width2 as the traces, so the line sits where sample
                    ' Pre_Sampled - 1 would be plotted.
                    DataLostMarkerPosX = Width2 / DataLostMarker   'X軸線
                    g.DrawLine(Pens.Blue, DataLostMarkerPosX, 0, DataLostMarkerPosX, Heg2)
                End If
                ' Channels are drawn in order, all in black on the same axes. Each value of j has
                ' its own branch, and the last Else catches j of 15 and above.
                For j = 0 To Channel_Number - 1       '（１〜８）
                    If j = 0 Then
                        ' Samples are read as unsigned 16-bit values. A negative Short gains
                        ' 65536, so -1 becomes 65535 and -32768 becomes 32768, giving a range of 0
                        ' to 65535.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If

                        ' With V_max 65536, V_min 0 and Heg2 370, a sample of 32768 gives Y1 =
                        ' 185, the centre line. A sample of 0 gives 370, which the clamp below
                        ' turns into 369.
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)


                        ' The clamp keeps the point on the chart: values at or past the bottom go
                        ' to the last row, Heg2 - 1, and values above the top go to row 0.
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If

                        ' The first sample of each channel is placed at the left edge. The loop
                        ' below then joins the samples left to right.
                        X1 = 0
                        ' With fewer than 2 post-trigger samples, only a 20-pixel flat stub at the
                        ' first sample's height is drawn, even when pre-trigger samples exist.
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            ' Points 1 to N - 1 are joined to the point before them, where N is
                            ' the total number of samples per channel. With N = 4000 and width
                            ' 650, the last X is 650 * 3999 / 4000 ≈ 649.84, just short of the
                            ' right edge.
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                ' The stride is Channel_Number. With 4 channels, sample 3 of
                                ' channel 2 is at index 2 + 3 * 4 = 14.
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If

                                ' The X step is Width2 / N per sample, so the whole record fits
                                ' the width whatever the sample count.
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                ' The end of this segment becomes the start of the next, so the
                                ' segments join into one continuous line per channel.
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 1 Then
                        ' Channel 1 is converted, scaled, clamped and joined exactly as channel 0
                        ' is above.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                ' The X spacing is shared by all channels, so samples taken in the
                                ' same scan line up vertically.
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 2 Then
                        ' Channel 2 uses the same steps, starting at buffer index 2.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)

                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 3 Then
                        ' Channel 3 uses the same steps, starting at buffer index 3.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 4 Then
                        ' Channel 4 uses the same steps, starting at buffer index 4.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 5 Then
                        ' Channel 5 uses the same steps, starting at buffer index 5.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 6 Then
                        ' Channel 6 uses the same steps, starting at buffer index 6.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 7 Then
                        ' Channel 7 uses the same steps, starting at buffer index 7.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 8 Then
                        ' Channel 8 uses the same steps, starting at buffer index 8.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 9 Then
                        ' Channel 9 uses the same steps, starting at buffer index 9.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 10 Then
                        ' Channel 10 uses the same steps, starting at buffer index 10.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 11 Then
                        ' Channel 11 uses the same steps, starting at buffer index 11.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 12 Then
                        ' Channel 12 uses the same steps, starting at buffer index 12.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 13 Then
                        ' Channel 13 uses the same steps, starting at buffer index 13.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    ElseIf j = 14 Then
                        ' Channel 14 uses the same steps, starting at buffer index 14.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    Else
                        ' This branch handles channel 15 and any higher channel number, with the
                        ' same steps at buffer index j.
                        If pData(j) < 0 Then
                            PSData = 65536 + pData(j)
                        Else
                            PSData = pData(j)
                        End If
                        Y1 = Heg2 * (V_max - PSData) / (V_max - V_min)
                        If Y1 >= Heg2 Then
                            Y1 = Heg2 - 1
                        ElseIf Y1 < 0 Then
                            Y1 = 0
                        End If
                        X1 = 0
                        If Post_Sampled < 2 Then
                            X2 = X1 + 20
                            Y2 = Y1
                            g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                        Else
                            For i = 1 To Post_Sampled + Pre_Sampled - 1
                                If pData(j + i * Channel_Number) < 0 Then
                                    PSData = 65536 + pData(j + i * Channel_Number)
                                Else
                                    PSData = pData(j + i * Channel_Number)
                                End If
                                X2 = Width2 * i / (Post_Sampled + Pre_Sampled)
                                ' Values outside V_min to V_max are clamped to the chart edges, so
                                ' the trace flattens there instead of leaving the box.
                                Y2 = Heg2 * (V_max - PSData) / (V_max - V_min)
                                If Y2 >= Heg2 Then
                                    Y2 = Heg2 - 1
                                ElseIf Y2 < 0 Then
                                    Y2 = 0
                                End If
                                ' After a successful paint In_Use stays True. Every later repaint
                                ' of the box, such as after it is uncovered or resized, queries
                                ' the board and reads both blocks again.
                                g.DrawLine(Pens.Black, X1, Y1, X2, Y2)
                                X1 = X2
                                Y1 = Y2
                            Next i
                        End If
                    End If
                Next j
            End If
        End If
    End Sub
End Class
