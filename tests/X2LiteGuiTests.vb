''' <summary>
''' Drives x2litegui's Form1 in FormTest's temp folder, where x2cable.exe and setup.ini decide how
''' it starts. The tests check the start-up boxes, the enabled controls, the heights and what
''' setup.ini holds after closing. Then they check the scripts and files left by the flash, read and
''' join buttons.
''' </summary>
Public Class X2LiteGuiTests
    Inherits FormTest

    ''' <summary>
    ''' A started Form1 with x2cable.exe beside it and the join panel open, that writes its scripts
    ''' in Dir.
    ''' </summary>
    Private Function Started() As x2litegui.Form1
        ' An empty x2cable.exe is enough to be found, and "Sized = 1" opens the join panel and
        ' skips the first-start question.
        File.WriteAllText("x2cable.exe", "")
        File.WriteAllText("setup.ini", "Sized = 1")
        Dim f As New x2litegui.Form1
        f.Show()
        f.flashfile = Path.Combine(Dir, "flash.bat")
        f.readfile = Path.Combine(Dir, "read.bat")
        f.copyfile = Path.Combine(Dir, "copy.bat")
        f.tempbin = Path.Combine(Dir, "tempbin.bat")
        Return f
    End Function

    Private Function NewFile(ByVal name As String, ByVal size As Integer) As String
        Dim data(size - 1) As Byte
        ' Seeding by the name's length makes the bytes repeatable, and names of different lengths
        ' get different bytes.
        Call New Random(name.Length).NextBytes(data)
        File.WriteAllBytes(Path.Combine(Dir, name), data)
        Return Path.Combine(Dir, name)
    End Function

    <Fact>
    Public Sub FirstStartWithoutX2cableDisablesCableJobsAndOpensCompact()
        Dim f As New x2litegui.Form1
        Dim titles = Boxes(AddressOf f.Show)
        ' With neither file present, the form warns about the cable, then asks about a first
        ' start, and records "First start".
        Assert.Equal({"No x2cable.exe", "First start?"}, titles)
        For Each c As Control In {f.TextBox1, f.TextBox2, f.Button1, f.Button2, f.Button3, f.Button4, f.Button5, f.Button6}
            Assert.False(c.Enabled, c.Name)
        Next
        Assert.Equal("First start", File.ReadAllText("setup.ini"))
        Assert.Equal(169, f.Height)
        ' At the compact height of 169, the join panel sits below the client area.
        Assert.True(f.GroupBox4.Top >= f.ClientSize.Height)
        f.Close()
    End Sub

    <Fact>
    Public Sub JoinPanelIsRememberedForTheNextStart()
        Dim f As New x2litegui.Form1
        Boxes(AddressOf f.Show)
        f.Button8.PerformClick()
        Assert.Equal(377, f.Height)
        Assert.True(f.Button14.Enabled)
        f.Close()
        ' Closing stores the open panel as "Sized = 1", so the next start opens at 377 and only
        ' warns about the cable.
        Assert.Equal("Sized = 1", File.ReadAllText("setup.ini"))
        Dim g As New x2litegui.Form1
        Assert.Equal({"No x2cable.exe"}, Boxes(AddressOf g.Show))
        Assert.Equal(377, g.Height)
        g.Close()
    End Sub

    <Fact>
    Public Sub StartsAgainAfterAFirstStartThatNeverClosed()
        ' A setup.ini still reading "First start" asks again, opens compact, and is rewritten as
        ' "Sized = 0" on closing.
        File.WriteAllText("setup.ini", "First start")
        File.WriteAllText("x2cable.exe", "")
        Dim f As New x2litegui.Form1
        Assert.Equal({"First start?"}, Boxes(AddressOf f.Show))
        Assert.Equal(169, f.Height)
        f.Close()
        Assert.Equal("Sized = 0", File.ReadAllText("setup.ini"))
    End Sub

    <Fact>
    Public Sub AboutOpensFromBothPrograms()
        Dim g As New x2litegui.Form1
        ' Boxes is needed here because, with no x2cable.exe in the folder, showing g opens modal
        ' boxes.
        Boxes(AddressOf g.Show)
        g.Button7.PerformClick()
        Dim f As New X2_Lite_Flasher.Form1
        f.Show()
        f.Button7.PerformClick()
        Dim abouts = Application.OpenForms.OfType(Of Form).Where(Function(x) x.Text = "About").ToList()
        Assert.Equal({GetType(x2litegui.about), GetType(X2_Lite_Flasher.about)}, abouts.Select(Function(x) x.GetType()))
        abouts.ForEach(Sub(x) x.Close())
        f.Close()
        g.Close()
    End Sub

    <Fact>
    Public Sub FlashNeedsAFileAndRepeatsA256KBBiosTo1024KB()
        Dim f = Started()
        Assert.Equal({"No file to flash?"}, Boxes(AddressOf f.Button1.PerformClick))
        f.TextBox1.Text = NewFile("full.bin", 1024 * 1024)
        Assert.Empty(Boxes(AddressOf f.Button1.PerformClick))
        Assert.Contains("x2cable.exe w """ & f.TextBox1.Text & """", File.ReadAllLines(f.flashfile))
        f.TextBox1.Text = NewFile("off.bin", 256 * 1024 + 1)
        ' 262145 bytes is one byte over 256 KB; the file is refused and no join script is written.
        Assert.Equal({"File is wrong size"}, Boxes(AddressOf f.Button1.PerformClick))
        Assert.False(File.Exists(f.tempbin))
        f.TextBox1.Text = NewFile("part.bin", 256 * 1024)
        Try
            ' A 256 KB part is joined four times (4 × 256 KB = 1024 KB) into temp.bin at the root,
            ' which the Finally removes even if the check fails.
            Assert.Equal({"Bios file created!"}, Boxes(AddressOf f.Button1.PerformClick))
        Finally
            File.Delete("/temp.bin")
        End Try
        Dim part As String = """" & f.TextBox1.Text & """"
        ' The expected lines keep the form's double spaces, and C:\temp.bin is flashed unquoted.
        Assert.Equal("copy /b  " & String.Join(" + ", {part, part, part, part}) & "  ""c:\temp.bin""", File.ReadAllLines(f.tempbin)(0))
        Assert.Contains("x2cable.exe w  C:\temp.bin", File.ReadAllLines(f.flashfile))
        f.Close()
    End Sub

    <Fact>
    Public Sub ReadNeedsANameAndWritesTheCableCall()
        Dim f = Started()
        Assert.Equal({"Read to null?"}, Boxes(AddressOf f.Button3.PerformClick))
        f.TextBox2.Text = "out.bin"
        Assert.Empty(Boxes(AddressOf f.Button3.PerformClick))
        Assert.Contains("x2cable.exe r ""out.bin""", File.ReadAllLines(f.readfile))
        f.Close()
    End Sub

    <Fact>
    Public Sub JoinChecksThePartsAndMakesTheBios()
        Dim f = Started()
        ' a.bin and bb.bin have name lengths 5 and 6, so NewFile seeds them differently; a second
        ' name of length 5 would repeat a.bin's bytes.
        Dim a As String = NewFile("a.bin", 256 * 1024), b As String = NewFile("bb.bin", 256 * 1024)
        Dim small As String = NewFile("small.bin", 100)
        f.nametb.Text = Path.Combine(Dir, "bios.bin")
        Dim join = Function(one As String, two As String, three As String, four As String)
                       f.Part1tb.Text = one
                       f.part2tb.Text = two
                       f.part3tb.Text = three
                       f.part4tb.Text = four
                       Return Boxes(AddressOf f.Button14.PerformClick)
                   End Function
        ' The later cases give parts 1 and 2 the same path, so they do not meet this box.
        Assert.Equal({"Part2 != Part1"}, join(a, b, a, a))
        Dim missing As String = Path.Combine(Dir, "missing.bin")
        Assert.Equal({"No Part 1?"}, join(missing, missing, a, a))
        Assert.Equal({"File is wrong size"}, join(small, small, a, a))
        ' Parts 3 and 4 may differ from parts 1 and 2; the bios is all four parts' bytes in order.
        Assert.Equal({"Bios file created!"}, join(a, a, b, b))
        Dim bios As Byte() = {a, a, b, b}.SelectMany(Function(p) File.ReadAllBytes(p)).ToArray()
        Assert.Equal(bios, File.ReadAllBytes(f.nametb.Text))
        f.Close()
    End Sub
End Class
