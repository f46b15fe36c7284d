Imports System.Windows.Forms

''' <summary>
''' The control of a program's form or view by its designer name (the designer's fields are Friend
''' to the program).
''' </summary>
Friend Module FormControls

    Friend Function Find(Of T As Control)(parent As Control, name As String) As T
        Return CType(parent.Controls.Find(name, True).Single(), T)
    End Function

End Module
