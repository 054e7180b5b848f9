' Stand-in for the packer Gibbed.Duels.Pack.exe, which can't be had here. It takes only what
' Form1 hands it, "-c <folder> <file>", and packs the folder's files and subfolders into that
' one file as a zip archive.
Module Program

    Function Main(args As String()) As Integer
        If args.Length <> 3 OrElse args(0) <> "-c" Then
            Console.Error.WriteLine("Usage: Gibbed.Duels.Pack -c <folder> <file>")
            Return 1
        End If
        If Not IO.Directory.Exists(args(1)) Then
            Console.Error.WriteLine("Folder not found: " & args(1))
            Return 1
        End If
        ' An older file of that name is replaced.
        If IO.File.Exists(args(2)) Then
            IO.File.Delete(args(2))
        End If
        IO.Compression.ZipFile.CreateFromDirectory(args(1), args(2))
        Return 0
    End Function
End Module
