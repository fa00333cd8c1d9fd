' Drives the external x2cable.exe by writing small batch files next to the program and launching
' them with Shell, one per button action. It also joins four part files into one image with copy
' /b, and pads 256 KB or 512 KB images to 1024 KB before flashing them. Every batch is written
' through file number 1, so each writer closes it before the next opens it. Filesize leaves its
' verdict in shared fields that the caller reads right after the call. The layout flag full is set
' by ShowBM, saved to setup.ini in OnClosed and read back in Form1_Load.
Imports System.IO

Public Class Form1

    ''' <summary>
    ''' Batch paths are fixed under the startup folder. Output mode truncates them, so each click
    ''' rewrites its file from scratch, and OnClosed deletes them all.
    ''' </summary>
    Public mfgfile As String = Application.StartupPath + "\mfgdevid.bat"
    Public flashfile As String = Application.StartupPath + "\flash.bat"
    Public readfile As String = Application.StartupPath + "\read.bat"
    Public erasefile As String = Application.StartupPath + "\erase.bat"
    Public copyfile As String = Application.StartupPath + "\copy.bat"
    ''' <summary>
    ''' Holds the copy /b command that FileSizeCorrection uses to build C:\temp.bin.
    ''' </summary>
    Public tempbin As String = Application.StartupPath + "\tempbin.bat"
    ''' <summary>
    ''' Declared without a type, so it is an Object. FileSizeCorrection sets it to 1 once it has
    ''' built a padded image, which tells OnClosed to delete C:\temp.bin.
    ''' </summary>
    Public filesizecorrected = 0

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' 1 for the expanded layout and 0 for the compact one; only ShowBM assigns it.
    ''' </summary>
    Public full As Short
    ''' <summary>
    ''' These hold only the result of the latest Filesize call, so every caller must read them
    ''' immediately after calling.
    ''' </summary>
    Public filesizecorrect As Short
    Public filesizeis As Integer
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            ' On Cancel, TextBox2 keeps its old text; the empty Catch ignores any dialog error.
            If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            TextBox2.Text = SaveFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Flips the layout: expanded goes to compact and compact to expanded.
        If full = 1 Then
            Call ShowBM(0)
        ElseIf full = 0 Then
            Call ShowBM(1)
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Then
            MsgBox("What file should be flashed?", MsgBoxStyle.Exclamation, "No file to flash?")
        Else
            Dim strCommand As String
            ' Chr(34) wraps the path in double quotes so a path with spaces stays one argument for
            ' cmd.
            strCommand = "x2cable.exe w " & Chr(34) & TextBox1.Text & Chr(34)
            Try
                ' A file of exactly 1024 KB is flashed as is. Any other size passes its KB value
                ' on for padding; for example, 262144 bytes gives 256, which is then copied four
                ' times.
                Call Filesize(TextBox1.Text, 1024)
                If filesizecorrect = 1 Then

                    FileOpen(1, flashfile, OpenMode.Output)
                    ' Changing into the startup folder lets the bare name x2cable.exe resolve
                    ' there.
                    PrintLine(1, "cd " & Chr(34) & Application.StartupPath + "\" & Chr(34))
                    PrintLine(1, strCommand)
                    PrintLine(1)
                    ' Pause keeps the console open so its output can be read. Shell with Wait
                    ' False returns at once, so the form is not blocked.
                    PrintLine(1, "Pause")
                    FileClose(1)
                    Shell(flashfile, AppWinStyle.NormalFocus, False)
                    Exit Sub
                ElseIf filesizecorrect = 0 Then
                    ' filesizeis holds the KB size just set by Filesize.
                    Call FileSizeCorrection(TextBox1.Text, filesizeis)

                End If
            Catch ex As Exception
                    ' Exceptions from Filesize, such as one for a file that does not exist, also
                    ' end up here.
                    MsgBox("Can't create batfile," & vbCrLf & ex.Message)
            End Try

        End If
    End Sub



    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If TextBox2.Text = "" Then
            MsgBox("Where should the bios be saved?", MsgBoxStyle.Exclamation, "Read to null?")
        Else
            Dim strCommand As String
            ' The r argument is followed by the quoted destination path from TextBox2.
            strCommand = "x2cable.exe r " & Chr(34) & TextBox2.Text & Chr(34)
            Try
                ' The file is closed before Shell, so the whole batch is on disk when cmd runs it.
                FileOpen(1, readfile, OpenMode.Output)
                PrintLine(1, "@echo off")
                PrintLine(1, "cd " & Chr(34) & Application.StartupPath + "\" & Chr(34))
                PrintLine(1, strCommand)
                PrintLine(1)
                PrintLine(1, "Pause")
                FileClose(1)
                Shell(readfile, AppWinStyle.NormalFocus, False)
            Catch ex As Exception
                    MsgBox("Can't create batfile," & vbCrLf & ex.Message)
            End Try



        End If
    End Sub

    ''' <summary>
    ''' Needs no path input, so there is no check before writing the batch that runs x2cable.exe e.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Try
            FileOpen(1, erasefile, OpenMode.Output)
            PrintLine(1, "@echo off")
            PrintLine(1, "cd " & Chr(34) & Application.StartupPath + Chr(34))
            PrintLine(1, "x2cable.exe e")
            PrintLine(1)
            PrintLine(1, "Pause")
            FileClose(1)
            Shell(erasefile, AppWinStyle.NormalFocus, False)

        Catch ex As Exception
            MsgBox("Can't create batfile," & vbCrLf & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Same pattern as the erase batch, but with the i argument and mfgfile.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim strCommand As String
        strCommand = "x2cable.exe i"
        Try
            FileOpen(1, mfgfile, OpenMode.Output)
            PrintLine(1, "@echo off")
            PrintLine(1, "cd " & Chr(34) & Application.StartupPath + Chr(34))
            PrintLine(1, strCommand)
            PrintLine(1)
            PrintLine(1, "Pause")
            FileClose(1)
            Shell(mfgfile, AppWinStyle.NormalFocus, False)

        Catch ex As Exception
            MsgBox("Can't create batfile," & vbCrLf & ex.Message)
        End Try

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' A new about window is created on every click, and since Show is not modal, several can
        ' be open at once.
        Dim credit As New about
        credit.Show()
    End Sub


    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Try
            ' After Cancel, FileName keeps the last pick made in this shared dialog, possibly for
            ' another box, so the box keeps its value.
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            ' One OpenFileDialog serves Button2 and Button9 through Button12.
            Part1tb.Text = OpenFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
            TextBox1.Text = OpenFileDialog1.FileName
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
            nametb.Text = SaveFileDialog1.FileName
        Catch
        End Try
    End Sub

    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
        ' Checks run in order, and only the first failure is reported. Existence is tested only
        ' for parts 1 and 3, because the later equality checks require parts 2 and 4 to be the
        ' same paths.
        If Part1tb.Text = "" Then
            MsgBox("Part 1 file not specified", MsgBoxStyle.Exclamation, "No Part 1?")
        ElseIf part2tb.Text = "" Then
            MsgBox("Part 2 file not specified", MsgBoxStyle.Exclamation, "No Part 2?")
        ElseIf part3tb.Text = "" Then
            MsgBox("Part 3 file not specified", MsgBoxStyle.Exclamation, "No Part 3?")
        ElseIf part4tb.Text = "" Then
            MsgBox("Part 4 file not specified", MsgBoxStyle.Exclamation, "No Part 4?")
        ElseIf nametb.Text = "" Then
            MsgBox("Where should it be saved?", MsgBoxStyle.Exclamation, "Hey, where should it be saved?")
        ElseIf Not System.IO.File.Exists(Part1tb.Text) Then
            MsgBox("Part 1 file not found", MsgBoxStyle.Exclamation, "No Part 1?")
        ElseIf Not System.IO.File.Exists(part3tb.Text) Then
            MsgBox("Part 3 file not found", MsgBoxStyle.Exclamation, "No Part 3?")
        ElseIf Part1tb.Text = part2tb.Text Then
            ' Each part must be 256 KB, so four parts join to 4 × 256 = 1024 KB.
            Call Filesize(Part1tb.Text, 256)
            If filesizecorrect = 0 Then
                MsgBox("Bios file is the wrong size, must be 256kb", , "File is wrong size")
                Exit Sub
            ElseIf filesizecorrect = 1 Then

            End If

            If part3tb.Text = part4tb.Text Then
                Call Filesize(part3tb.Text, 256)
                If filesizecorrect = 0 Then
                    MsgBox("Bios file is the wrong size, must be 256kb", , "File is wrong size")
                    Exit Sub
                ElseIf filesizecorrect = 1 Then

                End If

                Dim strCommand As String
                ' copy /b joins the files as raw bytes, in the order Part 1, 2, 3, 4, into the
                ' file named in nametb.
                strCommand = "copy /b  " & Chr(34) & Part1tb.Text & Chr(34) & " + " & Chr(34) & part2tb.Text & Chr(34) & " + " & Chr(34) & part3tb.Text & Chr(34) & " + " & Chr(34) & part4tb.Text & Chr(34) & "  " & Chr(34) & nametb.Text & Chr(34)
                Try
                    FileOpen(1, copyfile, OpenMode.Output)
                    PrintLine(1, strCommand)
                    PrintLine(1)
                    FileClose(1)
                    ' Hide with Wait True blocks until the copy batch returns, so the message
                    ' below follows the finished copy.
                    Shell(copyfile, AppWinStyle.Hide, True)
                    MsgBox("File created as: " & nametb.Text, MsgBoxStyle.Information, "Bios file created!")
                Catch ex As Exception
                    MsgBox("Can't create batfile," & vbCrLf & ex.Message)
                End Try
            Else
                MsgBox("Part 4 must be the same as Part 3", MsgBoxStyle.Exclamation, "Part4 != Part3")
            End If

        Else
            MsgBox("Part 2 must be the same as Part 1", MsgBoxStyle.Exclamation, "Part2 != Part1")
        End If
    End Sub

    ''' <summary>
    ''' Deleting a file that does not exist raises no error, so batches that were never written are
    ''' harmless here. The two bare names resolve against the current directory, not StartupPath.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        'Delete the batfiles
        System.IO.File.Delete(mfgfile)
        System.IO.File.Delete(erasefile)
        System.IO.File.Delete(readfile)
        System.IO.File.Delete(flashfile)
        System.IO.File.Delete(copyfile)
        System.IO.File.Delete(tempbin)
        System.IO.File.Delete("x2cable.tmp")
        ' Only true when padding ran during this session.
        If filesizecorrected = 1 Then
            'Delete temporary bios
            System.IO.File.Delete("C:\temp.bin")
        End If
        'Remember the type of window used for the next start.
        FileOpen(1, "setup.ini", OpenMode.Output)
        ' Writes "Sized = 1" or "Sized = 0", nine characters, which Form1_Load reads back as
        ' InputString(1, 9) minus its first eight characters, leaving the digit.
        Print(1, "Sized = " & CStr(full))
        FileClose(1)
        'Dispose of anything still there.
        Dispose(True)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Check if x2cable.exe exists
            FileOpen(2, "x2cable.exe", OpenMode.Input)
            FileClose(2)
        Catch ex As Exception
            ' ex.Message is always a String, so this test passes for every exception, and any
            ' failure to open disables the x2cable controls.
            If ex.Message.GetTypeCode() = TypeCode.String Then
                MsgBox("Can't find x2cable.exe, most functions won't work!", , "No x2cable.exe")
                TextBox1.Enabled = False
                TextBox2.Enabled = False
                Button1.Enabled = False
                Button2.Enabled = False
                Button3.Enabled = False
                Button4.Enabled = False
                Button5.Enabled = False
                Button6.Enabled = False
            End If
        End Try
        'Check if first start
        Try
            Dim sfir As String
            FileOpen(1, "setup.ini", OpenMode.Input)
            ' "Sized = 1" yields "1". The first-start text "First start" yields "First sta" and
            ' then "a", so CDbl throws and the Catch path runs again. A file shorter than nine
            ' characters makes InputString throw as well.
            sfir = InputString(1, 9).Remove(0, 8)
            ' Any number other than 1 gives the compact layout.
            If CDbl(sfir) = 1 Then
                FileClose(1)
                Call ShowBM(1)
            Else
                FileClose(1)
                Call ShowBM(0)
            End If

        Catch ex As Exception
            If ex.Message.GetTypeCode() = TypeCode.String Then
                MsgBox("The file setup.ini was not found, it will now be created...", , "First start?")
            End If
            Call ShowBM(0)
            ' A failed read or CDbl leaves setup.ini open as file 1.
            FileClose(1)
            ' Leaves a placeholder that OnClosed later replaces with the Sized line.
            FileOpen(1, "setup.ini", OpenMode.Output)
            Print(1, "First start")
            FileClose(1)
        End Try


    End Sub
    ''' <summary>
    ''' With 1, the form grows to 377 pixels high and the part and name controls are enabled; with
    ''' 0, it shrinks to 169 and they are disabled. Any other value changes nothing.
    ''' </summary>
    Private Sub ShowBM(ByVal x As Short)
        If x = 1 Then
            Me.Height = 377
            full = 1
            Button9.Enabled = True
            Button10.Enabled = True
            Button11.Enabled = True
            Button12.Enabled = True
            Button13.Enabled = True
            Button14.Enabled = True
            Part1tb.Enabled = True
            part2tb.Enabled = True
            part3tb.Enabled = True
            part4tb.Enabled = True
            nametb.Enabled = True
        ElseIf x = 0 Then
            Me.Height = 169
            full = 0
            Button9.Enabled = False
            Button10.Enabled = False
            Button11.Enabled = False
            Button12.Enabled = False
            Button13.Enabled = False
            Button14.Enabled = False
            Part1tb.Enabled = False
            part2tb.Enabled = False
            part3tb.Enabled = False
            part4tb.Enabled = False
            nametb.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' Sets filesizecorrect to 1 when the file is exactly reqsize KB, else 0; filesizeis receives
    ''' the size in KB, or 0 when the length is not a whole number of KB.
    ''' </summary>
    Public Sub Filesize(ByVal file As String, ByVal reqsize As Integer)
        Dim FInfo As New System.IO.FileInfo(file)
        ' The / operator divides as floating point, so 262144 bytes gives exactly 256, while
        ' 262145 bytes gives about 256.001 and fails.
        If (FInfo.Length / 1024) = reqsize Then
            filesizecorrect = 1
            filesizeis = FInfo.Length / 1024
        Else
            filesizecorrect = 0
            ' Rounded, a file a few bytes off 256 or 512 KB would be padded.
            filesizeis = If(FInfo.Length Mod 1024 = 0, FInfo.Length / 1024, 0)
        End If
    End Sub
    ''' <summary>
    ''' Writes the copy batch and runs it hidden, waiting for it to finish, so C:\temp.bin exists
    ''' before the flash batch that uses it is launched without waiting.
    ''' </summary>
    Public Sub FileSizeCorrection(ByRef file As String, ByRef size As Integer)
        ' Padding repeats the image until it reaches 1024 KB: a 256 KB file is joined four times
        ' (4 × 256 = 1024), and a 512 KB file twice. Any other size is reported and not flashed.
        If size = 256 Then

            ' Set before the copy runs, so OnClosed also tries the delete when the copy failed,
            ' which raises no error for a missing file.
            filesizecorrected = 1
            Dim sText As String
            ' Four copies of the same file go to the fixed path c:\temp.bin, which is overwritten
            ' on each padding.
            sText = "copy /b  " & Chr(34) & file & Chr(34) & " + " & Chr(34) & file & Chr(34) & " + " & Chr(34) & file & Chr(34) & " + " & Chr(34) & file & Chr(34) & "  " & Chr(34) & "c:\temp.bin" & Chr(34)
            Try
                FileOpen(1, tempbin, OpenMode.Output)
                PrintLine(1, sText)
                FileClose(1)
                Shell(tempbin, AppWinStyle.Hide, True)
                MsgBox("Bios size corrected, temporary bios file being flashed: C:\temp.bin", MsgBoxStyle.Information, "Bios file created!")
            Catch ex As Exception
                MsgBox("Some error:," & vbCrLf & ex.Message)
            End Try


            ' This Try runs even when the copy step above raised an exception.
            Try
                Dim strCommand As String
                strCommand = "x2cable.exe w  C:\temp.bin"
                FileOpen(1, flashfile, OpenMode.Output)
                PrintLine(1, "@echo off")
                PrintLine(1, "cd " & Chr(34) & Application.StartupPath + Chr(34))
                PrintLine(1, strCommand)
                PrintLine(1, "pause")
                PrintLine(1)
                FileClose(1)
                Shell(flashfile, AppWinStyle.NormalFocus, False)
            Catch ex As Exception
                MsgBox("Some Error:," & vbCrLf & ex.Message)
            End Try
        ElseIf size = 512 Then

            filesizecorrected = 1
            Dim sText As String
            ' Two copies give 2 × 512 = 1024 KB.
            sText = "copy /b  " & Chr(34) & file & Chr(34) & " + " & Chr(34) & file & Chr(34) & "  " & Chr(34) & "c:\temp.bin" & Chr(34)
            Try
                FileOpen(1, tempbin, OpenMode.Output)
                PrintLine(1, sText)
                FileClose(1)
                Shell(tempbin, AppWinStyle.Hide, True)
                MsgBox("Bios size corrected, temporary bios file being flashed: C:\temp.bin", MsgBoxStyle.Information, "Bios file created!")
            Catch ex As Exception
                MsgBox("Some error:," & vbCrLf & ex.Message)
            End Try


            Try
                Dim strCommand As String
                strCommand = "x2cable.exe w  C:\temp.bin"
                FileOpen(1, flashfile, OpenMode.Output)
                PrintLine(1, "@echo off")
                PrintLine(1, "cd " & Chr(34) & Application.StartupPath + Chr(34))
                PrintLine(1, strCommand)
                PrintLine(1)
                PrintLine(1, "Pause")
                FileClose(1)
                Shell(flashfile, AppWinStyle.NormalFocus, False)
            Catch ex As Exception
                MsgBox("Some Error:," & vbCrLf & ex.Message)
            End Try
        Else
            ' Also reached with 0, which Filesize gives for a length that is not a whole number of
            ' KB, such as 262145 bytes.
            MsgBox("Bios file is the wrong size, must be 256, 512 or 1024kb", , "File is wrong size")
        End If
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Opens the same about window as Button7.
        Dim credit As New about
        credit.Show()
    End Sub
End Class
