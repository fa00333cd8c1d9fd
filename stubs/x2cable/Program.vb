' Stand-in for x2cable.exe, the cable programmer of the bios chip. The chip's 1024 KB flash is the
' file chip.bin beside this program; erased, every byte is FF.
Module Program
    Const ChipSize As Integer = 1024 * 1024

    Function Main(ByVal args As String()) As Integer
        Dim chip As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "chip.bin")
        If Not File.Exists(chip) Then File.WriteAllBytes(chip, Blank())
        Select Case If(args.Length > 0, args(0), "")
            Case "w"
                Dim image As Byte() = File.ReadAllBytes(args(1))
                Dim data As Byte() = Blank()
                Array.Copy(image, data, Math.Min(image.Length, ChipSize))
                File.WriteAllBytes(chip, data)
                Console.WriteLine("Flashed " & args(1) & " to the chip.")
            Case "r"
                File.Copy(chip, args(1), True)
                Console.WriteLine("Read the chip to " & args(1) & ".")
            Case "e"
                File.WriteAllBytes(chip, Blank())
                Console.WriteLine("Erased the chip.")
            Case "i"
                Console.WriteLine("Manufacturer ID: BF, Device ID: 5B")
            Case Else
                Console.WriteLine("Usage: x2cable w FILE | r FILE | e | i")
                Return 1
        End Select
        Return 0
    End Function

    Private Function Blank() As Byte()
        Dim data(ChipSize - 1) As Byte
        For i As Integer = 0 To ChipSize - 1
            data(i) = &HFF
        Next
        Return data
    End Function
End Module
