' Stand-in for the maker's dBase class in Patchwork.Libraries.PWXML.Win32: reads and writes the
' .dbf attribute table of a shape file (dBase III), handing on to
' NetTopologySuite.IO.Esri.Shapefile. Written from the program's callers (ShapeImportHelper,
' ShapeExportHelper, the shape import forms).
Imports System.Globalization
Imports System.IO
Imports NetTopologySuite.IO.Esri.Dbf
Imports NetTopologySuite.IO.Esri.Dbf.Fields

Namespace Patchwork.Libraries.PWXML.Win32

    Public Enum FieldType
        Numeric
        Charactor
    End Enum

    Public Class DBFFieldsType
        Public FieldName As String
        Public FieldType As FieldType
        Public FieldLength As Integer
        Public FieldDecimals As Integer
    End Class

    ''' <summary>
    ''' One row: each column's value as text, in column order.
    ''' </summary>
    Public Class DBFRecordType
        Public DBFRecordField As New List(Of String)
    End Class

    Public Class PWDBase
        Public DBFFields As New List(Of DBFFieldsType)
        Public DBFRecords As New List(Of DBFRecordType)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' A new table. Files are always written as dBase III (Version 3) stamped with the day
        ''' they are written, which is the date the callers pass.
        ''' </summary>
        Public Sub New(ByVal Version As Integer, ByVal Year As Integer, ByVal Month As Integer, ByVal Day As Integer)
        End Sub

        Public ReadOnly Property DBFFieldCount As Integer
            Get
                Return DBFFields.Count
            End Get
        End Property

        Public Sub AddDBFField(ByVal Name As String, ByVal Type As FieldType, ByVal Length As Integer, ByVal Decimals As Integer)
            DBFFields.Add(New DBFFieldsType With {.FieldName = Name, .FieldType = Type, .FieldLength = Length, .FieldDecimals = Decimals})
        End Sub

        ''' <summary>
        ''' A new empty row; returns its 0-based index.
        ''' </summary>
        Public Function AddDBFRecord() As Integer
            Dim record As New DBFRecordType
            record.DBFRecordField.AddRange(Enumerable.Repeat("", DBFFields.Count))
            DBFRecords.Add(record)
            Return DBFRecords.Count - 1
        End Function

        ''' <summary>
        ''' Text is the number as the current culture writes it; it is cut to Width characters.
        ''' </summary>
        Public Sub SetRecordValueForColumnForNumber(ByVal Column As Integer, ByVal Record As Integer, ByVal Text As String, ByVal Width As Integer)
            DBFRecords(Record).DBFRecordField(Column) = Left(Text, Width)
        End Sub

        Public Sub SetRecordValueForColumnForText(ByVal Column As Integer, ByVal Record As Integer, ByVal Text As String, ByVal Width As Integer)
            DBFRecords(Record).DBFRecordField(Column) = Left(Text, Width)
        End Sub

        ''' <summary>
        ''' Reads the columns and rows; numbers come back as current-culture text. A missing file
        ''' leaves the table empty.
        ''' </summary>
        Public Sub DBFReadFile(ByVal Filename As String)
            DBFFields.Clear()
            DBFRecords.Clear()
            If Not File.Exists(Filename) Then Return
            Using reader As New DbfReader(Filename, Nothing)
                For Each f As DbfField In reader.Fields
                    DBFFields.Add(New DBFFieldsType With {
                        .FieldName = f.Name,
                        .FieldType = If(f.FieldType = DbfType.Character, FieldType.Charactor, FieldType.Numeric),
                        .FieldLength = f.Length,
                        .FieldDecimals = f.NumericScale})
                Next
                While reader.Read()
                    Dim record As New DBFRecordType
                    For Each f As DbfField In reader.Fields
                        record.DBFRecordField.Add(If(f.Value Is Nothing, "", Convert.ToString(f.Value)))
                    Next
                    DBFRecords.Add(record)
                End While
            End Using
        End Sub

        Public Sub DBFWriteFile(ByVal Filename As String)
            Dim fields As New List(Of DbfField)
            For Each f In DBFFields
                ' dBase field names hold at most 10 characters.
                Dim name As String = Left(f.FieldName, 10)
                If f.FieldType = FieldType.Charactor Then
                    fields.Add(New DbfCharacterField(name, f.FieldLength))
                Else
                    fields.Add(New DbfNumericDoubleField(name, f.FieldLength, f.FieldDecimals))
                End If
            Next
            Using writer As New DbfWriter(Filename, fields, System.Text.Encoding.GetEncoding(28591))
                For Each record In DBFRecords
                    For i As Integer = 0 To fields.Count - 1
                        Dim text As String = record.DBFRecordField(i)
                        If DBFFields(i).FieldType = FieldType.Charactor Then
                            fields(i).Value = text
                        ElseIf String.IsNullOrWhiteSpace(text) Then
                            fields(i).Value = Nothing
                        Else
                            fields(i).Value = Double.Parse(text, CultureInfo.CurrentCulture)
                        End If
                    Next
                    writer.Write()
                Next
            End Using
        End Sub

        ''' <summary>
        ''' The John Deere form is the same dBase III file.
        ''' </summary>
        Public Sub DBFWriteJohnDeereFile(ByVal Filename As String)
            DBFWriteFile(Filename)
        End Sub

    End Class

End Namespace
