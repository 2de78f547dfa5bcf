Namespace nMivorioZip
    ''' <summary> Unpacks the GZip documents (docZip) of the NF-e distribution service. </summary>
    Public Class Decompress
        ''' <summary> The gzip-compressed bytes unpacked as UTF-8 text. </summary>
        Public Shared Function Unzip(ByVal dados As Byte()) As String
            Using entrada As New IO.MemoryStream(dados),
                  gzip As New IO.Compression.GZipStream(entrada, IO.Compression.CompressionMode.Decompress),
                  leitor As New IO.StreamReader(gzip, System.Text.Encoding.UTF8)
                Return leitor.ReadToEnd()
            End Using
        End Function
    End Class
End Namespace
