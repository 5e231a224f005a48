Imports System.IO.Compression


Namespace Utility


''' <summary>
''' Shared helpers that turn text into GZip-compressed Base64 and back. Both directions must use the
''' same encoding for the text to round-trip.
''' </summary>
public class Compression


	''' <summary>
	''' Compress using byte array input
	''' </summary>
	''' <param name="stringToCompress">byte array to compress</param>
	''' <param name="encoding">text encoding to use when turning input array to string</param>
    ''' <returns>A Base64 <see cref="System.String"/></returns>
	Public Shared Function CompressToBase64String(ByVal stringToCompress() As Byte, ByVal encoding As Text.Encoding) As String
		If stringToCompress Is Nothing Then
			Return String.Empty
		End If

		' Unlike the string overload, Nothing is not replaced with Unicode here, so encoding must
		' be supplied.
		Dim str As String = encoding.GetString(stringToCompress)
		Return CompressToBase64String(str, encoding)
	End Function


	''' <summary>
    ''' Compress the string using GZip
    ''' </summary>
    ''' <param name="stringToCompress">The string to compress. Uses Unicode encoding</param>
    ''' <returns>A Base64 <see cref="System.String"/></returns>
	Public Shared Function CompressToBase64String(ByVal stringToCompress As String, ByVal encoding As Text.Encoding) As String
        If String.IsNullOrEmpty(stringToCompress) Then
            Return String.Empty
        End If
		If encoding Is Nothing Then
			encoding = Text.Encoding.Unicode
		End If

        Dim compressed() As Byte = Compress(stringToCompress, encoding)
        Dim base64 As String = Convert.ToBase64String(compressed)

        Return base64
    End Function


    ''' <summary>
    ''' Helper method to de-compress string data
    ''' </summary>
    ''' <param name="compressedBase64String">The Base64 String to de-compress</param>
    ''' <param name="encoding">The text encoding. Unicode works best</param>
    Public Shared Function DeCompressFromBase64String(ByVal compressedBase64String As String, ByVal encoding As Text.Encoding) As String
        If String.IsNullOrEmpty(compressedBase64String) Then
            Return String.Empty
        End If

        ' Throws FormatException if the text is not valid Base64.
        Dim decomp() As Byte = Convert.FromBase64String(compressedBase64String)
        Dim str As String = DeCompress(decomp, encoding)

        Return str
    End Function


    ''' <summary>
    ''' Compress a string
    ''' </summary>
    ''' <param name="stringToCompress">The string to Compress</param>
    ''' <returns>A System.Byte() compressed array</returns>
    Public Shared Function Compress(ByVal stringToCompress As String, ByVal encoding As Text.Encoding) As Byte()
        If String.IsNullOrEmpty(stringToCompress) Then
            Return Nothing
        End If
		If encoding Is Nothing Then
			encoding = Text.Encoding.Unicode
		End If

        Dim enc() As Byte = encoding.GetBytes(stringToCompress)
        Dim gzMS As New IO.MemoryStream

        ' The GZipStream must be disposed before ToArray so the GZip footer is written. ToArray
        ' still works after the MemoryStream is closed.
        Using gzs As New GZipStream(gzMS, CompressionMode.Compress)
            gzs.Write(enc, 0, enc.Length)
        End Using

        Return gzMS.ToArray
    End Function


    ''' <summary>
    ''' De-compress a string
    ''' </summary>
    ''' <param name="compressedString">The compressed string to de-compress</param>
    ''' <param name="encoding">The text encoding. Unicode works best</param>
    ''' <returns>A System.String with the original string</returns>
	Public Shared Function DeCompress(ByVal compressedString() As Byte, ByVal encoding As Text.Encoding) As String
		' Nothing gives Nothing here, whereas DeCompressFromBase64String gives an empty string for
		' empty input.
		If compressedString Is Nothing Then
			Return Nothing
		End If

		Using gzMS As New IO.MemoryStream(compressedString)
			Using gzs As New GZipStream(gzMS, CompressionMode.Decompress)
				' Nothing falls back to Unicode, matching the compress default; otherwise the caller
				' must pass the encoding used to compress.
				If encoding Is Nothing Then
					encoding = Text.Encoding.Unicode
				End If
				Using rdr As New IO.StreamReader(gzs, encoding)
					Dim outStr As String = rdr.ReadToEnd()
					Return outStr
				End Using
			End Using
		End Using
	End Function


End Class
End Namespace
