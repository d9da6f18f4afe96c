''' <summary>
''' Gets shell icons through SHGetFileInfo, either for a file name or for a generic folder, and
''' returns them as managed Icon objects. Each method builds a flag word from the size and option
''' enums, asks the shell for a native icon handle, clones it into an Icon and then destroys the
''' handle, so the caller holds only the clone. Because the file-attributes flag is set, the path
''' need not exist: the shell picks the icon from the name and the attribute passed.
''' </summary>
Public Class IconReader

    Public Enum IconSize
        Large
        Small
    End Enum

    Public Enum FolderType
        Open
        Closed
    End Enum

    Public Function GetFileIcon(ByVal name As String, _
                                ByVal size As IconSize, _
                                      ByVal linkOverlay As Boolean) As System.Drawing.Icon
        Dim shfi As Shell32.SHFILEINFO = New Shell32.SHFILEINFO()
        ' With SHGFI_USEFILEATTRIBUTES set, the shell treats the name as an ordinary file with
        ' this attribute and does not look at the disk.
        Const FILE_ATTRIBUTE_NORMAL As Int32 = &H80
        Dim uFlags As Int32

        uFlags = Shell32.SHGFI_ICON Or _
                 Shell32.SHGFI_USEFILEATTRIBUTES

        ' Check the size specified for return.
        If linkOverlay = True Then
            uFlags = uFlags Or Shell32.SHGFI_LINKOVERLAY
        End If

        If size = IconSize.Small Then
            uFlags = uFlags Or Shell32.SHGFI_SMALLICON
        Else
            uFlags = uFlags Or Shell32.SHGFI_LARGEICON
        End If

        Shell32.SHGetFileInfo(name, _
                              FILE_ATTRIBUTE_NORMAL, _
                              shfi, _
                              Runtime.InteropServices.Marshal.SizeOf(shfi), _
                              uFlags)

        Dim icon As System.Drawing.Icon = _
        System.Drawing.Icon.FromHandle(shfi.hIcon)

        ' An Icon from FromHandle does not own the native handle, so the clone is taken before
        ' DestroyIcon; returning the unclosed icon would leave it pointing at a freed handle.
        Dim returnIcon As System.Drawing.Icon = _
        CType(icon.Clone, Drawing.Icon)

        'Cleanup
        User32.DestroyIcon(shfi.hIcon)
        Return returnIcon

    End Function

    Public Function GetFolderIcon(ByVal size As IconSize, _
                            ByVal folderType As FolderType) As System.Drawing.Icon
        Dim uFlags As Int32 = Shell32.SHGFI_ICON Or Shell32.SHGFI_USEFILEATTRIBUTES

        If folderType = IconReader.FolderType.Open Then
            uFlags = uFlags Or Shell32.SHGFI_OPENICON
        End If

        If size = IconSize.Small Then
            uFlags = uFlags Or Shell32.SHGFI_SMALLICON
        Else
            uFlags = uFlags Or Shell32.SHGFI_LARGEICON
        End If

        ' Get the folder icon
        Dim shfi As Shell32.SHFILEINFO = New Shell32.SHFILEINFO()
        ' No path plus the directory attribute gives the generic folder icon, and SHGFI_OPENICON,
        ' when set, picks its open form.
        Shell32.SHGetFileInfo(Nothing, _
                             Shell32.FILE_ATTRIBUTE_DIRECTORY, _
                             shfi, _
                             Runtime.InteropServices.Marshal.SizeOf(shfi), _
                             uFlags)

        Dim iconTemp As System.Drawing.Icon = _
            System.Drawing.Icon.FromHandle(shfi.hIcon)

        Dim returnIcon As System.Drawing.Icon = _
        CType(iconTemp.Clone, Drawing.Icon)

        'Cleanup
        User32.DestroyIcon(shfi.hIcon)
        Return returnIcon

    End Function

End Class
