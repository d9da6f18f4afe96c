' Stand-in for the ActiveLock licensing library, which can't be had here. It always refuses:
' RegisteredUser is never True and no key is accepted. It keeps the trial's first and last run
' dates in the current user's registry, under RegistryPath and SoftwareName.
Imports Microsoft.Win32

Namespace ActiveLock.NET

    Public Class ActiveLockNET

        Public Enum THastType
            SHA1
            SHA1CryptoServiceProvider
        End Enum

        Private Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"

        Public HashAlgorithm As THastType
        Public LiberationKeyLength As Integer
        Public LockToComputerName As Boolean
        Public LockToHardDrive As Boolean
        Public LockToRandomNumber As Boolean
        Public LockToWindowsSerial As Boolean
        Public RegistryPath As String
        Public Salt As String
        Public SoftwareCodeLength As Integer
        Public SoftwareName As String
        ''' <summary>The key the user entered; no key is ever valid here.</summary>
        Public LiberationKey As String

        Public ReadOnly Property RegisteredUser() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Whole days since the first run, which is recorded the first time this is asked.
        ''' </summary>
        Public ReadOnly Property UsedDays() As Integer
            Get
                Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath & SoftwareName)
                Dim strFirstRun As String = CStr(key.GetValue("FirstRun", ""))
                If strFirstRun = "" Then
                    strFirstRun = Now.ToString(DateFormat, Globalization.CultureInfo.InvariantCulture)
                    key.SetValue("FirstRun", strFirstRun)
                End If
                key.Close()
                Return Now.Subtract(Date.ParseExact(strFirstRun, DateFormat, Globalization.CultureInfo.InvariantCulture)).Days
            End Get
        End Property

        ''' <summary>
        ''' The run date recorded before (Date.MinValue on the first run); records now in its place.
        ''' </summary>
        Public ReadOnly Property LastRunDate() As Date
            Get
                Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey(RegistryPath & SoftwareName)
                Dim strLastRun As String = CStr(key.GetValue("LastRun", ""))
                key.SetValue("LastRun", Now.ToString(DateFormat, Globalization.CultureInfo.InvariantCulture))
                key.Close()
                If strLastRun = "" Then Return Date.MinValue
                Return Date.ParseExact(strLastRun, DateFormat, Globalization.CultureInfo.InvariantCulture)
            End Get
        End Property

        ''' <summary>
        ''' SoftwareCodeLength characters of the SHA-1 of the software and machine names.
        ''' </summary>
        Public ReadOnly Property SoftwareCode() As String
            Get
                Dim arrHash As Byte() = Security.Cryptography.SHA1.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(SoftwareName & Environment.MachineName))
                Return BitConverter.ToString(arrHash).Replace("-", "").Substring(0, SoftwareCodeLength)
            End Get
        End Property

    End Class

End Namespace
