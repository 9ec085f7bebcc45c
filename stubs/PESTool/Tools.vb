' Stand-in for the outside PESTool library, which cannot be had: only the two members that the
' program calls. A file is a 16-byte header, then for each subfile a 16-byte header (00 01 01
' "WESYS", packed size, unpacked size, both UInt32 little-endian) and its zlib-packed bytes.
Imports System.IO
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams

Public Class Tools
    Public Function splitmultizlibfile(stream As Stream) As MemoryStream()
        Dim reader As New BinaryReader(stream)
        Dim subfiles As New List(Of MemoryStream)
        ' The file header's values are not relied on: the caller stamps its own after each save.
        stream.Seek(16, SeekOrigin.Begin)
        Do While stream.Length - stream.Position >= 16
            reader.ReadBytes(8)
            Dim packedsize As Integer = reader.ReadUInt32
            Dim unpacked As New MemoryStream(CInt(reader.ReadUInt32))
            Using inflater As New InflaterInputStream(New MemoryStream(reader.ReadBytes(packedsize)))
                inflater.CopyTo(unpacked)
            End Using
            unpacked.Position = 0
            subfiles.Add(unpacked)
        Loop
        Return subfiles.ToArray
    End Function

    Public Sub savemultiWESYS(subfiles As MemoryStream(), fileName As String)
        Using writer As New BinaryWriter(New FileStream(fileName, FileMode.Open))
            ' The first 16 bytes are left for the header that the caller writes next.
            writer.Seek(16, SeekOrigin.Begin)
            For Each subfile As MemoryStream In subfiles
                Dim packed As New MemoryStream
                Using deflater As New DeflaterOutputStream(packed)
                    deflater.Write(subfile.ToArray, 0, CInt(subfile.Length))
                End Using
                writer.Write(New Byte() {&H0, &H1, &H1, &H57, &H45, &H53, &H59, &H53})
                writer.Write(CUInt(packed.ToArray.Length))
                writer.Write(CUInt(subfile.Length))
                writer.Write(packed.ToArray)
            Next
        End Using
    End Sub
End Class
