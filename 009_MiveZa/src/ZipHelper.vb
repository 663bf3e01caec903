' Converts text to and from a compact Base64 form. UTF-8 bytes are deflated at level 9 with
' SharpZipLib and then Base64-encoded, and decompression undoes each step in reverse order, so
' DescomprimirString gives back the input of ComprimirString.
Imports System.IO
Imports System.Text
Imports ICSharpCode.SharpZipLib.Zip.Compression
Imports ICSharpCode.SharpZipLib.Zip.Compression.Streams

Public Class ZipHelper
  Public Shared Function ComprimirString(ByVal inputString As String) As String
    Try
      Dim inputBytes As Byte() = Encoding.UTF8.GetBytes(inputString)
      Using compressedStream As New MemoryStream()
        Dim deflater As New Deflater(9)
        Using deflateStream As New DeflaterOutputStream(compressedStream, deflater)
          deflateStream.Write(inputBytes, 0, inputBytes.Length)
          deflateStream.Finish()
        End Using
        ' MemoryStream.ToArray still works after the stream is closed, so reading the buffer after
        ' the deflate stream is disposed is valid.
        Return Convert.ToBase64String(compressedStream.ToArray())
      End Using
    Catch ex As Exception
      ' The error is rethrown as a plain Exception carrying only the original message, so callers
      ' lose the inner type and stack trace.
      Throw New Exception("Error al comprimir el string: " & ex.Message)
    End Try
  End Function

  Public Shared Function DescomprimirString(ByVal compressedBase64String As String) As String
    Try
      ' Bad Base64 or corrupt compressed data ends up in the catch below.
      Dim compressedBytes As Byte() = Convert.FromBase64String(compressedBase64String)
      Using compressedStream As New MemoryStream(compressedBytes)
        Using inflaterStream As New InflaterInputStream(compressedStream)
          Using decompressedStream As New MemoryStream()
            inflaterStream.CopyTo(decompressedStream)
            Return Encoding.UTF8.GetString(decompressedStream.ToArray())
          End Using
        End Using
      End Using
    Catch ex As Exception
      Throw New Exception("Error al descomprimir el string: " & ex.Message)
    End Try
  End Function
End Class
