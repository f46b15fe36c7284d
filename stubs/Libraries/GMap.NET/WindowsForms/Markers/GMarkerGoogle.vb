' Stand-in for the GMap.NET map library: the pin marker, drawn from a given image or as a
' plain coloured pin.
Imports System.Drawing

Namespace GMap.NET.WindowsForms.Markers

    Public Enum GMarkerGoogleType
        red_pushpin
        red_big_stop
        green_dot
        orange_dot
        blue_dot
    End Enum

    ''' <summary>
    ''' By default the bottom centre of the pin or image sits on the position.
    ''' </summary>
    Public Class GMarkerGoogle
        Inherits GMapMarker

        Private ReadOnly image As Bitmap
        Private ReadOnly colour As Color

        Public Sub New(p As PointLatLng, image As Bitmap)
            MyBase.New(p)
            Me.image = image
            Size = image.Size
            Offset = New Point(-Size.Width \ 2, -Size.Height)
        End Sub

        Public Sub New(p As PointLatLng, type As GMarkerGoogleType)
            MyBase.New(p)
            Select Case type
                Case GMarkerGoogleType.green_dot
                    colour = Color.LimeGreen
                Case GMarkerGoogleType.orange_dot
                    colour = Color.Orange
                Case GMarkerGoogleType.blue_dot
                    colour = Color.DodgerBlue
                Case Else
                    colour = Color.Red
            End Select
            Dim head As Integer = If(type = GMarkerGoogleType.red_big_stop, 18, 12)
            Size = New Size(head, head + 10)
            Offset = New Point(-head \ 2, -Size.Height)
        End Sub

        ''' <summary>
        ''' Draws the image, or a pin: a round head on a stem whose tip is the bottom centre.
        ''' </summary>
        Public Overrides Sub OnRender(g As Graphics, bounds As Rectangle)
            If image IsNot Nothing Then
                g.DrawImage(image, bounds)
                Return
            End If
            Dim tipX As Integer = bounds.X + bounds.Width \ 2
            g.DrawLine(Pens.Black, tipX, bounds.Y + bounds.Width \ 2, tipX, bounds.Bottom)
            Using brush As New SolidBrush(colour)
                g.FillEllipse(brush, bounds.X, bounds.Y, bounds.Width - 1, bounds.Width - 1)
            End Using
            g.DrawEllipse(Pens.Black, bounds.X, bounds.Y, bounds.Width - 1, bounds.Width - 1)
        End Sub
    End Class

End Namespace
