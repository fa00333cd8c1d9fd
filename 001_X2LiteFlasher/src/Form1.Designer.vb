Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents nametb As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents part4tb As System.Windows.Forms.TextBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents part3tb As System.Windows.Forms.TextBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents part2tb As System.Windows.Forms.TextBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents Part1tb As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Part1tb = New System.Windows.Forms.TextBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.part2tb = New System.Windows.Forms.TextBox
        Me.Button10 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.part3tb = New System.Windows.Forms.TextBox
        Me.Button11 = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.part4tb = New System.Windows.Forms.TextBox
        Me.Button12 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.nametb = New System.Windows.Forms.TextBox
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(240, 56)
        Me.GroupBox1.Text = "Flash"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 22)
        Me.TextBox1.Size = New System.Drawing.Size(148, 20)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(160, 21)
        Me.Button2.Size = New System.Drawing.Size(28, 22)
        Me.Button2.Text = "..."
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(192, 21)
        Me.Button1.Size = New System.Drawing.Size(40, 22)
        Me.Button1.Text = "Flash"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBox2)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Location = New System.Drawing.Point(256, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(232, 56)
        Me.GroupBox2.Text = "Read"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(8, 22)
        Me.TextBox2.Size = New System.Drawing.Size(140, 20)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(152, 21)
        Me.Button4.Size = New System.Drawing.Size(28, 22)
        Me.Button4.Text = "..."
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(184, 21)
        Me.Button3.Size = New System.Drawing.Size(40, 22)
        Me.Button3.Text = "Read"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.Button6)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox3.Size = New System.Drawing.Size(240, 56)
        Me.GroupBox3.Text = "Chip"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(8, 21)
        Me.Button5.Size = New System.Drawing.Size(108, 24)
        Me.Button5.Text = "Erase"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(124, 21)
        Me.Button6.Size = New System.Drawing.Size(108, 24)
        Me.Button6.Text = "ID"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(256, 85)
        Me.Button7.Size = New System.Drawing.Size(72, 24)
        Me.Button7.Text = "About"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(336, 85)
        Me.Button8.Size = New System.Drawing.Size(72, 24)
        Me.Button8.Text = "X2BM"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(416, 64)
        Me.PictureBox1.Size = New System.Drawing.Size(72, 56)
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.Part1tb)
        Me.GroupBox4.Controls.Add(Me.Button9)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.part2tb)
        Me.GroupBox4.Controls.Add(Me.Button10)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.part3tb)
        Me.GroupBox4.Controls.Add(Me.Button11)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.part4tb)
        Me.GroupBox4.Controls.Add(Me.Button12)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.nametb)
        Me.GroupBox4.Controls.Add(Me.Button13)
        Me.GroupBox4.Controls.Add(Me.Button14)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 152)
        Me.GroupBox4.Size = New System.Drawing.Size(480, 184)
        Me.GroupBox4.Text = "Join"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 23)
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.Text = "Part 1"
        '
        'Part1tb
        '
        Me.Part1tb.Location = New System.Drawing.Point(64, 20)
        Me.Part1tb.Size = New System.Drawing.Size(376, 20)
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(444, 19)
        Me.Button9.Size = New System.Drawing.Size(28, 22)
        Me.Button9.Text = "..."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 51)
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.Text = "Part 2"
        '
        'part2tb
        '
        Me.part2tb.Location = New System.Drawing.Point(64, 48)
        Me.part2tb.Size = New System.Drawing.Size(376, 20)
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(444, 47)
        Me.Button10.Size = New System.Drawing.Size(28, 22)
        Me.Button10.Text = "..."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 79)
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.Text = "Part 3"
        '
        'part3tb
        '
        Me.part3tb.Location = New System.Drawing.Point(64, 76)
        Me.part3tb.Size = New System.Drawing.Size(376, 20)
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(444, 75)
        Me.Button11.Size = New System.Drawing.Size(28, 22)
        Me.Button11.Text = "..."
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 107)
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.Text = "Part 4"
        '
        'part4tb
        '
        Me.part4tb.Location = New System.Drawing.Point(64, 104)
        Me.part4tb.Size = New System.Drawing.Size(376, 20)
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(444, 103)
        Me.Button12.Size = New System.Drawing.Size(28, 22)
        Me.Button12.Text = "..."
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 135)
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.Text = "Save as"
        '
        'nametb
        '
        Me.nametb.Location = New System.Drawing.Point(64, 132)
        Me.nametb.Size = New System.Drawing.Size(376, 20)
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(444, 131)
        Me.Button13.Size = New System.Drawing.Size(28, 22)
        Me.Button13.Text = "..."
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(392, 154)
        Me.Button14.Size = New System.Drawing.Size(80, 24)
        Me.Button14.Text = "Join"
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(496, 344)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Text = "X2LiteFlasher"

    End Sub
End Class
