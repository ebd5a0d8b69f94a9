Option Explicit On

Imports System.Security.Cryptography
Imports System.IO

''' <summary>
''' Holds the shared key material, the build type and the licence state, and the routines that
''' encrypt and decrypt text and judge a licence key against the current build.
''' </summary>
Module Security
    ''' <summary>
    ''' Key and IV are the ASCII bytes of these strings, so each length must be a size
    ''' RijndaelManaged accepts. encrypt and decrypt must use the same two values for a round trip.
    ''' </summary>
    Public MyKeyValue As String = "[Your Key Value]"
    Public MyIVValue As String = "[Your IV  Value]"

    ''' <summary>
    ''' Selects which branch of CheckLicense runs and, in StartUp, which registry subkey holds the
    ''' stored credentials.
    ''' </summary>
    Public Enum EWVersion
        Trial
        Release
        Upgrade
    End Enum

    ' CheckLicense returns an EWStatus that the welcome screen reads as the LicenseModes twin of
    ' the same value, so the two lists stay in step.
    Public Enum EWStatus
        TrialVersion = 0
        RegisteredUser = 1
        Expired = 2
        ReleaseVersion = 3
        Active = 4
        InvalidLicenseCode = 5
        NotEligible = 6
    End Enum

    Public Enum LicenseModes
        LicenseInvalid = 0
        TrialLicensed = 1
        TrialExpired = 2
        PurchasedUnlicenced = 3
        PurchasedLicensed = 4
        EmailOrKeyNotEnteredCorrectly = 5
        UpgradePastDate = 6
    End Enum

    ''' <summary>
    ''' Trial maps to the T registry subkey, and Release and Upgrade both map to the R subkey.
    ''' </summary>
    Public VersionIsTrialReleasedUpgrade As EWVersion = EWVersion.Release
    ' The earliest key date (yyyyMMdd) that the upgrade build accepts.
    Public UpgradeDate As String = "20260101"
    Public LicenseMode As Integer
    ''' <summary>
    ''' Both IsLicenseStillValid overloads overwrite this with the last key date they checked, in
    ''' yyyy-MM-dd form; for example, digits 12345678 become 1234-56-78.
    ''' </summary>
    Public LicensedDate As String = ""
    ''' <summary>
    ''' When True, GetDefaultsData opens a new document and shows the engineering menu after the
    ''' defaults are loaded.
    ''' </summary>
    Public EngineeringMode As Boolean = False

    ''' <summary>
    ''' Writes the text through a CryptoStream into memory and returns the ciphertext as Base64. Any
    ''' exception is swallowed, and the result is then an empty string.
    ''' </summary>
    Public Function encrypt(ByVal stuff As String) As String
        Dim EncryptedByteStream() As Byte = Nothing
        Using MyCryptoProvider As New RijndaelManaged
            Try
                'Set the secret key for the algorithm
                MyCryptoProvider.Key = System.Text.Encoding.ASCII.GetBytes(MyKeyValue)
                'Set the initialization vector (IV) for the algorithm
                MyCryptoProvider.IV = System.Text.Encoding.ASCII.GetBytes(MyIVValue)
                'Create the streams used for encryption.
                Using ms As New MemoryStream
                    'Create an encryptor to perform the stream transform.
                    Using cs As New CryptoStream(ms, MyCryptoProvider.CreateEncryptor, CryptoStreamMode.Write)
                        Using sw As New StreamWriter(cs)
                            'Write all data to the stream.
                            sw.Write(stuff)
                        End Using
                        ' The array is taken only after the StreamWriter's End Using. That closes
                        ' the CryptoStream, which flushes the final padded block into ms; reading
                        ' earlier would lose that block.
                        EncryptedByteStream = ms.ToArray()
                    End Using
                End Using
            Catch ex As Exception

            Finally
                If Not (MyCryptoProvider Is Nothing) Then MyCryptoProvider.Clear()
            End Try
        End Using
        ' Return the encrypted byte array as Base64.
        If EncryptedByteStream IsNot Nothing Then
            Return (Convert.ToBase64String(EncryptedByteStream))
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Reverses encrypt: Base64-decodes the input, reads it through a decrypting CryptoStream and
    ''' returns the text. Invalid Base64, a wrong key or bad padding throw inside the Try and leave
    ''' the result empty, which CheckLicense reads as InvalidLicenseCode.
    ''' </summary>
    Public Function decrypt(ByVal stuff As String) As String
        Dim retValue As String = ""
        'Create a new RijndaelManaged object to execute the decryption 
        'algorithm 
        Using MyCryptoProvider As New RijndaelManaged
            Try
                'Set the secret key for the algorithm
                MyCryptoProvider.Key = System.Text.Encoding.ASCII.GetBytes(MyKeyValue)
                'Set the initialization vector (IV) for the algorithm
                MyCryptoProvider.IV = System.Text.Encoding.ASCII.GetBytes(MyIVValue)
                'Create the streams used for decryption
                Using ms As New MemoryStream(Convert.FromBase64String(stuff))
                    'Create a decrytor to perform the stream transform
                    Using cs As New CryptoStream(ms, MyCryptoProvider.CreateDecryptor, CryptoStreamMode.Read)
                        'Read the decrypted data from the decrypting stream
                        Using sr As New StreamReader(cs)
                            retValue = sr.ReadToEnd
                        End Using
                    End Using
                End Using
            Catch ex As Exception

            Finally
                If Not (MyCryptoProvider Is Nothing) Then MyCryptoProvider.Clear()
            End Try
        End Using
        Return retValue
    End Function

    ''' <summary>
    ''' Parses the decrypted key by position: character 1 is a type letter, characters 2 to 9 are a
    ''' yyyyMMdd date, and characters 10 onward are a name that must equal UserName exactly. The
    ''' result is an EWStatus value returned as Integer.
    ''' </summary>
    Public Function CheckLicense(UserName As String, LicenseKey As String) As Integer
        Dim EncryptedUserName As String = encrypt(UserName)
        Dim DecryptedLicenseKey As String = decrypt(LicenseKey)
        Dim NameFromLicenseKey As String

        ' This 0 stands only if VersionIsTrialReleasedUpgrade holds none of the three EWVersion
        ' values.
        CheckLicense = 0
        Select Case VersionIsTrialReleasedUpgrade
            Case EWVersion.Trial
                If UserName = "" Or LicenseKey = "" Then
                    CheckLicense = EWStatus.TrialVersion
                    Exit Function
                End If
                If Len(DecryptedLicenseKey) = 0 Then
                    CheckLicense = EWStatus.InvalidLicenseCode
                    Exit Function
                End If
                ' A trial build refuses keys of type R and accepts any other first letter.
                If Mid(DecryptedLicenseKey, 1, 1) = "R" Then
                    CheckLicense = EWStatus.InvalidLicenseCode
                    Exit Function
                End If
                ' Here the key date is an end date: the key is valid while noon UTC of that day is
                ' at or after Now. For a 15-character key, Mid(key, 10, 6) takes the six name
                ' characters after the nine-character prefix.
                If IsLicenseStillValid(Mid(DecryptedLicenseKey, 2, 8), Now) Then
                    NameFromLicenseKey = Mid(DecryptedLicenseKey, 10, Len(DecryptedLicenseKey) - 9)
                    If UserName = NameFromLicenseKey Then
                        CheckLicense = EWStatus.RegisteredUser
                    Else
                        CheckLicense = EWStatus.InvalidLicenseCode
                    End If
                Else
                    CheckLicense = EWStatus.Expired
                End If
            ' Release and Upgrade refuse type T keys instead, and an empty name or key returns
            ' ReleaseVersion rather than TrialVersion.
            Case EWVersion.Release
                If UserName = "" Or LicenseKey = "" Then
                    CheckLicense = EWStatus.ReleaseVersion
                    Exit Function
                End If
                If Len(DecryptedLicenseKey) = 0 Then
                    CheckLicense = EWStatus.InvalidLicenseCode
                    Exit Function
                End If
                If Mid(DecryptedLicenseKey, 1, 1) = "T" Then
                    CheckLicense = EWStatus.InvalidLicenseCode
                    Exit Function
                End If
                IsLicenseStillValid(Mid(DecryptedLicenseKey, 2, 8), Now)
                NameFromLicenseKey = Mid(DecryptedLicenseKey, 10, Len(DecryptedLicenseKey) - 9)
                If UserName = NameFromLicenseKey Then
                    CheckLicense = EWStatus.Active
                Else
                    CheckLicense = EWStatus.InvalidLicenseCode
                End If
            Case EWVersion.Upgrade
                If UserName = "" Or LicenseKey = "" Then
                    CheckLicense = EWStatus.ReleaseVersion
                    Exit Function
                End If
                If Len(DecryptedLicenseKey) = 0 Then
                    CheckLicense = EWStatus.InvalidLicenseCode
                    Exit Function
                End If
                If Mid(DecryptedLicenseKey, 1, 1) = "T" Then
                    CheckLicense = EWStatus.InvalidLicenseCode
                    Exit Function
                End If
                ' Upgrade compares the key date with UpgradeDate instead of the clock, so the
                ' outcome does not change as time passes.
                If IsLicenseStillValid(Mid(DecryptedLicenseKey, 2, 8), UpgradeDate) Then
                    NameFromLicenseKey = Mid(DecryptedLicenseKey, 10, Len(DecryptedLicenseKey) - 9)
                    If UserName = NameFromLicenseKey Then
                        CheckLicense = EWStatus.Active
                    Else
                        CheckLicense = EWStatus.InvalidLicenseCode
                    End If
                Else
                    CheckLicense = EWStatus.NotEligible
                End If

        End Select

    End Function

    ''' <summary>
    ''' Returns True when the first date is on or after the second, with both taken as noon UTC.
    ''' Inside the function the bare name IsLicenseStillValid is the return variable, still False,
    ''' so Not IsLicenseStillValid gives True. Each string must start with eight yyyyMMdd digits:
    ''' the parts convert implicitly to Integer, and a non-digit or an impossible date throws to the
    ''' caller.
    ''' </summary>
    Public Function IsLicenseStillValid(MyLicensedDate As String, MyInvalidDate As String) As Boolean
        LicensedDate = Mid(MyLicensedDate, 1, 4) & "-" & Mid(MyLicensedDate, 5, 2) & "-" & Mid(MyLicensedDate, 7, 2)
        Dim LicensedDate2 As DateTimeOffset
        LicensedDate2 = New DateTimeOffset(Mid(MyLicensedDate, 1, 4), Mid(MyLicensedDate, 5, 2), Mid(MyLicensedDate, 7, 2), 12, 0, 0, System.TimeSpan.Zero)
        Dim ExpirationDate As DateTimeOffset = New DateTimeOffset(Mid(MyInvalidDate, 1, 4), Mid(MyInvalidDate, 5, 2), Mid(MyInvalidDate, 7, 2), 12, 0, 0, System.TimeSpan.Zero)
        ' With zero offsets both keep their clock time, so equal dates compare as equal and yield
        ' True.
        Dim LicensedDate3 = LicensedDate2.UtcDateTime
        Dim ExpirationDate2 = ExpirationDate.UtcDateTime
        If LicensedDate3 >= ExpirationDate2 Then
            Return Not IsLicenseStillValid
        Else
            Return IsLicenseStillValid
        End If

    End Function

    ''' <summary>
    ''' Same test against a DateTime, which CheckLicense passes as Now. DateTime comparison ignores
    ''' Kind, so noon UTC of the key date is compared with Now's local clock reading.
    ''' </summary>
    Public Function IsLicenseStillValid(MyLicensedDate As String, Date2 As System.DateTime) As Boolean
        IsLicenseStillValid = False
        LicensedDate = Mid(MyLicensedDate, 1, 4) & "-" & Mid(MyLicensedDate, 5, 2) & "-" & Mid(MyLicensedDate, 7, 2)
        Dim LicensedDate2 As DateTimeOffset
        LicensedDate2 = New DateTimeOffset(Mid(MyLicensedDate, 1, 4), Mid(MyLicensedDate, 5, 2), Mid(MyLicensedDate, 7, 2), 12, 0, 0, System.TimeSpan.Zero)
        If LicensedDate2.UtcDateTime >= Date2 Then
            Return Not IsLicenseStillValid
        Else
            Return IsLicenseStillValid
        End If
    End Function


End Module
