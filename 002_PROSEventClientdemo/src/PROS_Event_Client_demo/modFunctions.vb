Namespace PROS_Event_Client_demo
Module modFunctions

    Friend Enum UserTypes
        NormalUser = 0
        FunctionCards = 2
    End Enum
    ''' <summary>
    ''' Converts an array of bytes into an Image Object
    ''' </summary>
    ''' <param name="imgData">The byte array containing the image to convert</param>
    ''' <returns>An image or nothing if the conversion fails</returns>
    Friend Function fnImageFromBytes(imgData As Byte()) As Image
        Try
            If IsNothing(imgData) OrElse imgData.Length = 0 Then
                Return Nothing
            End If

            ' The stream is left open because the image keeps reading from it while it lives.
            Dim ms As New IO.MemoryStream(imgData)
            Return Image.FromStream(ms)
        Catch ex As Exception
            ' Invalid image data returns Nothing rather than raising an error.
            Return Nothing
        End Try
    End Function

End Module
End Namespace
