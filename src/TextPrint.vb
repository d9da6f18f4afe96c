Imports System.Drawing.Printing

''' <summary>
''' Prints a text over as many pages as it needs, wrapping lines wider than the page.
''' </summary>
Public Class TextPrint
    Inherits PrintDocument

    Private m_text As String
    Private m_font As Font = New Font("Tahoma", 8)
    Private m_offset As Integer

    Public Sub New(ByVal text As String)
        m_text = text
    End Sub

    Public Property Font() As Font
        Get
            Return m_font
        End Get
        Set(ByVal Value As Font)
            m_font = Value
        End Set
    End Property

    Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
        MyBase.OnBeginPrint(e)
        m_offset = 0
    End Sub

    ''' <summary>
    ''' Fills the page's margins with as much of the rest of the text as fits, whole lines only.
    ''' </summary>
    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        Dim intChars, intLines As Integer
        Dim strRest As String = m_text.Substring(m_offset)
        Dim objFormat As New StringFormat(StringFormatFlags.LineLimit)
        e.Graphics.MeasureString(strRest, m_font, New SizeF(e.MarginBounds.Width, e.MarginBounds.Height), objFormat, intChars, intLines)
        e.Graphics.DrawString(strRest.Substring(0, intChars), m_font, Brushes.Black, e.MarginBounds, objFormat)
        m_offset += intChars
        e.HasMorePages = m_offset < m_text.Length
    End Sub

End Class
