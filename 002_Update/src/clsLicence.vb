Imports System.Text
Imports System.Security.Cryptography
Imports System.Management
Imports System.Net.NetworkInformation

''' <summary>
''' Licence, version and activation checks tied to this machine, using the C: volume serial and a
''' network adapter's physical address. Each Judge method recomputes a value from the hardware and
''' compares it with a string set on the object beforehand, so the matching property must be
''' assigned before its Judge call.
''' </summary>
Public Class clsLicence

    ''' <summary>
    ''' Stays False until LicenceJudge runs, and is rewritten on every call.
    ''' </summary>
    Private _LicenceFlag As Boolean = False
    ''' <summary>
    ''' Stays False until ActivationJudge runs, and is rewritten on every call.
    ''' </summary>
    Private _ActivationFlag As Boolean = False

    Private _LicenceString As String
    Private _VersionNumber As String
    Private _ActivationString As String
    Private _ProductKey As String
    ''' <summary>
    ''' The IV and key are fixed, so Encrypt gives the same output for the same input, which the
    ''' string comparisons in the Judge methods depend on.
    ''' </summary>
    Private Const AesIV As String = "YOUR-AES-IV-16CH"
    Private Const AesKey As String = "YOUR-AES-KEY-16C"

    Public ReadOnly Property LicenceFlag() As Boolean
        Get
            Return _LicenceFlag
        End Get
    End Property

    Public ReadOnly Property ActivationFlag() As Boolean
        Get
            Return _ActivationFlag
        End Get
    End Property

    ''' <summary>ライセンスキー</summary>
    Public Property LicenceString() As String
        Get
            Return _LicenceString
        End Get
        Set(ByVal Value As String)
            _LicenceString = Value
        End Set
    End Property

    ''' <summary>バージョン名</summary>
    Public Property VersionNumber() As String
        Get
            Return _VersionNumber
        End Get
        Set(ByVal Value As String)
            _VersionNumber = Value
        End Set
    End Property
    ''' <summary>アクティベーション</summary>
    Public Property ActivationString() As String
        Get
            Return _ActivationString
        End Get
        Set(ByVal Value As String)
            _ActivationString = Value
        End Set
    End Property
    ''' <summary>プロダクトキー</summary>
    Public ReadOnly Property ProductKey() As String
        Get
            Return _ProductKey
        End Get
    End Property
    ''' <summary>バージョン番号を生成します。</summary>
    Public Sub MakeVersion(ByVal _v As String)

        Dim s As String
        ' The key is derived from the volume serial. For example, "1A2B3C4D" is padded to
        ' "000000001A2B3C4D", which is 16 ASCII characters and so 16 UTF-8 bytes, an AES-128 key.
        ' PadLeft leaves a serial longer than 16 characters unchanged.
        Dim d As New ManagementObject("Win32_LogicalDisk='C:'")
        '16桁のコンピュータ特定コードを作る
        s = d.Properties("VolumeSerialNumber").Value
        s = s.PadLeft(16, "0")

        ' Stores Base64 ciphertext, which only the same padded serial can turn back into _v in
        ' VersionJudge.
        _VersionNumber = Encrypt(_v, s)

    End Sub

    ''' <summary>バージョン判定を行います。</summary>
    ''' <param name="_v">バージョン</param>
    Public Function VersionJudge(ByVal _v As String) As Boolean

        ' With nothing stored, the method returns False without querying the disk.
        If IsNothing(_VersionNumber) = True Then
            Return False
        End If
        Dim s As String
        Dim d As New ManagementObject("Win32_LogicalDisk='C:'")
        '16桁のコンピュータ特定コードを作る
        s = d.Properties("VolumeSerialNumber").Value
        s = s.PadLeft(16, "0")

        ' FromBase64String throws on text that is not Base64, and TransformFinalBlock can throw
        ' under a different key, so such input raises an exception rather than returning False.
        If _v = Decrypt(_VersionNumber, s) Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>ライセンスキーの判定を行います。</summary>
    Public Function LicenceJudge() As Boolean

        Dim d As New ManagementObject("Win32_LogicalDisk='C:'")
        Dim s As String

        s = d.Properties("VolumeSerialNumber").Value
        ' Here the raw serial is not padded and the class key is used. PKCS7 always emits at least
        ' one 16-byte block, which is 24 Base64 characters, so the first 8 always exist.
        s = Encrypt(s).Substring(0, 8)

        If s = _LicenceString Then
            LicenceJudge = True
            _LicenceFlag = True
        Else
            LicenceJudge = False
            _LicenceFlag = False
        End If
    End Function
    ''' <summary>アクティベーションの判定を行います。</summary>
    Public Function ActivationJudge() As Boolean

        ' Uses whichever adapter GetAllNetworkInterfaces lists first.
        Dim m As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()
        Dim e As NetworkInterface = m(0)

        Dim PysicalA As PhysicalAddress = e.GetPhysicalAddress
        ' PhysicalAddress.ToString gives hex digits without separators, e.g. "001122AABBCC", which
        ' reverses to "CCBBAA221100".
        Dim ArrayString() As Char = PysicalA.ToString.ToCharArray
        Array.Reverse(ArrayString)
        ' Set before the comparison, so ProductKey can be read whether or not activation matches.
        _ProductKey = New String(ArrayString)
        Dim s As String
        s = Encrypt(New String(ArrayString))

        ' Twelve characters encode to 24 UTF-16 bytes, PKCS7 pads them to 32, and Base64 gives 44
        ' characters ending in "=". The last 12 of these are kept.
        s = s.Substring(s.Length - 12, 12)
        If s = _ActivationString Then
            ActivationJudge = True
            _ActivationFlag = True
        Else
            ActivationJudge = False
            _ActivationFlag = False
        End If
    End Function

    ''' <summary>
    ''' Text is encoded as UTF-16 before encryption, so the Decrypt overloads must also use
    ''' Encoding.Unicode to round-trip.
    ''' </summary>
    Private Function Encrypt(ByVal text As String) As String

        Dim aes As AesCryptoServiceProvider = New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(AesIV)
        aes.Key = Encoding.UTF8.GetBytes(AesKey)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        '暗号化
        Dim passByteArray() As Byte = Encoding.Unicode.GetBytes(text)
        Using encryptor As ICryptoTransform = aes.CreateEncryptor()
            Dim encryptedByteArray() As Byte = encryptor.TransformFinalBlock(passByteArray, 0, passByteArray.Length)
            Return Convert.ToBase64String(encryptedByteArray)
        End Using

    End Function
    ''' <summary>
    ''' The UTF-8 bytes of _key must form a valid AES key length, or assigning Key throws.
    ''' </summary>
    Private Function Encrypt(ByVal text As String, ByVal _key As String) As String

        Dim aes As AesCryptoServiceProvider = New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(AesIV)
        aes.Key = Encoding.UTF8.GetBytes(_key)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        '暗号化
        Dim passByteArray() As Byte = Encoding.Unicode.GetBytes(text)
        Using encryptor As ICryptoTransform = aes.CreateEncryptor()
            Dim encryptedByteArray() As Byte = encryptor.TransformFinalBlock(passByteArray, 0, passByteArray.Length)
            Return Convert.ToBase64String(encryptedByteArray)
        End Using

    End Function
    ''' <summary>
    ''' Reverses the one-argument Encrypt with the class key.
    ''' </summary>
    Private Function Decrypt(ByVal text As String) As String

        Dim aes As AesCryptoServiceProvider = New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(AesIV)
        aes.Key = Encoding.UTF8.GetBytes(AesKey)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        '復号化
        Dim encryptedByteArray() As Byte = Convert.FromBase64String(text)
        Using decryptor As ICryptoTransform = aes.CreateDecryptor()
            Dim secretByteArray() As Byte = decryptor.TransformFinalBlock(encryptedByteArray, 0, encryptedByteArray.Length)
            Return Encoding.Unicode.GetString(secretByteArray)
        End Using

    End Function

    ''' <summary>
    ''' Reverses the two-argument Encrypt, and needs the same _key that produced the text.
    ''' </summary>
    Private Function Decrypt(ByVal text As String, ByVal _key As String) As String

        Dim aes As AesCryptoServiceProvider = New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(AesIV)
        aes.Key = Encoding.UTF8.GetBytes(_key)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        '復号化
        Dim encryptedByteArray() As Byte = Convert.FromBase64String(text)
        Using decryptor As ICryptoTransform = aes.CreateDecryptor()
            Dim secretByteArray() As Byte = decryptor.TransformFinalBlock(encryptedByteArray, 0, encryptedByteArray.Length)
            Return Encoding.Unicode.GetString(secretByteArray)
        End Using

    End Function


End Class
