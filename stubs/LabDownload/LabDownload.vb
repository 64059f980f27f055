' Stands in for a pathology lab's download program: the outside program that the results
' download (Downloaders.Process) starts for each lab, which collects the practice's waiting result
' files from the lab and saves them into the download folder that the library watches. The labs'
' programs and servers can't be had here; the lab's side is a folder of waiting files.
'
' LabDownload <lab outbox folder> <download folder>
' Moves every waiting file of the outbox into the download folder (a file collected once is gone
' from the outbox), prints how many it collected and ends its session. Exit code 0, or 1 when a
' folder is missing.
Module LabDownload

    Function Main(ByVal args As String()) As Integer
        If args.Length < 2 OrElse Not Directory.Exists(args(0)) OrElse Not Directory.Exists(args(1)) Then
            Console.Error.WriteLine("usage: LabDownload <lab outbox folder> <download folder>")
            Return 1
        End If
        Dim n As Integer = 0
        For Each f As String In Directory.GetFiles(args(0))
            Dim target As String = Path.Combine(args(1), Path.GetFileName(f))
            ' Written in place rather than moved, so the download folder sees the file arrive.
            File.WriteAllBytes(target, File.ReadAllBytes(f))
            File.Delete(f)
            n += 1
        Next
        Console.WriteLine(n & " result file(s) collected")
        ' Like the labs' programs, it closes its session before it exits; the library stops
        ' watching the download folder as soon as the program has ended.
        Threading.Thread.Sleep(1000)
        Return 0
    End Function

End Module
