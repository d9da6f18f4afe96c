''' <summary>
''' Caches one icon per file extension in a shared ImageList, so every file with the same extension
''' gets back the index of the first such file's icon.
''' </summary>
Public Class IconListManager

    Private m_imageList As ImageList
    Private m_iconSize As IconReader.IconSize
    Private m_extensions As New Hashtable

    Public Sub New(ByVal imageList As ImageList, ByVal iconSize As IconReader.IconSize)
        m_imageList = imageList
        m_iconSize = iconSize
    End Sub

    Public Function AddFileIcon(ByVal filePath As String) As Integer
        ' Lower-casing makes ".TXT" and ".txt" share one entry, and a path without an extension
        ' maps to the empty key.
        Dim strExtension As String = IO.Path.GetExtension(filePath).ToLower
        If Not m_extensions.ContainsKey(strExtension) Then
            m_imageList.Images.Add(New IconReader().GetFileIcon(filePath, m_iconSize, False))
            m_extensions.Add(strExtension, m_imageList.Images.Count - 1)
        End If
        Return CInt(m_extensions(strExtension))
    End Function

End Class
