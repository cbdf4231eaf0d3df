Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text

Public Class SignRateSettings

    Public Shared Function WriteSettingValueEncrypted(ByVal key As String, ByVal dataValue As String) As Boolean
        Return WriteSettingValue(key, EncryptString128Bit(dataValue, "CRAB"))
    End Function
    Public Shared Function WriteSettingValue(ByVal key As String, ByVal dataValue As String) As Boolean
        'Create an xmldocument object that defers to a settings file
        Dim xmlDoc As New XmlDocument()
        Dim asmLocation As String = Assembly.GetExecutingAssembly().Location
        asmLocation = String.Format("{0}\SignRate.exe.config", System.IO.Path.GetDirectoryName(asmLocation))
        Dim fileInfoAppConfig As New FileInfo(asmLocation)
        xmlDoc.Load(fileInfoAppConfig.FullName)

        'Loop through the xml structure and find the desired key to update
        For Each oNode As XmlNode In xmlDoc("configuration")("appSettings")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = key Then
                    oNode.Attributes.GetNamedItem("value").Value = dataValue
                End If
            End If
        Next

        xmlDoc.Save(fileInfoAppConfig.FullName)
    End Function
    Public Shared Function ReadSettingValueDecrypted(ByVal key As String, ByVal defaultValue As String) As String
        Return DecryptString128Bit(ReadSettingValue(key, defaultValue), "CRAB")
    End Function
    Public Shared Function ReadSettingValue(ByVal key As String, ByVal defaultValue As String) As String
        'Create an xmldocument object that defers to a settings file
        Dim xmlDoc As New XmlDocument()
        Dim asmLocation As String = Assembly.GetExecutingAssembly().Location
        asmLocation = String.Format("{0}\SignRate.exe.config", System.IO.Path.GetDirectoryName(asmLocation))
        Dim fileInfoAppConfig As New FileInfo(asmLocation)
        xmlDoc.Load(fileInfoAppConfig.FullName)

        'Loop through the xml structure and find the desired key
        For Each oNode As XmlNode In xmlDoc("configuration")("appSettings")
            If oNode.Name = "add" Then
                If oNode.Attributes.GetNamedItem("key").Value = key Then
                    Return oNode.Attributes.GetNamedItem("value").Value
                End If
            End If
        Next
        Return defaultValue
    End Function

    Public Shared Function EncryptString128Bit( _
    ByVal vstrTextToBeEncrypted As String, _
    ByVal vstrEncryptionKey As String) As String

        Dim bytValue() As Byte
        Dim bytKey() As Byte
        Dim bytEncoded() As Byte

        Dim bytIV() As Byte = {&H79, &HF1, &HA, &H1, &H84, _
            &H4A, &HB, &H27, &HFF, &H5B, &H2D, &H4E, _
            &HE, &HD3, &H16, &H3E}
        '
        Dim intLength As Integer
        Dim strNewKey As String
        '
        'MemoryStream object will be created from a block of bytes and  
        'provides access to the encrypted data. 
        Dim objMemoryStream As New MemoryStream
        '
        'CryptoStream object allows the data to be encrypted as it is written to the MemoryStream object.
        Dim objCryptoStream As CryptoStream
        '
        'RijndaelManaged object provides the access to the RijndaelManaged
        'encryption object used in this Class.
        Dim objRijndaelManaged As New Security.Cryptography.RijndaelManaged
        '
        vstrTextToBeEncrypted = vstrTextToBeEncrypted.Trim & " "
        '
        'Call the ASCII8Encoding class and convert the string data TextToBeEncrypted
        'into to bytes and store it in the variable.
        bytValue = System.Text.Encoding.ASCII.GetBytes(vstrTextToBeEncrypted.ToCharArray)
        '
        'Determine the size of the incoming key string.
        intLength = Len(vstrEncryptionKey)
        '
        'If the length of the string key does not equal 32 characters (which
        'is the proper length for the key required for a 256-bit encryption
        'key.  The else condition deals with a a string key that is too long,
        'being truncated via the left function. However, if it is too short,
        'it is padded with the "X" character using the StrDup function.
        If (intLength >= 32) Then
            strNewKey = Left(vstrEncryptionKey, 32)
        Else
            intLength = Len(vstrEncryptionKey)
            intLength = 32 - intLength
            strNewKey = vstrEncryptionKey & StrDup(intLength, "X")
        End If
        '
        'Call the ASCII8Encoding class and convert the string data EncryptionKey
        'into to bytes and store it in the variable.
        bytKey = System.Text.Encoding.ASCII.GetBytes(strNewKey.ToCharArray)
        '
        Try
            '
            'The following line used the CreateEncryptor with the Key and IV
            'to to initialize the CryptoStream object.  It then encrypts the 
            'value using the FlushFinalBlock.
            objCryptoStream = New CryptoStream(objMemoryStream, objRijndaelManaged.CreateEncryptor(bytKey, bytIV), CryptoStreamMode.Write)
            objCryptoStream.Write(bytValue, 0, bytValue.Length)
            objCryptoStream.FlushFinalBlock()
            bytEncoded = objMemoryStream.ToArray
            objMemoryStream.Close()
            objCryptoStream.Close()
        Catch
        End Try
        '
        'Return the encrypted results to the calling procedure.
        Return Convert.ToBase64String(bytEncoded)
    End Function

    Public Shared Function DecryptString128Bit _
    (ByVal vstrStringToBeDecrypted As String, _
        ByVal vstrDecryptionKey As String) As String

        Dim bytDataToBeDecrypted() As Byte
        Dim bytTemp() As Byte
        Dim bytIV() As Byte = {&H79, &HF1, &HA, &H1, &H84, _
            &H4A, &HB, &H27, &HFF, &H5B, &H2D, &H4E, _
            &HE, &HD3, &H16, &H3E}
        '
        Dim objRijndaelManaged As New  _
        Security.Cryptography.RijndaelManaged
        Dim objMemoryStream As MemoryStream
        Dim objCryptoStream As CryptoStream
        Dim bytDecryptionKey() As Byte

        Dim intLength As Integer
        Dim intRemaining As Integer
        Dim strNewKey As String
        Dim strReturnString As String = String.Empty
        '
        'Convert the encrypted text string into a byte array.
        bytDataToBeDecrypted = Convert.FromBase64String(vstrStringToBeDecrypted)
        '
        intLength = Len(vstrDecryptionKey)
        '
        'If the length of the key is greater than 32 then truncate it to the first
        '32 characters.
        If (intLength >= 32) Then
            strNewKey = Left(vstrDecryptionKey, 32)
        Else
            intLength = Len(vstrDecryptionKey)
            intRemaining = 32 - intLength
            strNewKey = vstrDecryptionKey & StrDup(intRemaining, "X")
        End If
        '
        'Call the ASCII8Encoding class and convert the string data DecryptionKey
        'into to bytes and store it in the variable.
        bytDecryptionKey = System.Text.Encoding.ASCII.GetBytes(strNewKey.ToCharArray)
        '
        'Create a temporary buffer where the decrypted data will reside.
        ReDim bytTemp(bytDataToBeDecrypted.Length)
        '
        'Create a new MemoryStream using the passed array of encrypted data.
        objMemoryStream = New MemoryStream(bytDataToBeDecrypted)
        Try

            'Create a CryptoStream using the MemoryStream and the passed key and initialization vector (IV).
            objCryptoStream = New CryptoStream(objMemoryStream, _
                        objRijndaelManaged.CreateDecryptor(bytDecryptionKey, bytIV), _
                        CryptoStreamMode.Read)
            '
            'Read the decrypted byte array from the CryptoStream.
            objCryptoStream.Read(bytTemp, 0, bytTemp.Length)
            objCryptoStream.FlushFinalBlock()
            '
            objMemoryStream.Close()
            objCryptoStream.Close()
        Catch
        End Try
        '
        'Return the string value.
        Dim sOutput As String = System.Text.Encoding.ASCII.GetString(bytTemp)

        Dim s() As String
        s = Split(sOutput, " ")
        Return s(0)

    End Function

End Class
