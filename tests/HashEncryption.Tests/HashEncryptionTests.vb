Imports HashEncryption_Namespace

Public Class Convert2ByteArrayTests

    ' The login and the user screen store BitConverter.ToString of this hash as the password.
    <Fact>
    Public Sub Convert2ByteArray_IsMd5OfTheStringBytes()
        Dim hash = New HashEncryption().Convert2ByteArray("geheim")
        Assert.Equal("E8-63-6E-A0-13-E6-82-FA-F6-1F-56-CE-1C-B1-AB-5C", BitConverter.ToString(hash))
    End Sub

End Class
