''' <summary>
''' Drives X2LiteFlasher's Form1 in FormTest's temp folder. Each test points the form's batch script
''' paths into that folder, clicks buttons, and checks the lines written or the joined file, while
''' Boxes closes and lists any message boxes.
''' </summary>
Public Class X2LiteFlasherTests
    Inherits FormTest

    ''' <summary>
    ''' A started Form1 that writes its scripts in Dir.
    ''' </summary>
    Private Function Started() As X2_Lite_Flasher.Form1
        Dim f As New X2_Lite_Flasher.Form1
        f.Show()
        ' Scripts kept in Dir can be read back, and Dispose deletes them along with the folder.
        f.flashfile = Path.Combine(Dir, "flash.bat")
        f.readfile = Path.Combine(Dir, "read.bat")
        f.erasefile = Path.Combine(Dir, "erase.bat")
        f.mfgfile = Path.Combine(Dir, "mfgdevid.bat")
        f.copyfile = Path.Combine(Dir, "copy.bat")
        Return f
    End Function

    <Fact>
    Public Sub FlashWritesTheCableCallWithTheFileNameMadeSafe()
        Dim f = Started()
        f.TextBox1.Text = "50%""x.bin"
        Assert.Empty(Boxes(AddressOf f.Button1.PerformClick))
        ' The name 50%"x.bin must appear with its quote dropped and its % doubled, since cmd reads
        ' %% in a batch file as one %.
        Assert.Equal({Application.StartupPath & "\x2cable.exe w ""50%%x.bin""", "", "Pause"}, File.ReadAllLines(f.flashfile))
        f.Close()
    End Sub

    <Fact>
    Public Sub ReadEraseAndIdWriteTheirCableCalls()
        Dim f = Started()
        f.TextBox2.Text = "out.bin"
        For Each button As Button In {f.Button3, f.Button5, f.Button6}
            Assert.Empty(Boxes(AddressOf button.PerformClick))
        Next
        Dim cable As String = Application.StartupPath & "\x2cable.exe "
        Assert.Equal(cable & "r ""out.bin""", File.ReadAllLines(f.readfile)(0))
        Assert.Equal(cable & "e", File.ReadAllLines(f.erasefile)(0))
        Assert.Equal(cable & "i", File.ReadAllLines(f.mfgfile)(0))
        f.Close()
    End Sub

    <Fact>
    Public Sub JoinMakesTheBiosFromFourPartsAndCloseDeletesTheScripts()
        Dim f = Started()
        Dim bios As New List(Of Byte)
        For Each box As TextBox In {f.Part1tb, f.part2tb, f.part3tb, f.part4tb}
            Dim part(256 * 1024 - 1) As Byte
            ' The seeds 0, 262144, 524288 and 786432 make each part different yet repeatable. The
            ' names use the count after adding, so the files run from part262144.bin to
            ' part1048576.bin.
            Call New Random(bios.Count).NextBytes(part)
            bios.AddRange(part)
            box.Text = Path.Combine(Dir, "part" & bios.Count & ".bin")
            File.WriteAllBytes(box.Text, part)
        Next
        f.nametb.Text = Path.Combine(Dir, "bios.bin")
        Dim part3 As String = f.part3tb.Text
        f.part3tb.Text = Path.Combine(Dir, "missing.bin")
        ' A missing part 3 must give only "No part?" and leave no bios file.
        Assert.Equal({"No part?"}, Boxes(AddressOf f.Button14.PerformClick))
        Assert.False(File.Exists(f.nametb.Text))
        f.part3tb.Text = part3
        Assert.Equal({"Bios file created!"}, Boxes(AddressOf f.Button14.PerformClick))
        Assert.Equal(bios.ToArray(), File.ReadAllBytes(f.nametb.Text))
        f.Close()
        Assert.False(File.Exists(f.copyfile))
    End Sub
End Class
