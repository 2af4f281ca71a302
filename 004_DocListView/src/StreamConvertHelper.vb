Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Text
Imports System.IO
Public Class StreamConvertHelper

    Public Shared Function BytesToImage(imagebytes() As Byte) As Image

        ' The stream must stay open for the lifetime of the returned image.
        Dim ms As New MemoryStream(imagebytes)
        Return Image.FromStream(ms)

    End Function

    Public Shared Function ImageToBytes(img As Image, _
                                        fmt As ImageFormat) As Byte()
        ' Save the image to a stream, encoding it in the requested format.
        Dim ms As New System.IO.MemoryStream()
        Dim bm As Bitmap = Nothing
        Try
            bm = New Bitmap(img)
            bm.Save(ms, fmt)
            ' ToArray returns only the bytes written to the stream, which is exactly the
            ' encoded image.
            Return ms.ToArray()
        Catch ex As Exception
            MsgBox("Could not save the image")
            Return Nothing
        Finally
            If bm IsNot Nothing Then
                bm.Dispose()
                bm = Nothing
            End If
            ms.Dispose()
            ms = Nothing
        End Try
    End Function

    ' Write all bytes to a file
    Public Shared Function BytesToFile(attBytes() As Byte, ByVal path As String) As Boolean
        Try
            File.WriteAllBytes(path, attBytes)
            Return True
        Catch ex As Exception
            ' Any I/O or path error comes back as False, not an exception.
            Return False
        End Try
    End Function

    ' Read all bytes of file
    Public Shared Function FileToBytes(ByVal path As String) As Byte()
        Try
            ' Read the file contents into a byte array.
            Dim toRead As Byte() = File.ReadAllBytes(path)
            Return toRead

        Catch ex As Exception
            ' A missing or unreadable file gives Nothing, not an exception.
            Return Nothing
        End Try
    End Function

End Class
