' Ties licence, activation and version strings to the local machine by encrypting machine
' identifiers with AES and comparing the result with stored strings. LicenceJudge checks a slice
' of the encrypted C: volume serial against LicenceString. ActivationJudge checks a slice of the
' encrypted, reversed MAC of the first network interface against ActivationString, and each judge
' sets its flag. MakeVersion and VersionJudge form a pair: the first encrypts a version text keyed
' by the padded volume serial into VersionNumber, and the second decrypts it with the same key and
' compares. Callers set the string properties before calling the judge methods.
Imports System.Text
Imports System.Security.Cryptography
Imports System.Management

''' <summary>
''' Keeps the expected strings as settable properties and the judged results as read-only flags; the
''' flags start False and change only when a judge method runs.
''' </summary>
Public Class clsLicence
    Private _LicenceFlag As Boolean = False
    Private _ActivationFlag As Boolean = False
    Private _LicenceString As String
    Private _VersionNumber As String
    Private _ActivationString As String
    ''' <summary>
    ''' Filled with the reversed MAC text by ActivationJudge; it is Nothing until that runs.
    ''' </summary>
    Private _ProductKey As String
    ''' <summary>
    ''' Shared IV for all four cipher methods; because it is fixed, CBC output is the same for the
    ''' same input, which the string comparisons depend on. Its UTF-8 bytes must number 16 to match
    ''' BlockSize 128.
    ''' </summary>
    Private Const AesIV As String = "IV-PLACEHOLDER-1"
    ''' <summary>
    ''' Key for the one-argument Encrypt and Decrypt; it must likewise be 16 UTF-8 bytes for KeySize
    ''' 128.
    ''' </summary>
    Private Const AesKey As String = "KEY-PLACEHOLDER1"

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
    Public Property LicenceString() As String
        Get
            Return _LicenceString
        End Get
        Set(value As String)
            _LicenceString = value
        End Set
    End Property
    Public Property VersionNumber() As String
        Get
            Return _VersionNumber
        End Get
        Set(value As String)
            _VersionNumber = value
        End Set
    End Property
    Public Property ActivationString() As String
        Get
            Return _ActivationString
        End Get
        Set(value As String)
            _ActivationString = value
        End Set
    End Property
    Public ReadOnly Property ProductKey() As String
        Get
            Return _ProductKey
        End Get
    End Property
    Public Sub MakeVersion(ByVal _v As String)
        ' Reads the C: volume serial through WMI as a string.
        Dim disk As New ManagementObject("Win32_LogicalDisk='C:'")
        Dim VolumeSerial As String = disk.Properties("VolumeSerialNumber").Value
        ' Left-padding to 16 characters makes a 16-byte UTF-8 key for the two-argument Encrypt;
        ' for example, an 8-character serial gets eight leading zeros.
        VolumeSerial = VolumeSerial.PadLeft(16, "0")
        _VersionNumber = Encrypt(_v, VolumeSerial)
    End Sub
    Public Function VersionJudge(ByVal _v As String) As Boolean
        ' With no stored version there is nothing to decrypt, so the method returns False before
        ' querying WMI.
        If IsNothing(_VersionNumber) = True Then
            Return False
        End If
        ' A wrong key or altered VersionNumber makes Decrypt throw or return different text;
        ' exceptions are not caught here and reach the caller.
        Dim disk As New ManagementObject("Win32_LogicalDisk='C:'")
        Dim VolumeSerial As String = disk.Properties("VolumeSerialNumber").Value
        ' The padding must match MakeVersion exactly, or the key differs and decryption fails.
        VolumeSerial = VolumeSerial.PadLeft(16, "0")
        'AESで解読してみる
        If _v = Decrypt(_VersionNumber, VolumeSerial) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function LicenceJudge() As Boolean
        Dim disk As New ManagementObject("Win32_LogicalDisk='C:'")
        Dim VolumeSerial As String = disk.Properties("VolumeSerialNumber").Value
        ' Uses the unpadded serial with the class key and compares only the first 8 Base64
        ' characters. For example, an 8-character serial is 16 UTF-16 bytes, PKCS7 adds a full
        ' block to give 32 bytes, and that makes 44 Base64 characters, of which 8 are kept.
        VolumeSerial = Encrypt(VolumeSerial).Substring(0, 8)
        If VolumeSerial = _LicenceString Then
            _LicenceFlag = True
            Return True
        Else
            _LicenceFlag = False
            Return False
        End If
    End Function
    Public Function ActivationJudge() As Boolean
        'mac address
        Dim NetIf As System.Net.NetworkInformation.NetworkInterface
        Dim niAll As System.Net.NetworkInformation.NetworkInterface() = _
            System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        ' Takes whichever interface the system lists first; an empty list makes this index throw.
        NetIf = niAll(0)
        Dim str As Char()
        ' PhysicalAddress.ToString yields the hex digits without separators, and reversing the
        ' characters, so the last digit comes first, forms the product key.
        str = NetIf.GetPhysicalAddress.ToString.ToCharArray
        System.Array.Reverse(str)
        _ProductKey = New String(str)
        Dim MacAddress As String = Encrypt(New String(str))
        ' Keeps the last 12 Base64 characters; a 12-digit address is 24 UTF-16 bytes padded to 32,
        ' which gives 44 characters ending in one '='.
        MacAddress = MacAddress.Substring(MacAddress.Length - 12, 12)
        If MacAddress = _ActivationString Then
            _ActivationFlag = True
            Return True
        Else
            _ActivationFlag = False
            Return False
        End If
    End Function

    ''' <summary>
    ''' Encodes text as UTF-16, encrypts it with AES-128 in CBC mode with PKCS7 padding under the
    ''' class key, and returns Base64; Decrypt undoes these steps in reverse order.
    ''' </summary>
    Private Function Encrypt(ByVal text As String) As String
        '初期化ベクトル、暗号化キーは適宜置き換えてください。
        Dim aes As New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(AesIV)
        aes.Key = Encoding.UTF8.GetBytes(AesKey)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        Dim src As Byte() = Encoding.Unicode.GetBytes(text)
        Using encryptor As ICryptoTransform = aes.CreateEncryptor

            Dim dest As Byte() = encryptor.TransformFinalBlock(src, 0, src.Length)
            Return Convert.ToBase64String(dest)
        End Using
    End Function
    ''' <summary>
    ''' Same steps as the one-argument form but keyed by _key, whose UTF-8 bytes must number 16.
    ''' </summary>
    Private Function Encrypt(ByVal text As String, ByVal _key As String) As String
        '初期化ベクトル、暗号化キーは適宜置き換えてください。
        Dim aes As New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(AesIV)
        aes.Key = Encoding.UTF8.GetBytes(_key)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        Dim src As Byte() = Encoding.Unicode.GetBytes(text)
        Using encryptor As ICryptoTransform = aes.CreateEncryptor

            Dim dest As Byte() = encryptor.TransformFinalBlock(src, 0, src.Length)
            Return Convert.ToBase64String(dest)
        End Using
    End Function
    ''' <summary>
    ''' Inverse of the one-argument Encrypt; invalid Base64 or bad padding raises an exception.
    ''' </summary>
    Private Function Decrypt(ByVal text As String) As String
        '初期化ベクトル、暗号化キーは適宜置き換えてください。
        Dim aes As New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(AesIV)
        aes.Key = Encoding.UTF8.GetBytes(AesKey)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        Dim src As Byte() = Convert.FromBase64String(text)
        Using decryptor As ICryptoTransform = aes.CreateDecryptor()
            Dim dest As Byte() = decryptor.TransformFinalBlock(src, 0, src.Length)
            Return Encoding.Unicode.GetString(dest)
        End Using
    End Function
    ''' <summary>
    ''' Inverse of the two-argument Encrypt and used by VersionJudge; invalid Base64 or bad padding
    ''' raises an exception.
    ''' </summary>
    Private Function Decrypt(ByVal text As String, ByVal _key As String) As String
        '初期化ベクトル、暗号化キーは適宜置き換えてください。
        Dim aes As New AesCryptoServiceProvider()
        aes.BlockSize = 128
        aes.KeySize = 128
        aes.IV = Encoding.UTF8.GetBytes(AesIV)
        aes.Key = Encoding.UTF8.GetBytes(_key)
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        Dim src As Byte() = Convert.FromBase64String(text)
        Using decryptor As ICryptoTransform = aes.CreateDecryptor()
            Dim dest As Byte() = decryptor.TransformFinalBlock(src, 0, src.Length)
            Return Encoding.Unicode.GetString(dest)
        End Using
    End Function
End Class
