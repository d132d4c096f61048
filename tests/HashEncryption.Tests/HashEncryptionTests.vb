Imports HashEncryption_Namespace

Public Class Convert2ByteArrayTests

    ' The login and the user screen store BitConverter.ToString of this hash as the password.
    <Fact>
    Public Sub Convert2ByteArray_IsMd5OfTheStringBytes()
        Dim hash = New HashEncryption().Convert2ByteArray("geheim")
        Assert.Equal("E8-63-6E-A0-13-E6-82-FA-F6-1F-56-CE-1C-B1-AB-5C", BitConverter.ToString(hash))
        ' a character above 255 (the euro sign) hashes the string's UTF-8 bytes
        hash = New HashEncryption().Convert2ByteArray("Kennwort" & ChrW(&H20AC))
        Assert.Equal("67-6E-39-8A-40-D5-B5-41-80-76-59-38-09-70-3E-72", BitConverter.ToString(hash))
    End Sub

End Class
