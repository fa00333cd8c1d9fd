' Stand-in for x2bm.exe, the separate bios manager that X2LiteFlasher's X2BM button starts.
Module Program
    Sub Main()
        Console.WriteLine("x2bm started.")
    End Sub
End Module
