Imports System.Runtime.InteropServices

''' <summary>
''' Declarations for SHGetFileInfo, which gives an icon handle and type data for a path.
''' </summary>
Public Class Shell32

    ''' <summary>
    ''' Flags for uFlags are combined with Or; SHGFI_LARGEICON is zero, so a large icon is what you
    ''' get when SHGFI_SMALLICON is absent.
    ''' </summary>
    Public Const SHGFI_ICON As Integer = &H100
    Public Const SHGFI_USEFILEATTRIBUTES As Integer = &H10
    Public Const SHGFI_LINKOVERLAY As Integer = &H8000
    Public Const SHGFI_SMALLICON As Integer = &H1
    Public Const SHGFI_LARGEICON As Integer = &H0
    Public Const SHGFI_OPENICON As Integer = &H2
    Public Const FILE_ATTRIBUTE_DIRECTORY As Integer = &H10

    ''' <summary>
    ''' The layout matches the native SHFILEINFO, whose names are fixed arrays of 260 and 80
    ''' characters.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
    Public Structure SHFILEINFO
        Public hIcon As IntPtr
        Public iIcon As Integer
        Public dwAttributes As Integer
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    ''' <summary>
    ''' With SHGFI_USEFILEATTRIBUTES the path need not exist; with SHGFI_ICON the caller must free
    ''' the returned hIcon with DestroyIcon.
    ''' </summary>
    Public Declare Auto Function SHGetFileInfo Lib "shell32.dll" (<MarshalAs(UnmanagedType.LPTStr)> ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr

End Class
