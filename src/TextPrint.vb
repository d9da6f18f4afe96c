Imports System.Drawing.Printing

Public Class TextPrint
    Inherits PrintDocument

    Private m_lines As String()
    Private m_line, m_column As Integer
    Public Font As New Font("Tahoma", 8)

    Public Sub New(ByVal text As String)
        ' Turning CRLF into LF first gives one array entry per line; an empty text gives one empty
        ' line.
        m_lines = Split(text.Replace(vbCrLf, vbLf), vbLf)
    End Sub

    ''' <summary>
    ''' Resetting here lets a second print of the same document start at the top.
    ''' </summary>
    Protected Overrides Sub OnBeginPrint(ByVal e As PrintEventArgs)
        m_line = 0
        m_column = 0
    End Sub

    ' Mono's printers take 1/100 inches for points: this draws in points.
    Protected Overrides Sub OnPrintPage(ByVal e As PrintPageEventArgs)
        e.Graphics.PageUnit = GraphicsUnit.Point
        ' Margins come in hundredths of an inch; multiplying by 0.72 gives points.
        Dim sngLeft As Single = e.MarginBounds.Left * 0.72F, sngWidth As Single = e.MarginBounds.Width * 0.72F
        Dim sngTop As Single = e.MarginBounds.Top * 0.72F, sngBottom As Single = e.MarginBounds.Bottom * 0.72F
        Dim sngHeight As Single = Font.GetHeight(e.Graphics)
        ' The OrElse lets a page's first line print even when it is taller than the margin area,
        ' so each page moves forward at least one line.
        Do While m_line < m_lines.Length AndAlso (sngTop + sngHeight <= sngBottom OrElse sngTop = e.MarginBounds.Top * 0.72F)
            Dim strRest As String = m_lines(m_line).Substring(m_column)
            Dim intChars As Integer = strRest.Length
            ' Drops one character at a time until the piece fits, but keeps at least one so a very
            ' narrow page still moves on.
            Do While intChars > 1 AndAlso e.Graphics.MeasureString(strRest.Substring(0, intChars), Font).Width > sngWidth
                intChars -= 1
            Loop
            e.Graphics.DrawString(strRest.Substring(0, intChars), Font, Brushes.Black, sngLeft, sngTop)
            sngTop += sngHeight
            m_column += intChars
            ' An empty line has length 0, so it is passed after drawing nothing.
            If m_column >= m_lines(m_line).Length Then
                m_line += 1
                m_column = 0
            End If
        Loop
        e.HasMorePages = m_line < m_lines.Length
    End Sub

End Class
