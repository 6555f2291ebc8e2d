Option Strict
Option Explicit

Imports System.Data
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml

Friend Module DataSetCrypt
    ''' <summary>
    ''' Serialises the whole DataSet as XML and encrypts it with Rijndael into the named file,
    ''' creating or overwriting it. DecryptReadXMLDS can read it back only when given the same key
    ''' bytes.
    ''' </summary>
    Public Sub EncryptWriteXMLDS(ByVal ds As DataSet, ByVal filename As String, ByRef keyBytes() As Byte)
        Dim xmlWriter As XmlTextWriter
        Dim rijnd As RijndaelManaged
        Dim cryptStream As CryptoStream

        Try
            xmlWriter = New XmlTextWriter(filename, System.Text.Encoding.UTF8)
            rijnd = New RijndaelManaged
            ' The same byte array supplies both the key and the initialisation vector. The
            ' encrypted bytes go straight into the writer's underlying file stream, not through
            ' the XmlTextWriter's own XML methods.
            cryptStream = New CryptoStream(xmlWriter.BaseStream, rijnd.CreateEncryptor(keyBytes, keyBytes), CryptoStreamMode.Write)
            ds.WriteXml(cryptStream)

        Catch ex As Exception
            ' Only the original exception's message survives here; its type and stack trace are
            ' dropped.
            Throw New Exception("An error occurred while saving the file. Details: " + ex.Message)

        Finally
            ' Closing the CryptoStream writes the final padded block and closes the file stream
            ' beneath it. Without this step the file would be left truncated and could not be
            ' decrypted.
            If Not IsNothing(cryptStream) Then cryptStream.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Decrypts the file using the key bytes, which also serve as the IV, and loads the resulting
    ''' XML into the caller's DataSet.
    ''' </summary>
    Public Sub DecryptReadXMLDS(ByRef ds As DataSet, ByVal filePath As String, ByRef encKey() As Byte)
        Dim fStream As FileStream
        Dim readr As StreamReader
        Dim rijnd As RijndaelManaged
        Dim cryptStream As CryptoStream

        Try
            fStream = New FileStream(filePath, FileMode.Open, FileAccess.Read)
            readr = New StreamReader(fStream)

            rijnd = New RijndaelManaged
            cryptStream = New CryptoStream(fStream, rijnd.CreateDecryptor(encKey, encKey), CryptoStreamMode.Read)

            ds.ReadXml(cryptStream)

        Catch ex As CryptographicException
            ' A wrong key usually shows up here as a padding failure when the last block is
            ' decrypted.
            Throw New Exception("Cannot decrypt the file. Did you enter the correct password for decryption? Try opening it again and ensure you use the correct password. If you forgot the password, the data is lost. If you know you are entering the correct password, the file may be corrupt or not a valid XSPWD formatted file.")

        Catch ex As CryptographicUnexpectedOperationException
            Throw New Exception("Cannot decrypt the file. Did you enter the correct password for decryption? Try opening it again and ensure you use the correct password. If you forgot the password, the data is lost. If you know you are entering the correct password, the file may be corrupt or not a valid XSPWD formatted file.")

        Catch ex As XmlException
            ' Reached when decryption produces bytes that are not well-formed XML, which a wrong
            ' key can also cause.
            Throw New Exception("Cannot parse the file. Did you enter the correct password for decryption? Try opening it again and ensure you use the correct password. If you forgot the password, the data is lost. If you know you are entering the correct password, the file may be corrupt or not a valid XSPWD formatted file.")

        Catch ex As FileNotFoundException
            Throw New Exception("The specified file cannot be found.")

        Catch ex As DirectoryNotFoundException
            Throw New Exception("The specified file cannot be found.")

        Catch ex As FileLoadException
            Throw New Exception("The specified file could not be opened. Details: " + ex.Message)

        Catch ex As Exception
            Throw New Exception("An error occurred while opening the specified file. Details: " + ex.Message)

        Finally
            ' Closing the reader also closes fStream, so the second Close call that follows does
            ' no harm.
            If Not IsNothing(readr) Then Call readr.Close()
            If Not IsNothing(fStream) Then Call fStream.Close()
        End Try

    End Sub

End Module
