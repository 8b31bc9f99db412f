' Stands in for mrcdu, the outside compressor that frmBackupRestore starts from the exe folder
' (Shell, waiting for it). It knows the two command forms the program sends, compressing for real
' into a zip archive:
'   mrcdu a -mN "archive" "file"     adds the file to a new archive (N: 1 low .. 4 highest)
'   mrcdu e "archive" -y -o"folder"  extracts every file of the archive into the folder, overwriting
' The exit code is 0 on success, 2 on an error (told on the error output), 7 on a wrong command line.
Module Program

    Function Main(ByVal pArguments() As String) As Integer
        Try
            If pArguments.Length = 4 AndAlso pArguments(0) = "a" AndAlso pArguments(1).StartsWith("-m") Then
                Add(pArguments(2), pArguments(3), pArguments(1).Substring(2))
                Return 0
            End If
            If pArguments.Length = 4 AndAlso pArguments(0) = "e" AndAlso pArguments(2) = "-y" AndAlso pArguments(3).StartsWith("-o") Then
                Extract(pArguments(1), pArguments(3).Substring(2))
                Return 0
            End If
            Console.Error.WriteLine("usage: mrcdu a -mN ""archive"" ""file"" | mrcdu e ""archive"" -y -o""folder""")
            Return 7
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 2
        End Try
    End Function

    ''' <summary>
    ''' The archive is written anew (the program hands an empty temp file); level 1 is the fast one.
    ''' </summary>
    Private Sub Add(ByVal pArchive As String, ByVal pFile As String, ByVal pLevel As String)
        Dim lLevel As CompressionLevel = If(pLevel = "1", CompressionLevel.Fastest, CompressionLevel.Optimal)
        Using lStream As New FileStream(pArchive, FileMode.Create), lArchive As New ZipArchive(lStream, ZipArchiveMode.Create)
            Using lSource As FileStream = File.OpenRead(pFile), lEntry As Stream = lArchive.CreateEntry(Path.GetFileName(pFile), lLevel).Open()
                lSource.CopyTo(lEntry)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Files land in the folder itself, without the folders they were stored under.
    ''' </summary>
    Private Sub Extract(ByVal pArchive As String, ByVal pFolder As String)
        Directory.CreateDirectory(pFolder)
        Using lArchive As ZipArchive = ZipFile.OpenRead(pArchive)
            For Each lEntry As ZipArchiveEntry In lArchive.Entries
                If lEntry.Name <> "" Then lEntry.ExtractToFile(Path.Combine(pFolder, lEntry.Name), True)
            Next
        End Using
    End Sub

End Module
