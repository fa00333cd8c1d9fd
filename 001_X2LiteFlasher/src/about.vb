''' <summary>
''' Builds the About window in code: one label holds the program name on its own line, then what the
''' program does, in a 292 by 84 client area. The tests find this form by its title About.
''' </summary>
Public Class about
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Size = New System.Drawing.Size(268, 60)
        Me.Label1.Text = "X2LiteFlasher" & vbCrLf & "Flashes, reads, erases and identifies the bios chip through the x2cable programmer, and joins four bios parts into one file."
        Me.ClientSize = New System.Drawing.Size(292, 84)
        Me.Controls.Add(Me.Label1)
        Me.Text = "About"
    End Sub
End Class
