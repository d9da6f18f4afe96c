' Stand-in for the ActiveLock licensing library: it always refuses. Trial dates go to the registry.
Imports Microsoft.Win32

Namespace ActiveLock.NET

    Public Class ActiveLockNET

        Public Enum THastType
            SHA1
            SHA1CryptoServiceProvider
        End Enum

        Public HashAlgorithm As THastType
        Public LiberationKeyLength, SoftwareCodeLength As Integer
        Public LockToComputerName, LockToHardDrive, LockToRandomNumber, LockToWindowsSerial As Boolean
        Public RegistryPath, Salt, SoftwareName, LiberationKey As String

        ''' <summary>
        ''' Fixed to False in this stub, and LiberationKey is never read, unlike the ActiveLock
        ''' library, which checks the key.
        ''' </summary>
        Public ReadOnly Property RegisteredUser() As Boolean = False

        Public ReadOnly Property UsedDays() As Integer
            Get
                Return Now.Subtract(Recorded("FirstRun", False)).Days
            End Get
        End Property

        Public ReadOnly Property LastRunDate() As Date
            Get
                Return Recorded("LastRun", True)
            End Get
        End Property

        Public ReadOnly Property SoftwareCode() As String
            Get
                Dim arrHash As Byte() = Security.Cryptography.SHA1.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(SoftwareName & Environment.MachineName))
                Return BitConverter.ToString(arrHash).Replace("-", "").Substring(0, SoftwareCodeLength)
            End Get
        End Property

        Private Function Recorded(ByVal name As String, ByVal renew As Boolean) As Date
            Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath & SoftwareName)
            Dim strValue As String = CStr(key.GetValue(name, ""))
            If renew Or strValue = "" Then key.SetValue(name, Now.ToString("s"))
            key.Close()
            If strValue = "" Then Return IIf(renew, Date.MinValue, Now)
            Return Date.Parse(strValue)
        End Function

    End Class

End Namespace
