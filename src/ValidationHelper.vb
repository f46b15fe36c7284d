''' <summary>
''' Checks on what the user types into names that go into PWXML job files and the file names made
''' from them.
''' </summary>
Public Class ValidationHelper

    ''' <summary>
    ''' Characters a job file's XML or a file name can't take as typed, and the "~" and "|" that
    ''' separate records and fields in device data.
    ''' </summary>
    Private Const RefusedCharacters As String = "<>&""'\/:*?|~"

    ''' <summary>
    ''' True when the key may be typed into a customer, farm or field name. Control keys are
    ''' refused; the forms let Backspace through before asking.
    ''' </summary>
    Public Shared Function ValidateKeyPressForPWXML(ByVal key As Char) As Boolean
        Return Not Char.IsControl(key) AndAlso Not RefusedCharacters.Contains(key)
    End Function

End Class
