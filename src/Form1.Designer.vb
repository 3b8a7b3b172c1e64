<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.ComboBox11 = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(30, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "チャンネル数"
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"1", "2", "4", "8"})
        Me.ComboBox1.Location = New System.Drawing.Point(30, 28)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.SelectedIndex = 0
        Me.ComboBox1.Size = New System.Drawing.Size(150, 20)
        Me.ComboBox1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "ポストトリガスキャン数"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(200, 28)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(150, 19)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "1000"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(370, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "プレトリガメモリ（ワード）"
        '
        'ComboBox11
        '
        Me.ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox11.Items.AddRange(New Object() {"0", "1M", "2M", "3M", "4M", "5M", "6M", "7M"})
        Me.ComboBox11.Location = New System.Drawing.Point(370, 28)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.SelectedIndex = 0
        Me.ComboBox11.Size = New System.Drawing.Size(150, 20)
        Me.ComboBox11.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(540, 26)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(150, 23)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "サンプリング開始"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(30, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "中心値"
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(30, 73)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(150, 19)
        Me.TextBox7.TabIndex = 4
        Me.TextBox7.Text = "32768"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(200, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "スケール"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(200, 73)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(150, 19)
        Me.TextBox8.TabIndex = 5
        Me.TextBox8.Text = "32768"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(370, 55)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "レベル１（×256）"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(370, 73)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(150, 19)
        Me.TextBox9.TabIndex = 6
        Me.TextBox9.Text = "64"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(540, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "レベル２（×256）"
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(540, 73)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(150, 19)
        Me.TextBox10.TabIndex = 7
        Me.TextBox10.Text = "192"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(30, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "汎用出力データ（16進1桁）"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(30, 118)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(150, 19)
        Me.TextBox15.TabIndex = 8
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(200, 116)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(150, 23)
        Me.Button10.TabIndex = 9
        Me.Button10.Text = "汎用出力"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(370, 100)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "汎用入力データ（16進）"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(370, 118)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.ReadOnly = True
        Me.TextBox14.Size = New System.Drawing.Size(150, 19)
        Me.TextBox14.TabIndex = 10
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(540, 116)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(150, 23)
        Me.Button8.TabIndex = 11
        Me.Button8.Text = "汎用入力読み込み"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(30, 161)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(150, 23)
        Me.Button9.TabIndex = 12
        Me.Button9.Text = "ステータス読み込み"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(200, 145)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "ポストサンプル数"
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(200, 163)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.ReadOnly = True
        Me.TextBox16.Size = New System.Drawing.Size(150, 19)
        Me.TextBox16.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(370, 145)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "プレサンプル数"
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(370, 163)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.ReadOnly = True
        Me.TextBox17.Size = New System.Drawing.Size(150, 19)
        Me.TextBox17.TabIndex = 14
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(540, 145)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "ステータス（16進）"
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(540, 163)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.ReadOnly = True
        Me.TextBox18.Size = New System.Drawing.Size(150, 19)
        Me.TextBox18.TabIndex = 15
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Location = New System.Drawing.Point(30, 220)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(650, 370)
        Me.PictureBox1.TabStop = False
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(710, 610)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboBox11)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TextBox7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBox8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TextBox9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.TextBox16)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.TextBox17)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.TextBox18)
        Me.Controls.Add(Me.PictureBox1)
        Me.Name = "Form1"
        Me.Text = "VB2008Plus"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

End Class
