Public Class X2LiteGuiTests
    Inherits FormTest

    <Fact>
    Public Sub FirstStartWithoutX2cableDisablesCableJobsAndOpensCompact()
        Dim f As New x2litegui.Form1
        Dim titles = Boxes(AddressOf f.Show)
        Assert.Equal({"No x2cable.exe", "First start?"}, titles)
        For Each c As Control In {f.TextBox1, f.TextBox2, f.Button1, f.Button2, f.Button3, f.Button4, f.Button5, f.Button6}
            Assert.False(c.Enabled, c.Name)
        Next
        Assert.Equal("First start", File.ReadAllText("setup.ini"))
        Assert.Equal(169, f.Height)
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
        Assert.Equal("Sized = 1", File.ReadAllText("setup.ini"))
        Dim g As New x2litegui.Form1
        Assert.Equal({"No x2cable.exe"}, Boxes(AddressOf g.Show))
        Assert.Equal(377, g.Height)
        g.Close()
    End Sub

    <Fact>
    Public Sub StartsAgainAfterAFirstStartThatNeverClosed()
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
End Class
