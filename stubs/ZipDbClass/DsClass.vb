' Stand-in for the outside library ZipDbClass (DsClass): a DataSet serialized with
' BinaryFormatter and gzipped, file MD5 and file bytes.

Namespace ZipDbClass

    ''' <summary>
    ''' Packs a DataSet as BinaryFormatter output inside gzip and reverses that; also reads a file's
    ''' bytes and its MD5 as dash-free uppercase hex.
    ''' </summary>
    Public Class DsClass
        ''' <summary>the DataSet serialized with BinaryFormatter and gzipped</summary>
        Public Shared Function ZipDataSet(ByVal dSet As DataSet) As Byte()
            Using mZip As New IO.MemoryStream
                Using gZip As New IO.Compression.GZipStream(mZip, IO.Compression.CompressionMode.Compress)
                    Dim bFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                    bFormatter.Serialize(gZip, dSet)
                End Using
                Return mZip.ToArray
            End Using
        End Function

        ''' <summary>the reverse of ZipDataSet</summary>
        Public Shared Function UnZipDataSet(ByVal bZip As Byte()) As DataSet
            Using gZip As New IO.Compression.GZipStream(New IO.MemoryStream(bZip), IO.Compression.CompressionMode.Decompress)
                Dim bFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Return CType(bFormatter.Deserialize(gZip), DataSet)
            End Using
        End Function

        Public Shared Function getMd5FromFile(ByVal sFile As String) As String
            Using mMd5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create
                Return BitConverter.ToString(mMd5.ComputeHash(IO.File.ReadAllBytes(sFile))).Replace("-", "")
            End Using
        End Function

        Public Shared Function FileToByte(ByVal sFile As String) As Byte()
            Return IO.File.ReadAllBytes(sFile)
        End Function
    End Class
End Namespace
