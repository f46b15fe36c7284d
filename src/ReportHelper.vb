''' <summary>
''' Text for the printed reports, in Arial at a point size, placed at a position of the page.
''' </summary>
Public Class ReportHelper

    ''' <summary>
    ''' Text centred on x, its top at y; colour Nothing is black.
    ''' </summary>
    Public Shared Sub DrawCenterText(ByVal g As Graphics, ByVal text As String, ByVal size As Single, ByVal x As Single, ByVal y As Single, ByVal bold As Boolean, Optional ByVal colour As Color = Nothing)
        Dim format As New StringFormat With {.Alignment = StringAlignment.Center}
        g.DrawString(text, New Font("Arial", size, If(bold, FontStyle.Bold, FontStyle.Regular)), New SolidBrush(If(colour.IsEmpty, Color.Black, colour)), x, y, format)
    End Sub

    ''' <summary>
    ''' Black text starting at x, its top at y.
    ''' </summary>
    Public Shared Sub DrawLeftText(ByVal g As Graphics, ByVal text As String, ByVal size As Single, ByVal x As Single, ByVal y As Single)
        g.DrawString(text, New Font("Arial", size), Brushes.Black, x, y)
    End Sub

    Public Shared Sub DrawLeftBoldText(ByVal g As Graphics, ByVal text As String, ByVal size As Single, ByVal x As Single, ByVal y As Single)
        g.DrawString(text, New Font("Arial", size, FontStyle.Bold), Brushes.Black, x, y)
    End Sub

End Class
