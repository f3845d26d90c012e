Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' The .caltetro file format and the registration file: a DataSet or DataTable written as XML with
''' its schema, encrypted with AES under a key derived from the password, and kept as Base64 text.
''' </summary>
Module DsetProtect
    ''' <summary>
    ''' The salt is fixed, so a password always derives the same key and IV, which lets Crypt
    ''' decrypt what it encrypted.
    ''' </summary>
    Private ReadOnly Salt As Byte() = System.Text.Encoding.UTF8.GetBytes("DsetProtect")

    Private Function Crypt(ByVal Data As Byte(), ByVal Password As String, ByVal Encrypt As Boolean) As Byte()
        ' Derives 48 bytes with 1000 PBKDF2 rounds. Successive GetBytes calls continue one stream,
        ' so the first 32 bytes form the AES-256 key and the next 16 form the IV. The whole buffer
        ' goes through one final block, using AesManaged's default CBC mode and PKCS7 padding.
        Using Key As New Rfc2898DeriveBytes(Password, Salt, 1000), Aes As New AesManaged
            Aes.Key = Key.GetBytes(32)
            Aes.IV = Key.GetBytes(16)
            Dim Transform As ICryptoTransform = If(Encrypt, Aes.CreateEncryptor(), Aes.CreateDecryptor())
            Return Transform.TransformFinalBlock(Data, 0, Data.Length)
        End Using
    End Function

    Private Function Protect(ByVal Xml As String, ByVal Password As String) As String
        Return Convert.ToBase64String(Crypt(System.Text.Encoding.UTF8.GetBytes(Xml), Password, True))
    End Function

    Private Function Unprotect(ByVal Text As String, ByVal Password As String) As StringReader
        ' Reverses Protect step by step: Base64 to bytes, then decryption, then UTF-8 to text,
        ' returned as a reader for ReadXml.
        Return New StringReader(System.Text.Encoding.UTF8.GetString(Crypt(Convert.FromBase64String(Text), Password, False)))
    End Function

    Public Function Serialize(ByVal DSet As DataSet, ByVal Password As String) As String
        Dim SW As New StringWriter
        ' The schema is written with the data, so Deserialize's ReadSchema rebuilds the column
        ' types and not just strings.
        DSet.WriteXml(SW, XmlWriteMode.WriteSchema)
        Return Protect(SW.ToString, Password)
    End Function

    Public Function Deserialize(ByVal Text As String, ByVal Password As String) As DataSet
        Dim DSet As New DataSet
        DSet.ReadXml(Unprotect(Text, Password), XmlReadMode.ReadSchema)
        Return DSet
    End Function

    Public Function SerializeDataTable(ByVal DT As DataTable, ByVal Password As String) As String
        Dim SW As New StringWriter
        DT.WriteXml(SW, XmlWriteMode.WriteSchema)
        Return Protect(SW.ToString, Password)
    End Function

    Public Function DeserializeDataTable(ByVal Text As String, ByVal Password As String) As DataTable
        Dim DT As New DataTable
        DT.ReadXml(Unprotect(Text, Password))
        Return DT
    End Function

    Public Function Open_XML_File(ByVal FilePath As String, ByVal Password As String) As DataSet
        ' The file holds the Base64 text that Serialize produced.
        Return Deserialize(ReadFromFile(FilePath), Password)
    End Function

    Public Sub Save_XML_File(ByVal FilePath As String, ByVal DSet As DataSet, ByVal SchemaPath As String, ByVal Password As String)
        WriteToFile(FilePath, Serialize(DSet, Password))
    End Sub

    Public Sub WriteToFile(ByVal FilePath As String, ByVal Text As String)
        ' Creates any missing folders on the path first and leaves existing ones as they are.
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(FilePath.Replace("\", "/"))))
        File.WriteAllText(FilePath, Text)
    End Sub

    Public Function ReadFromFile(ByVal FilePath As String) As String
        Return File.ReadAllText(FilePath)
    End Function
End Module
