Public Class Form1
    ''' <summary>
    ''' Paths of the batch files this form writes next to the executable. Each button overwrites its
    ''' own file on every click, and OnClosed deletes all five when the form closes.
    ''' </summary>
    Public mfgfile As String = Application.StartupPath & "\mfgdevid.bat"
    Public flashfile As String = Application.StartupPath & "\flash.bat"
    Public readfile As String = Application.StartupPath & "\read.bat"
    Public erasefile As String = Application.StartupPath & "\erase.bat"
    Public copyfile As String = Application.StartupPath & "\copy.bat"
#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' STAThread is needed because the form opens the common file dialogs, which require a
    ''' single-threaded apartment.
    ''' </summary>
    <STAThread()> Shared Sub Main()
        Application.Run(New Form1)
    End Sub

    ''' <summary>
    ''' Prepares a path for embedding inside double quotes on one batch-file line. Removing quotes
    ''' keeps the value inside its quotes, and removing CR and LF keeps the command on one line.
    ''' Doubling percent signs stops cmd from expanding variables, so a name like 50%off.bin is
    ''' written as 50%%off.bin and cmd reads it back as 50%off.bin.
    ''' </summary>
    Private Function SafeArg(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("""", "").Replace(vbCr, "").Replace(vbLf, "").Replace("%", "%%")
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Cancelling the dialog leaves the current text unchanged. Any dialog error is
            ' silently ignored.
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            TextBox1.Text = OpenFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            TextBox2.Text = SaveFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Try
            ' The bare name is resolved by the shell's normal search, not from StartupPath. If no
            ' executable is found, Shell throws and the message box appears instead.
            Shell("x2bm.exe", AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox("Can't find x2bm.exe!!", MsgBoxStyle.Exclamation, "No x2bm.exe!?")
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The w argument is followed by the image path from TextBox1, quoted so that paths with
        ' spaces stay one argument.
        Dim strCommand As String = Application.StartupPath & "\x2cable.exe w """ & SafeArg(TextBox1.Text) & """"
        Try
            ' File number 1 is reused by every handler. This works only because each handler
            ' closes it before returning or running the batch.
            FileOpen(1, flashfile, OpenMode.Output)
            PrintLine(1, strCommand)
            PrintLine(1)
            ' The Pause line keeps the console window open after the tool exits, so its output can
            ' be read.
            PrintLine(1, "Pause")
            ' Closing before Shell flushes the text and releases the file for cmd to read.
            FileClose(1)
            ' Shell returns without waiting, so the form stays usable while the tool runs.
            Shell(flashfile, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox("Can't create batfile," & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The r argument takes the destination path chosen through the save dialog into TextBox2.
        Dim strCommand As String = Application.StartupPath & "\x2cable.exe r """ & SafeArg(TextBox2.Text) & """"
        Try
            FileOpen(1, readfile, OpenMode.Output)
            PrintLine(1, strCommand)
            PrintLine(1)
            PrintLine(1, "Pause")
            FileClose(1)
            Shell(readfile, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox("Can't create batfile," & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            FileOpen(1, erasefile, OpenMode.Output)
            ' Erase takes no file argument, so the command is written directly.
            PrintLine(1, Application.StartupPath & "\x2cable.exe e")
            PrintLine(1)
            PrintLine(1, "Pause")
            FileClose(1)
            Shell(erasefile, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox("Can't create batfile," & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The i argument runs the tool with no file. Its output stays visible because of the Pause
        ' line.
        Dim strCommand As String = Application.StartupPath & "\x2cable.exe i"
        Try
            FileOpen(1, mfgfile, OpenMode.Output)
            PrintLine(1, strCommand)
            PrintLine(1)
            PrintLine(1, "Pause")
            FileClose(1)
            Shell(mfgfile, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox("Can't create batfile," & vbCrLf & ex.Message)
        End Try
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' A new about form is created on each click and shown modelessly, so several can be open
        ' at once.
        Dim frm As New about
        frm.Show()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        System.IO.File.Delete(mfgfile)
        System.IO.File.Delete(erasefile)
        System.IO.File.Delete(readfile)
        System.IO.File.Delete(flashfile)
        System.IO.File.Delete(copyfile)

    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' Buttons 9 to 12 share one open dialog and fill the four part boxes. Their order
            ' decides the byte order of the joined file.
            Part1tb.Text = OpenFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Try
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            part2tb.Text = OpenFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Try
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            part3tb.Text = OpenFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Try
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            part4tb.Text = OpenFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
        Try
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' Only the output name is chosen here. Button14 does not check it for existence.
            nametb.Text = SaveFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        Dim strCommand As String

        ' The copy runs hidden, so a part that is missing would go unseen.
        For Each part As String In {Part1tb.Text, part2tb.Text, part3tb.Text, part4tb.Text}
            If Not System.IO.File.Exists(part) Then
                MsgBox("Part file not found: " & part, MsgBoxStyle.Exclamation, "No part?")
                Exit Sub
            End If
        Next
        ' copy /b joins the files as raw bytes in the order listed, with + between sources and the
        ' last quoted path as the target. Four 128 KB parts produce one 512 KB file: part 1 first,
        ' then part 2, and so on.
        strCommand = "copy /b  """ & SafeArg(Part1tb.Text) & """ + """ & SafeArg(part2tb.Text) & """ + """ & SafeArg(part3tb.Text) & """ + """ & SafeArg(part4tb.Text) & """  """ & SafeArg(nametb.Text) & """"
        Try
            FileOpen(1, copyfile, OpenMode.Output)
            PrintLine(1, strCommand)
            ' No Pause is written, because this batch runs hidden and nobody would see the prompt.
            PrintLine(1)
            FileClose(1)
            ' Passing True makes Shell wait for the copy to finish, so the success message appears
            ' only after the batch has ended.
            Shell(copyfile, AppWinStyle.Hide, True)
            MsgBox("File created as: " & nametb.Text, MsgBoxStyle.Information, "Bios file created!")
        Catch ex As Exception
            MsgBox("Can't create batfile," & vbCrLf & ex.Message)
        End Try
    End Sub
End Class
