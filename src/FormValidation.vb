' Checks form input with shared predicates and shows each failure as a red label in the row below
' the failing control, inside a given TableLayoutPanel. Every predicate returns True when the
' input breaks its rule. An instance keeps the labels it adds, so isValid is True only until
' addValidationError is called, and clearValidationErrors removes and disposes them before the
' next round of checks.
Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Text

Public Class FormValidation

    Private validationErrorList As New List(Of Label)
    Private exceptionDisplayTable As TableLayoutPanel
    Public isDirty As Boolean = False

    Public Sub New(exceptionDisplayTable As TableLayoutPanel)
        Me.exceptionDisplayTable = exceptionDisplayTable
    End Sub

    ''' <summary>
    ''' Only the date parts are compared, so times of day are ignored; the result is True when the
    ''' first date is on an earlier day than the second, and False on the same day.
    ''' </summary>
    Public Shared Function isDateGreaterThan(firstDate As DateTime, secondDate As DateTime) As Boolean
        Return DateTime.Compare(firstDate.Date, secondDate.Date) < 0
    End Function

    ''' <summary>
    ''' Nothing also counts as empty, since VB's = treats Nothing like an empty string; text of only
    ''' spaces does not.
    ''' </summary>
    Public Shared Function isInputEmpty(text As String) As Boolean
        If (text = "") Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function isInputTooLong(text As String, charLimit As Integer) As Boolean
        If (text.Length > charLimit) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function isInputNotInRange(text As String, min As Double, max As Double) As Boolean
        ' Text that does not parse as a Double counts as out of range. Bounds are inclusive: with
        ' min 1 and max 10, "10" passes but "10.5" and "abc" fail.
        If (Not Double.TryParse(text, Nothing)) Then
            Return True
        Else
            Dim num As Double = Double.Parse(text)
            If (num < min Or num > max) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

    Public Shared Function isInputTooLarge(text As String, max As Double) As Boolean
        If (Not Double.TryParse(text, Nothing)) Then
            Return True
        ElseIf (Double.Parse(text) > max) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function isInputZero(text As String) As Boolean
        ' Unparsable text is reported the same as zero, so one check rejects both.
        If (Not Double.TryParse(text, Nothing)) Then
            Return True
        ElseIf (Double.Parse(text) = 0) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function isInvalidPhoneNumber(phoneNumber As String) As Boolean
        ' An empty number passes, so the field is optional; otherwise it needs optional leading
        ' plus signs, up to four digits with optional brackets, then only digits, spaces, dashes,
        ' dots or slashes.
        If (phoneNumber = "") Then
            Return False
        End If
        Dim regex As String = "^[+]*[(]{0,1}[0-9]{1,4}[)]{0,1}[-\s\./0-9]*$"
        If (Not System.Text.RegularExpressions.Regex.IsMatch(phoneNumber, regex)) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function isInvalidEmail(email As String) As Boolean
        ' An empty email passes; otherwise it needs an @ with at least one non-space character on
        ' each side and no whitespace anywhere.
        If (email = "") Then
            Return False
        End If
        Dim regex As String = "^\S+@\S+$"
        If (Not System.Text.RegularExpressions.Regex.IsMatch(email, regex)) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub addValidationError(text As String, invalidControl As Control)
        ' The invalid control must be a child of exceptionDisplayTable; its cell decides where the
        ' label goes, one row below in the same column.
        Dim columnIndex As Integer = exceptionDisplayTable.GetColumn(invalidControl)
        Dim rowIndex As Integer = exceptionDisplayTable.GetRow(invalidControl)

        Dim validationLabel As New Label()
        validationLabel.Text = text
        validationLabel.ForeColor = Color.Red
        validationLabel.AutoSize = True
        validationLabel.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        validationLabel.Margin = New Padding(10, 0, 0, 0)
        validationLabel.Font = New Font("Microsoft Sans Serif", 12)

        exceptionDisplayTable.Controls.Add(validationLabel, columnIndex, rowIndex + 1)
        validationErrorList.Add(validationLabel)
    End Sub

    Public Sub clearValidationErrors()
        ' Each label got its own Font, so the font is kept before the label is disposed and then
        ' disposed too.
        validationErrorList.ForEach(Sub(validationLabel As Label)
                                        Dim labelFont As Font = validationLabel.Font
                                        Me.exceptionDisplayTable.Controls.Remove(validationLabel)
                                        validationLabel.Dispose()
                                        labelFont.Dispose()
                                    End Sub)
        ' Emptying the list makes isValid True again.
        validationErrorList.Clear()
    End Sub

    Public Function isValid()
        Return validationErrorList.Count = 0
    End Function
End Class
