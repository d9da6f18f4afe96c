' Stand-in for the XMLSettings library, which can't be had here: named sections of named
' settings, kept in an XML file that every save writes.
Imports System.Xml

Namespace XMLSettings.XMLSettings

    Public Class myXMLSettings

        Private m_filePath As String
        Private m_document As New XmlDocument

        ''' <summary>
        ''' Reads filePath if it exists; a missing file means no sections.
        ''' </summary>
        Public Sub New(ByVal appName As String, ByVal filePath As String)
            m_filePath = filePath
            If IO.File.Exists(filePath) Then
                m_document.Load(filePath)
            Else
                m_document.AppendChild(m_document.CreateElement(appName))
            End If
        End Sub

        Public Function GetSectionNames() As String()
            Dim arrNames As New ArrayList
            For Each objSection As XmlElement In m_document.DocumentElement.SelectNodes("section")
                arrNames.Add(objSection.GetAttribute("name"))
            Next
            Return CType(arrNames.ToArray(GetType(String)), String())
        End Function

        Public Function GetSettingStr(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
            Dim objSetting As XmlElement = FindSetting(section, key, False)
            If objSetting Is Nothing Then Return defaultValue
            Return objSetting.GetAttribute("value")
        End Function

        Public Function GetSettingInt(ByVal section As String, ByVal key As String, ByVal defaultValue As Integer) As Integer
            Dim intValue As Integer
            If Integer.TryParse(GetSettingStr(section, key, ""), intValue) Then Return intValue
            Return defaultValue
        End Function

        Public Sub SaveSettingStr(ByVal section As String, ByVal key As String, ByVal value As String)
            FindSetting(section, key, True).SetAttribute("value", value)
            m_document.Save(m_filePath)
        End Sub

        Public Sub SaveSettingInt(ByVal section As String, ByVal key As String, ByVal value As Integer)
            SaveSettingStr(section, key, value.ToString)
        End Sub

        Public Sub DeleteSection(ByVal section As String)
            Dim objSection As XmlElement = FindElement(m_document.DocumentElement, "section", section, False)
            If objSection IsNot Nothing Then
                m_document.DocumentElement.RemoveChild(objSection)
                m_document.Save(m_filePath)
            End If
        End Sub

        Private Function FindSetting(ByVal section As String, ByVal key As String, ByVal create As Boolean) As XmlElement
            Dim objSection As XmlElement = FindElement(m_document.DocumentElement, "section", section, create)
            If objSection Is Nothing Then Return Nothing
            Return FindElement(objSection, "setting", key, create)
        End Function

        ''' <summary>
        ''' The child element of the given kind with the given name attribute, made when asked to.
        ''' </summary>
        Private Function FindElement(ByVal parent As XmlElement, ByVal kind As String, ByVal name As String, ByVal create As Boolean) As XmlElement
            For Each objElement As XmlElement In parent.SelectNodes(kind)
                If objElement.GetAttribute("name") = name Then Return objElement
            Next
            If Not create Then Return Nothing
            Dim objNew As XmlElement = m_document.CreateElement(kind)
            objNew.SetAttribute("name", name)
            Return CType(parent.AppendChild(objNew), XmlElement)
        End Function

    End Class

End Namespace
