''' <summary>
''' Writes the points of a job file out as a KML document: ExportBoundaryAsKML writes them as one
''' styled polygon outline, and ExportPointJobAsKML writes them as one named placemark per point
''' inside a folder. Both load the job with the PWXML reader and read the whole job before opening
''' the output, then build the KML by hand, line by line, with a StreamWriter. Nothing is written
''' when the job file fails to load. A failure to create the output file shows a message and returns
''' without writing.
''' </summary>
Public Class KMLHelper
    Shared Sub ExportBoundaryAsKML(ByVal xmlfilename As String, ByVal newfullfilename As String, ByVal fieldname As String)
        Dim onWrite As IO.StreamWriter = Nothing
        ' Points are read only after LoadXMLFile has succeeded and ReadWholeJob has run.
        Dim pwXML As New Patchwork.Libraries.PWXML.Win32.PWXML
        If pwXML.LoadXMLFile(xmlfilename) = True Then
            pwXML.ReadWholeJob()

            Try
                ' This StreamWriter constructor overwrites any existing file at that path and
                ' writes UTF-8 by default, which matches the encoding declared in the header.
                onWrite = New IO.StreamWriter(newfullfilename)
            Catch ex As Exception
                MsgBox("There was a problem creating the file", MsgBoxStyle.OkCancel, "Problem")
                Return
            End Try

            Try
                onWrite.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                onWrite.WriteLine("<kml xmlns = ""http://www.opengis.net/kml/2.2"">")
                onWrite.WriteLine("<Placemark>")
                ' Escape turns characters such as & and < into entities, so a field named "A & B"
                ' is written as "A &amp; B" and the XML stays well formed.
                onWrite.WriteLine("<name>" & System.Security.SecurityElement.Escape(fieldname) & "</name>")
                onWrite.WriteLine("<StyleMap id = ""default"">")
                onWrite.WriteLine("<Pair>")
                onWrite.WriteLine("<key>normal</key>")
                onWrite.WriteLine("<styleUrl>#default0</styleUrl>")
                onWrite.WriteLine("</Pair>")
                onWrite.WriteLine("<Pair>")
                onWrite.WriteLine("<key>highlight</key>")
                onWrite.WriteLine("<styleUrl>#hl</styleUrl>")
                onWrite.WriteLine("</Pair>")
                onWrite.WriteLine("</StyleMap>")
                onWrite.WriteLine("<Style id = ""default0"">")
                onWrite.WriteLine("<LineStyle>")
                ' KML colours are written as alpha, then blue, green and red hex pairs, so the
                ' first two digits set the opacity.
                onWrite.WriteLine("<color>ffff0000</color>")
                onWrite.WriteLine("</LineStyle>")
                onWrite.WriteLine("<PolyStyle>")
                onWrite.WriteLine("<color>800000aa</color>")
                onWrite.WriteLine("</PolyStyle>")
                onWrite.WriteLine("</Style>")
                onWrite.WriteLine("<Style id = ""hl"">")
                onWrite.WriteLine("<IconStyle>")
                onWrite.WriteLine("<scale>1.2</scale>")
                onWrite.WriteLine("</IconStyle>")
                onWrite.WriteLine("<LineStyle>")
                onWrite.WriteLine("<color>ffff0000</color>")
                onWrite.WriteLine("</LineStyle>")
                onWrite.WriteLine("<PolyStyle>")
                onWrite.WriteLine("<color>800000aa</color>")
                onWrite.WriteLine("</PolyStyle>")
                onWrite.WriteLine("</Style>")
                onWrite.WriteLine("<Polygon>")
                onWrite.WriteLine("<outerBoundaryIs>")
                onWrite.WriteLine("<LinearRing>")
                onWrite.WriteLine("<coordinates>")
                ' Each point becomes one "longitude,latitude,0" line, in stored order.
                ' InvariantCulture keeps the decimal point, so 52.5 is never written as 52,5,
                ' which would split into an extra coordinate. A job with no points runs the loop
                ' zero times and leaves the coordinates empty.
                For loop1 As Long = 0 To pwXML.PWXMLPointCount - 1
                    Dim textTBS As String = pwXML.PWXMLPoints(loop1).Longitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & pwXML.PWXMLPoints(loop1).Latitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",0"
                    onWrite.WriteLine(textTBS)
                Next
                onWrite.WriteLine("</coordinates></LinearRing></outerBoundaryIs></Polygon></Placemark></kml>")
                onWrite.Flush()
                onWrite.Close()

            Catch ex As Exception
                ' The error is not passed on. The writer is only flushed and closed so that the
                ' file handle is released, and whatever was written so far stays in the file.
                onWrite.Flush()
                onWrite.Close()
            End Try

        End If

    End Sub

    Shared Sub ExportPointJobAsKML(ByVal xmlfilename As String, ByVal newfullfilename As String, ByVal fieldname As String)
        Dim onWrite As IO.StreamWriter = Nothing
        Dim pwXML As New Patchwork.Libraries.PWXML.Win32.PWXML
        If pwXML.LoadXMLFile(xmlfilename) = True Then
            pwXML.ReadWholeJob()

            Try
                onWrite = New IO.StreamWriter(newfullfilename)
            Catch ex As Exception
                MsgBox("There was a problem creating the file", MsgBoxStyle.OkCancel, "Problem")
                Return
            End Try

            Try
                onWrite.WriteLine("<?xml version=""1.0"" encoding=""UTF-8""?>")
                onWrite.WriteLine("<kml xmlns = ""http://www.opengis.net/kml/2.2"">")
                onWrite.WriteLine("<Document>")
                onWrite.WriteLine("<Folder>")
                onWrite.WriteLine("<name>" & System.Security.SecurityElement.Escape(fieldname) & "</name>")
                onWrite.WriteLine("<open>1</open>")
                ' Each point gets one Placemark named from its escaped Text, with the same
                ' longitude-first, invariant-culture coordinate order as the boundary export.
                For loop1 As Long = 0 To pwXML.PWXMLPointCount - 1
                    onWrite.WriteLine("<Placemark>")
                    onWrite.WriteLine("<name>" & System.Security.SecurityElement.Escape(pwXML.PWXMLPoints(loop1).Text) & "</name>")
                    onWrite.WriteLine("<Point>")
                    Dim textTBS As String = "<coordinates>" & pwXML.PWXMLPoints(loop1).Longitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & pwXML.PWXMLPoints(loop1).Latitude.ToString(System.Globalization.CultureInfo.InvariantCulture) & ",0</coordinates>"
                    onWrite.WriteLine(textTBS)
                    onWrite.WriteLine("</Point></Placemark>")
                Next

                ' The closing tags follow the loop, so a job with no points still gives a complete
                ' document with an empty folder.
                onWrite.WriteLine("</Folder>")
                onWrite.WriteLine("</Document>")
                onWrite.WriteLine("</kml>")
                onWrite.Flush()
                onWrite.Close()

            Catch ex As Exception
                onWrite.Flush()
                onWrite.Close()
            End Try

        End If

    End Sub
End Class
