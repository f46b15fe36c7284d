' Stand-in for the ObjectListView list control (BrightIdeasSoftware): a column that shows one
' aspect of each row's object, read by reflection.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms

Namespace BrightIdeasSoftware

    ''' <summary>
    ''' Returns what a cell shows as its image: a key or index into the list's SmallImageList, or
    ''' an Image.
    ''' </summary>
    Public Delegate Function ImageGetterDelegate(rowObject As Object) As Object

    Public Class OLVColumn
        Inherits ColumnHeader

        Public Enum ButtonSizingMode
            ''' <summary>The button fits its text plus ButtonPadding, at most ButtonMaxWidth wide.</summary>
            TextBounds
            ''' <summary>The button is ButtonSize, centred in the cell.</summary>
            FixedBounds
            ''' <summary>The button fills the cell.</summary>
            CellBounds
        End Enum

        ''' <summary>
        ''' A field, property or parameterless function of the row object, matched without regard
        ''' to case; dots reach into members ("crop.cropName").
        ''' </summary>
        Public Property AspectName As String
        ''' <summary>
        ''' A String.Format pattern for the aspect, such as "{0:d}"; empty shows ToString.
        ''' </summary>
        Public Property AspectToStringFormat As String
        Public Property ImageGetter As ImageGetterDelegate
        Public Property Renderer As IRenderer

        ''' <summary>
        ''' The cell shows a button with the aspect's text (none when the text is empty); a click on
        ''' it raises the list's ButtonClick.
        ''' </summary>
        Public Property IsButton As Boolean
        Public Property ButtonSizing As ButtonSizingMode = ButtonSizingMode.TextBounds
        Public Property ButtonSize As Size?
        Public Property ButtonPadding As Size?
        Public Property ButtonMaxWidth As Integer

        ''' <summary>
        ''' With the list's CellEditActivation set, a click on the cell starts an edit.
        ''' </summary>
        Public Property IsEditable As Boolean = True

        ' Kept for the designer files; the stand-in does not act on them.
        Public Property FillsFreeSpace As Boolean
        Public Property Groupable As Boolean = True
        Public Property Hideable As Boolean = True
        Public Property IsVisible As Boolean = True
        Public Property MinimumWidth As Integer = -1
        Public Property MaximumWidth As Integer = -1
        Public Property Sortable As Boolean = True

        Private Const Flags As BindingFlags = BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase

        ''' <summary>
        ''' The aspect's value for the row object; Nothing when a member on the way is missing or
        ''' Nothing.
        ''' </summary>
        Public Function GetValue(rowObject As Object) As Object
            If String.IsNullOrEmpty(AspectName) Then Return Nothing
            Dim value As Object = rowObject
            For Each name As String In AspectName.Split("."c)
                If value Is Nothing Then Return Nothing
                Dim type As Type = value.GetType()
                Dim prop As PropertyInfo = type.GetProperty(name, Flags, Nothing, Nothing, Type.EmptyTypes, Nothing)
                Dim field As FieldInfo = type.GetField(name, Flags)
                Dim method As MethodInfo = type.GetMethod(name, Flags, Nothing, Type.EmptyTypes, Nothing)
                If prop IsNot Nothing Then
                    value = prop.GetValue(value, Nothing)
                ElseIf field IsNot Nothing Then
                    value = field.GetValue(value)
                ElseIf method IsNot Nothing Then
                    value = method.Invoke(value, Nothing)
                Else
                    Return Nothing
                End If
            Next
            Return value
        End Function

        ''' <summary>
        ''' The cell's text: the aspect formatted with AspectToStringFormat.
        ''' </summary>
        Public Function GetStringValue(rowObject As Object) As String
            Dim value As Object = GetValue(rowObject)
            If value Is Nothing Then Return ""
            If String.IsNullOrEmpty(AspectToStringFormat) Then Return value.ToString()
            Return String.Format(AspectToStringFormat, value)
        End Function

        ''' <summary>
        ''' Writes an edited value back to the aspect's field or property, converted to its type.
        ''' A function aspect is not written.
        ''' </summary>
        Public Sub PutValue(rowObject As Object, newValue As Object)
            If String.IsNullOrEmpty(AspectName) Then Return
            Dim names As String() = AspectName.Split("."c)
            Dim target As Object = rowObject
            If names.Length > 1 Then
                Dim parent As New OLVColumn With {.AspectName = String.Join(".", names, 0, names.Length - 1)}
                target = parent.GetValue(rowObject)
            End If
            If target Is Nothing Then Return
            Dim name As String = names.Last()
            Dim prop As PropertyInfo = target.GetType().GetProperty(name, Flags, Nothing, Nothing, Type.EmptyTypes, Nothing)
            Dim field As FieldInfo = target.GetType().GetField(name, Flags)
            If prop IsNot Nothing AndAlso prop.CanWrite Then
                prop.SetValue(target, ConvertTo(newValue, prop.PropertyType), Nothing)
            ElseIf field IsNot Nothing AndAlso Not field.IsInitOnly Then
                field.SetValue(target, ConvertTo(newValue, field.FieldType))
            End If
        End Sub

        Private Shared Function ConvertTo(value As Object, type As Type) As Object
            If value Is Nothing OrElse type.IsInstanceOfType(value) Then Return value
            Return Convert.ChangeType(value, If(Nullable.GetUnderlyingType(type), type))
        End Function

        ''' <summary>
        ''' The image ImageGetter gives for the row, looked up in the image list when it is a key or
        ''' an index.
        ''' </summary>
        Public Function GetImage(rowObject As Object, images As ImageList) As Image
            If ImageGetter Is Nothing Then Return Nothing
            Dim result As Object = ImageGetter(rowObject)
            If TypeOf result Is Image Then Return CType(result, Image)
            If images Is Nothing Then Return Nothing
            If TypeOf result Is String AndAlso images.Images.ContainsKey(CStr(result)) Then Return images.Images(CStr(result))
            If TypeOf result Is Integer AndAlso CInt(result) >= 0 AndAlso CInt(result) < images.Images.Count Then Return images.Images(CInt(result))
            Return Nothing
        End Function

        ''' <summary>
        ''' Where the button with this text is drawn in the cell.
        ''' </summary>
        Public Function GetButtonBounds(cell As Rectangle, text As String, font As Font) As Rectangle
            Dim size As Size = cell.Size
            Select Case ButtonSizing
                Case ButtonSizingMode.FixedBounds
                    size = ButtonSize.GetValueOrDefault(cell.Size)
                Case ButtonSizingMode.TextBounds
                    Dim padding As Size = ButtonPadding.GetValueOrDefault(New Size(10, 2))
                    size = TextRenderer.MeasureText(text, font) + padding + padding
                    If ButtonMaxWidth > 0 Then size.Width = Math.Min(size.Width, ButtonMaxWidth)
            End Select
            Dim bounds As New Rectangle(cell.X + (cell.Width - size.Width) \ 2, cell.Y + (cell.Height - size.Height) \ 2, size.Width, size.Height)
            bounds.Intersect(cell)
            Return bounds
        End Function
    End Class

End Namespace
