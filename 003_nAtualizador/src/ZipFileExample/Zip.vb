Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Namespace ZipFileExample
Class Zip
    ''' <summary>
    ''' ExtractAll: Function to extract all files from a zip archive.
    ''' </summary>
    ''' <param name="source">Path to the zip archive we want to extract.</param>
    ''' <param name="destination">Destination folder we want to extract to.</param>
    ''' <returns>Integer containing the number of files extracted.</returns>
    Public Shared Function ExtractAll(ByVal source As String, ByVal destination As String) As Integer

        Dim entry As ZipEntry
        Dim entryDir As String
        Dim entryFileName As String
        Dim entryFileDestination As String
        Dim entryFullPath As String
        Dim destinationRoot As String
        Dim NumberExtracted As Integer = 0
        Dim zipStream As ZipInputStream = Nothing

        Try

            zipStream = New ZipInputStream(File.OpenRead(source))

            ' Create destination folder if it doesn't exist
            If Not Directory.Exists(destination) Then
                Directory.CreateDirectory(destination)
            End If

            ' The trailing separator keeps the prefix check exact: for destination C:\app the root
            ' is C:\app\, so an entry resolving to C:\app2\x fails the test.
            destinationRoot = Path.GetFullPath(destination & Path.DirectorySeparatorChar)

            ' Extract each entry of the zip
            While (InlineAssignHelper(entry, zipStream.GetNextEntry()) IsNot Nothing)

                ' Skip entries that would resolve outside the destination folder
                entryFullPath = Path.GetFullPath(destination & Path.DirectorySeparatorChar & entry.Name)
                ' Windows paths ignore case. Entries that resolve outside the root (for example
                ' through ..) are skipped and not counted.
                If Not entryFullPath.StartsWith(destinationRoot, StringComparison.OrdinalIgnoreCase) Then
                    Continue While
                End If

                ' Remove filename from path
                entryDir = Path.GetDirectoryName(entry.Name)

                ' Get only the filename
                entryFileName = Path.GetFileName(entry.Name)

                ' Join Directory with project destination
                entryFileDestination = destination & Path.DirectorySeparatorChar & entryDir

                ' Create folder only for directories with files, if it doesn't exist
                If (entryDir.Length > 0) AndAlso Not Directory.Exists(entryFileDestination) Then
                    ' File.Create fails when the folder is missing, so subfolders must exist
                    ' before the write. Root-level entries rely on the folder created earlier.
                    Directory.CreateDirectory(entryFileDestination)
                End If

                ' Decompress file
                If Not entryFileName = String.Empty Then
                    ' This must run before the next GetNextEntry call, because the stream only
                    ' yields the current entry's data.
                    DecompressAndWriteFile(destination & Path.DirectorySeparatorChar & entry.Name, zipStream)
                    NumberExtracted += 1
                End If

            End While

            ' Directory entries have an empty file name, so only file entries are counted.
            Return NumberExtracted

        Catch ex As Exception
            Throw
        Finally
            If zipStream IsNot Nothing Then
                zipStream.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' DecompressAndWriteFile: Decompresses a file from a zip archive and 
    ''' writes it to the destination specified.
    ''' </summary>
    ''' <param name="destination">Destination for the decompressed file.</param>
    ''' <param name="source">A ZipInputStream object containing the current file
    ''' from a zip archive, advanced to the file that is set for decompression.</param>
    Private Shared Sub DecompressAndWriteFile(ByVal destination As String, ByVal source As ZipInputStream)
        Dim fileStream As FileStream = Nothing
        Dim size As Integer
        Const bufferSize As Integer = 2048
        Dim buffer As Byte() = New Byte(bufferSize - 1) {}

        Try

            ' An existing file at this path is overwritten.
            fileStream = File.Create(destination)

            Do
                ' Read returns 0 at the end of the current entry, not the whole archive.
                size = source.Read(buffer, 0, buffer.Length)
                If size > 0 Then
                    fileStream.Write(buffer, 0, size)
                Else
                    Exit Do
                End If
            Loop While True

        Catch ex As Exception
            Throw
        Finally
            If fileStream IsNot Nothing Then
                fileStream.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Lets the While condition assign the next entry and test it for Nothing in one expression.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function
End Class
End Namespace
