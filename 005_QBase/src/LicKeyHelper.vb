Imports System.Math
Imports System.Security.Cryptography

Friend Class LicKeyHelper

    Public Shared ValidDate As Date
    Public Shared LicenceType As Byte
    Public Shared VersionSwitch As Integer
    Public Shared Switch1 As Byte
    Public Shared Switch2 As Byte
    Public Shared Switch3 As Byte
    Public Shared Switch4 As Byte

    Friend Shared Function ValidateLicence(ByVal ScrStr As String, ByVal Licensee As String, ByVal LicenceKey As String) As Boolean
        'Default values for characteristics
        'This function is a boolean function returning false 
        'if a licence in invalid or makes non of the values true
        ValidDate = #1/1/1900#
        LicenceType = 0
        VersionSwitch = 0

        'Checking the length of the licensee's name and licence key
        If Len(Licensee) > 250 Or Len(Licensee) < 3 Then
            Return False
        End If

        'All checks passed so far. The key is made of MD5 utilizing two parts:
        'Licensee name is embedded in scrambling string to dynamically
        '  create some salt for the hashed string.
        'This Licensee name MUST be given along the license key
        Licensee = Licensee.Replace(" ", "")
        Licensee = Licensee.ToLower
        LicenceKey = LicenceKey.ToUpper
        LicenceKey = LicenceKey.Replace("-", "")
        If Len(LicenceKey) <> 24 Then
            Return False
        End If
        ' A character outside the key alphabet (see ToByteArrayFromBase32Str) makes no valid key;
        ' packing it there would overflow a byte and end the program.
        If LicenceKey.Any(Function(c) InStr("123456789ABCDEFGHJKLMNPQRSTUWXYZ", c) = 0) Then
            Return False
        End If

        'Creating a SALTed string using data from my assembly and the licensee name
        Dim SaltedString As String = ScrStr & Licensee

        'Packing the string into a UNICODE (16-bit per character) byte array
        'Then compute it's MD5 hash with a basic class from .NET 
        Dim md5Hasher As New MD5CryptoServiceProvider
        Dim t() As Byte, TB() As Byte

        ' Encoding.Unicode is UTF-16 little-endian, giving a 16-byte MD5 hash.
        t = md5Hasher.ComputeHash(System.Text.Encoding.Unicode.GetBytes(SaltedString))
        'Creating a byte array from the base-32 license key
        TB = ToByteArrayFromBase32Str(LicenceKey)

        'Retrieving valid date from the key
        Dim BinDate(3) As Byte, IntDate As Integer
        Dim StepNo, Pos As Integer
        For Pos = 0 To 3
            StepNo = 0 * 4 + Pos
            BinDate(Pos) = t(StepNo) Xor TB(StepNo)
        Next
        ' BitConverter uses the platform byte order, so bytes 0-3 are read low byte first.
        IntDate = BitConverter.ToInt32(BinDate, 0)

        'Retrieving Validation Code String from the key
        Dim BinValidationCode(3) As Byte, ValidationCodeStr As Integer
        For Pos = 0 To 3
            StepNo = 1 * 4 + Pos
            BinValidationCode(Pos) = t(StepNo) Xor TB(StepNo)
        Next
        ValidationCodeStr = BitConverter.ToInt32(BinValidationCode, 0)

        'Retrieving switches from the key
        Dim BinVersionSwitch(3) As Byte, VersionSwitchCode As Integer
        For Pos = 0 To 3
            StepNo = 2 * 4 + Pos
            BinVersionSwitch(Pos) = t(StepNo) Xor TB(StepNo)
        Next
        VersionSwitchCode = BitConverter.ToInt32(BinVersionSwitch, 0)

        'Retrieving Switches from the key
        Dim BinSwitchCode(3) As Byte, SwitchCode As Integer
        For Pos = 0 To 3
            StepNo = 3 * 4 + Pos
            ' TB has only 15 bytes, so byte 15 is never read and BinSwitchCode(3) stays 0.
            If StepNo > TB.Length - 1 Then Exit For
            BinSwitchCode(Pos) = t(StepNo) Xor TB(StepNo)
        Next
        SwitchCode = BitConverter.ToInt32(BinSwitchCode, 0)

        'Validating the information retrieved
        '  If key is valid, fetching values from the licence key 
        If IntDate = ValidationCodeStr And SwitchCode = 0 Then
            ValidDate = ToDateTime(IntDate)
            ' 12/31/2099 marks a lifetime licence. LicenceType 1 matches LifeTime in
            ' AppLicTypeEnum.
            If ValidDate = #12/31/2099# Then
                LicenceType = 1
            Else
                LicenceType = 0
            End If
            VersionSwitch = VersionSwitchCode
            ' The four switches are the single bytes of the version block, lowest first.
            Switch1 = BinVersionSwitch(0)
            Switch2 = BinVersionSwitch(1)
            Switch3 = BinVersionSwitch(2)
            Switch4 = BinVersionSwitch(3)
            Return True
        Else
            Return False
        End If
    End Function

    Private Shared Function ToByteArrayFromBase32Str(ByVal Base32Str As String) As Byte()

        'Packing the incoming base-32 string into a byte array
        'with 5 bits per character. To pack we need to create an
        'array of bits from the string and then glue every eight
        'bits into a single byte.

        '1.1
        'We need 5 bits for every character
        Dim I As Integer, K As Byte, P As Integer
        Dim L As Integer = Len(Base32Str)              'Length of the incoming string
        ' Int floors, so trailing bits that do not fill a whole byte are dropped, e.g. 10
        ' characters give 50 bits, which is 6 bytes.
        Dim LL As Integer = Int(L * 5 / 8)              'Bytes needed to hold the bits
        Dim N As Integer = LL * 8                       '# of bits: 8 per byte
        Dim Bits(4) As Byte                         '5 bits per character
        'In Bits, I'm storing (vector of) bit values for
        'a character:
        ' Bits(0) = 1
        ' Bits(1) = 2
        ' Bits(2) = 4
        ' Bits(3) = 8
        ' Bits(4) = 16

        'Computing vector
        For I = 0 To 4
            Bits(I) = 2 ^ I
        Next


        Dim TB(L - 1) As Byte                           'L bytes to hold character values
        For I = 0 To L - 1
            ' A character's value is its position in this 32-character alphabet, from 0 to 31.
            ' CompareMethod.Text makes lower case match too.
            TB(I) = InStr("123456789ABCDEFGHJKLMNPQRSTUWXYZ", Mid(Base32Str, I + 1, 1), CompareMethod.Text) - 1
        Next I

        ' 1.2
        'Now we unpack each byte into 5 bits and stuff them
        'into the boolean array BB
        Dim BB(N - 1) As Boolean

        For I = 0 To L - 1
            For K = 0 To 4
                P = I * 5 + K
                If P > N - 1 Then Exit For
                ' Within each character, bits are stored least significant first.
                BB(P) = (Bits(K) And TB(I)) <> 0
            Next
        Next

        ' 1.3
        'We just need to read bytes from this array to
        'get our byte result.
        Dim RB(LL - 1) As Byte
        Dim R As Byte

        For I = 0 To LL - 1
            P = I * 8
            R = 0
            For K = 0 To 7
                ' Output bytes are built least significant bit first, so the largest sum is 255
                ' and fits in a Byte.
                R = R + Convert.ToByte(BB(I * 8 + K)) * 2 ^ K
            Next
            RB(I) = R
        Next I

        'Return the packed bytes
        Return RB

    End Function

    Private Shared Function ToDateTime(ByVal DateInt As Integer) As DateTime
        Dim D, M, Y As Integer
        ' The date is packed as yyyymmdd. For 20991231, Y = 2099, M = 209912 - 209900 = 12, D =
        ' 20991231 - 20990000 - 1200 = 31.
        Y = Int(DateInt / 10000)
        M = Int(DateInt / 100) - Y * 100
        D = DateInt - Y * 10000 - M * 100
        Return New DateTime(Y, M, D)
    End Function
End Class
