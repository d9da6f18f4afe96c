' Stand-in for the XMLSettings library: sections of settings in an XML file.
Imports System.Xml

Namespace XMLSettings.XMLSettings

    Public Class myXMLSettings

        Private m_filePath As String
        Private m_document As New XmlDocument

        Public Sub New(ByVal appName As String, ByVal filePath As String)
            m_filePath = filePath
            If IO.File.Exists(filePath) Then m_document.Load(filePath) Else m_document.AppendChild(m_document.CreateElement(appName))
        End Sub

        Public Function GetSectionNames() As String()
            Return m_document.DocumentElement.ChildNodes.Cast(Of XmlNode).Select(Function(objSection) objSection.Name).ToArray
        End Function

        Public Function GetSettingStr(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
            Return If(m_document.DocumentElement(section)?(key)?.InnerText, defaultValue)
        End Function

        Public Function GetSettingInt(ByVal section As String, ByVal key As String, ByVal defaultValue As Integer) As Integer
            Return GetSettingStr(section, key, defaultValue)
        End Function

        Public Sub SaveSettingStr(ByVal section As String, ByVal key As String, ByVal value As String)
            Dim objSection As XmlNode = If(m_document.DocumentElement(section), m_document.DocumentElement.AppendChild(m_document.CreateElement(section)))
            Dim objSetting As XmlNode = If(objSection(key), objSection.AppendChild(m_document.CreateElement(key)))
            objSetting.InnerText = value
            m_document.Save(m_filePath)
        End Sub

        Public Sub SaveSettingInt(ByVal section As String, ByVal key As String, ByVal value As Integer)
            SaveSettingStr(section, key, value)
        End Sub

        Public Sub DeleteSection(ByVal section As String)
            If m_document.DocumentElement(section) IsNot Nothing Then m_document.DocumentElement.RemoveChild(m_document.DocumentElement(section))
            m_document.Save(m_filePath)
        End Sub

    End Class

End Namespace
