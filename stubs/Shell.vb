' Stand-in, for Linux under Mono, of the one member of Visual Basic's run-time library that the
' programs' jobs need and that fails here: Shell on a .bat file. Mono cannot start a Windows batch
' file, so its lines are carried out here as cmd would. Compiled into both programs only where the
' OS is not Windows; being in the program's own namespace, it is found before Interaction.Shell.
Module BatchShell
    Public Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.MinimizedFocus, Optional ByVal Wait As Boolean = False, Optional ByVal Timeout As Integer = -1) As Integer
        If Not PathName.EndsWith(".bat", StringComparison.OrdinalIgnoreCase) Then
            ' Mono's Shell looks for a relative name only on the search path; Windows also looks
            ' in the current folder.
            If System.IO.File.Exists(PathName) Then PathName = System.IO.Path.GetFullPath(PathName)
            Return Interaction.Shell(PathName, Style, Wait, Timeout)
        End If
        Dim lines As String() = System.IO.File.ReadAllLines(PathName)
        If Wait Then
            RunBatch(lines)
        Else
            Dim t As New System.Threading.Thread(Sub() RunBatch(lines))
            t.IsBackground = True
            t.Start()
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Carries out the lines one after another; a line that fails prints its error and the rest go on.
    ''' </summary>
    Private Sub RunBatch(ByVal lines As String())
        Dim dir As String = Environment.CurrentDirectory
        For Each line As String In lines
            Try
                Dim args As List(Of String) = SplitArgs(line)
                If args.Count = 0 OrElse line.Trim().ToLower() = "@echo off" Then Continue For
                Select Case args(0).ToLower()
                    Case "cd"
                        dir = System.IO.Path.Combine(dir, args(1))
                    Case "copy"
                        ' copy /b "a" + "b" + ... "dest": dest is the parts' bytes one after another.
                        Using dest As New System.IO.FileStream(System.IO.Path.Combine(dir, args(args.Count - 1)), System.IO.FileMode.Create)
                            For Each part As String In args.GetRange(2, args.Count - 3)
                                If part = "+" Then Continue For
                                Dim bytes As Byte() = System.IO.File.ReadAllBytes(System.IO.Path.Combine(dir, part))
                                dest.Write(bytes, 0, bytes.Length)
                            Next
                        End Using
                    Case "pause"
                        Console.WriteLine("Press any key to continue . . .")
                        Console.ReadLine()
                    Case Else
                        Dim program As String = System.IO.Path.Combine(dir, args(0))
                        If Not System.IO.File.Exists(program) Then program = args(0)
                        Dim quoted As IEnumerable(Of String) = args.Skip(1).Select(Function(a) """" & a & """")
                        Dim info As New System.Diagnostics.ProcessStartInfo(program, String.Join(" ", quoted))
                        info.UseShellExecute = False
                        info.WorkingDirectory = dir
                        System.Diagnostics.Process.Start(info).WaitForExit()
                End Select
            Catch ex As Exception
                Console.WriteLine(ex.Message)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Splits a line as cmd reads it: %% is %, double quotes group an argument, and in each
    ''' argument a drive letter is dropped and backslashes become slashes.
    ''' </summary>
    Private Function SplitArgs(ByVal line As String) As List(Of String)
        Dim args As New List(Of String)
        Dim current As New System.Text.StringBuilder
        Dim quoted As Boolean = False
        Dim started As Boolean = False
        For Each c As Char In line.Replace("%%", "%") & " "
            If c = """"c Then
                quoted = Not quoted
                started = True
            ElseIf Char.IsWhiteSpace(c) AndAlso Not quoted Then
                If started Then
                    Dim arg As String = current.ToString()
                    If arg.Length >= 2 AndAlso arg(1) = ":"c AndAlso Char.IsLetter(arg(0)) Then arg = arg.Substring(2)
                    args.Add(arg.Replace("\", "/"))
                End If
                current.Clear()
                started = False
            Else
                current.Append(c)
                started = True
            End If
        Next
        Return args
    End Function
End Module
