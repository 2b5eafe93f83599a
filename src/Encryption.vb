Option Strict On

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Class for performing text encryptions
''' </summary>
Public Class Encryption

    ''' <summary>
    ''' Key Size for secret key
    ''' </summary>
    Private Const keySize As Integer = 256

#Region "Properties"

    ''' <summary>
    ''' Salt word to be used in the encryption
    ''' </summary>
    Private _Salt As String = String.Empty
    Public Property Salt() As String
        Get
            Return Me._Salt
        End Get
        Set(ByVal value As String)
            Me._Salt = value
        End Set
    End Property

    ''' <summary>
    ''' Plain Text
    ''' </summary>
    Private _PlainText As String = String.Empty
    Public Property PlainText() As String
        Get
            Return Me._PlainText
        End Get
        Set(ByVal value As String)
            Me._PlainText = value
        End Set
    End Property

    ''' <summary>
    ''' Encryption Text
    ''' </summary>
    Private _EncryptedText As String
    Public Property EncryptedText() As String
        Get
            Return Me._EncryptedText
        End Get
        Set(ByVal value As String)
            Me._EncryptedText = value
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Method for performing encryptions of the text stored in the PlainText property
    ''' </summary>
    Public Sub Encrypt()

        ' A Nothing PlainText also equals String.Empty in Visual Basic, so both are rejected
        ' before any salt is created.
        If PlainText = String.Empty Then

            Me.PlainText = String.Empty
            Throw New ArgumentNullException("PlainText")

        End If

        ' An existing salt is reused. Store Salt alongside EncryptedText, because Decrypt derives
        ' the same key and IV from it and refuses to run without it.
        If Me.Salt = String.Empty Then
            CreateSalt()
        End If

        Using memoryStream As New MemoryStream

            Dim algorithm As RijndaelManaged = Me.getAlgorithm
            Using cryoStream As New CryptoStream(memoryStream, algorithm.CreateEncryptor, CryptoStreamMode.Write)

                ' Text is encoded as UTF-16, two bytes per character, and Decrypt must use the
                ' same encoding.
                Dim bytePlainText As Byte() = Encoding.Unicode.GetBytes(PlainText)
                cryoStream.Write(bytePlainText, 0, bytePlainText.Length)
                cryoStream.FlushFinalBlock()
                EncryptedText = Convert.ToBase64String(memoryStream.ToArray)

                ' The plain text is cleared once the cipher text has been stored.
                PlainText = String.Empty

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Method for performing decryption of the text stored in the EncryptedText property
    ''' </summary>
    Public Sub Decrypt()

        If EncryptedText = String.Empty Then
            Throw New ArgumentNullException("EncryptedText")
        End If

        If Me.Salt = String.Empty Then
            Throw New ArgumentNullException("Salt")
        End If

        Using encryptedStream As New MemoryStream(Convert.FromBase64String(EncryptedText))

            Dim algorithm As RijndaelManaged = Me.getAlgorithm

            Using decryptStream As New CryptoStream(encryptedStream, algorithm.CreateDecryptor, CryptoStreamMode.Read)

                ' PKCS7 output is never shorter than its input, so a buffer the size of the cipher
                ' text always has room for the plain text.
                Dim output(CInt((encryptedStream.Length - 1))) As Byte
                Dim BytesRead As Integer = decryptStream.Read(output, 0, CInt(encryptedStream.Length))
                PlainText = Encoding.Unicode.GetString(output, 0, BytesRead)

            End Using

        End Using

    End Sub

    ''' <summary>
    ''' Whipped up to keep the code a little cleaner
    ''' </summary>
    Private Function getAlgorithm() As RijndaelManaged

        Dim secretPhrase As String = "ENCRYPTION_SECRET_PHRASE_PLACEHOLDER"
        Dim key As New Rfc2898DeriveBytes(secretPhrase, Encoding.Unicode.GetBytes(Me.Salt))

        Dim algorithm As New RijndaelManaged
        algorithm.KeySize = keySize
        ' The IV is drawn before the key from the same derived stream: 16 bytes for the 128-bit
        ' block, then 32 bytes for the 256-bit key. Changing this order or the salt yields
        ' different values, and existing cipher text will no longer decrypt.
        algorithm.IV = key.GetBytes(CInt(algorithm.BlockSize / 8))
        algorithm.Key = key.GetBytes(CInt(algorithm.KeySize / 8))
        algorithm.Padding = PaddingMode.PKCS7

        Return algorithm

    End Function

    ''' <summary>
    ''' Create a random salt value
    ''' </summary>
    Private Sub CreateSalt()

        Dim saltKey As New RNGCryptoServiceProvider
        ' keySize is reused here as a byte count: 256 random bytes become a 344-character Base64
        ' salt.
        Dim saltByte As Byte() = New Byte(keySize - 1) {}
        saltKey.GetBytes(saltByte)
        Me.Salt = Convert.ToBase64String(saltByte)

    End Sub

#End Region

End Class
