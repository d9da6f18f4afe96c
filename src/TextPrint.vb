Imports System.Drawing.Printing

''' <summary>
''' Prints a text over as many pages as it needs, wrapping lines wider than the page.
''' </summary>
Public Class TextPrint
    Inherits PrintDocument

    Private m_lines As String()
    Private m_font As Font = New Font("Tahoma", 8)
    Private m_line As Integer
    Private m_column As Integer

    Public Sub New(ByVal text As String)
        m_lines = text.Replace(vbCrLf, vbLf).Split(CChar(vbLf))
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
        m_line = 0
        m_column = 0
    End Sub

    ''' <summary>
    ''' Prints the next lines down the page's margins; a page takes at least one line. Each line is
    ''' drawn at a point, cut where it fits the margins' width and carried on below.
    ''' </summary>
    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        MyBase.OnPrintPage(e)
        ' Mono's printer graphics takes display units (1/100 inch) for points, so the page is drawn
        ' in points, the margins converted.
        e.Graphics.PageUnit = GraphicsUnit.Point
        Dim rctMargins As New RectangleF(e.MarginBounds.Left * 0.72F, e.MarginBounds.Top * 0.72F, e.MarginBounds.Width * 0.72F, e.MarginBounds.Height * 0.72F)
        Dim sngHeight As Single = m_font.GetHeight(e.Graphics)
        Dim sngTop As Single = rctMargins.Top
        Do While m_line < m_lines.Length AndAlso (sngTop + sngHeight <= rctMargins.Bottom OrElse sngTop = rctMargins.Top)
            Dim strRest As String = m_lines(m_line).Substring(m_column)
            Dim intChars As Integer = strRest.Length
            Do While intChars > 1 AndAlso e.Graphics.MeasureString(strRest.Substring(0, intChars), m_font).Width > rctMargins.Width
                intChars -= 1
            Loop
            e.Graphics.DrawString(strRest.Substring(0, intChars), m_font, Brushes.Black, rctMargins.Left, sngTop)
            sngTop += sngHeight
            If intChars < strRest.Length Then
                m_column += intChars
            Else
                m_line += 1
                m_column = 0
            End If
        Loop
        e.HasMorePages = m_line < m_lines.Length
    End Sub

End Class
