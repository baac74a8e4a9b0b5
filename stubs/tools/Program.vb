' Stand-in for the outside programs the program starts (dtstat, rsviewer, stsviewer, excel,
' notepad): copied under each of those names. The statistics (.sts) and replication set (.db)
' formats are the product's own and unknown here, so their rows are taken as text.
'   -p -f IN -s OUT / -p -f IN -st OUT   writes OUT from IN as UTF-16 lines, each ended by a comma
'   /e IN OUT                            writes OUT from IN
'   anything else                        reports the file it was asked to show
' Each call is also noted, as its name and arguments, in the file that STANDIN_LOG names, if set.
Imports System.Text

Module Program

    Function Main(ByVal args As String()) As Integer
        Dim strName As String = Path.GetFileNameWithoutExtension(Environment.GetCommandLineArgs()(0))
        Try
            Dim strLog As String = Environment.GetEnvironmentVariable("STANDIN_LOG")
            If Not String.IsNullOrEmpty(strLog) Then Note(strLog, strName & " " & String.Join(" ", args))
            If args.Length = 5 AndAlso args(0) = "-p" AndAlso args(1) = "-f" AndAlso (args(3) = "-s" OrElse args(3) = "-st") Then
                File.WriteAllLines(args(4), File.ReadAllLines(args(2)).Select(Function(l) l.TrimEnd(","c) & ","), Encoding.Unicode)
            ElseIf args.Length = 3 AndAlso LCase(args(0)) = "/e" Then
                File.WriteAllLines(args(2), File.ReadAllLines(args(1)))
            Else
                Console.WriteLine(strName & ": asked to show " & If(args.Length = 0, "(no file)", String.Join(" ", args)))
            End If
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(strName & ": " & ex.Message)
            Return 1
        End Try
    End Function

    ' Two stand-ins started together may note at once: whoever creates the lock file writes, the
    ' other waits its turn.
    Private Sub Note(ByVal strLog As String, ByVal strLine As String)
        For intTry As Integer = 1 To 100
            Try
                Using lck As New FileStream(strLog & ".lock", FileMode.CreateNew, FileAccess.Write, FileShare.None, 1, FileOptions.DeleteOnClose)
                    File.AppendAllText(strLog, strLine & Environment.NewLine)
                End Using
                Return
            Catch ex As IOException
                Threading.Thread.Sleep(50)
            End Try
        Next
    End Sub

End Module
