''' <summary>
''' Checks the err field that every Recording and Reporting reply carries. The program catches only
''' connection errors (ConnectionErrorUtil), so a refused request is raised as one: the connection
''' dialog shows the reason, and Try again runs the call afresh.
''' </summary>
Public Class WebService

    ''' <summary>
    ''' Returns the reply's err when it is SUCCESS, or NOT_FOUND when allowNotFound is set, so the
    ''' caller can tell a missing record apart. Any other err throws a WebException.
    ''' </summary>
    Public Shared Function checkResponse(ByVal response As Object, Optional ByVal allowNotFound As Boolean = False) As Object
        Dim err As Object = response.err
        Dim errName As String = err.ToString()

        If errName = "SUCCESS" OrElse (allowNotFound AndAlso errName = "NOT_FOUND") Then
            Return err
        End If

        Dim reason As String
        Select Case errName
            Case "NOT_FOUND"
                reason = "The server could not find the record asked for."
            Case "UNAUTHORISED"
                reason = "The server did not accept this user. Please check the login details."
            Case Else
                reason = "The server refused the request (" & errName & ")."
        End Select

        ' The reason is also the inner exception, because withAsyncConnection shows the inner
        ' message.
        Throw New Net.WebException(reason, New ApplicationException(reason), Net.WebExceptionStatus.ProtocolError, Nothing)
    End Function

    ''' <summary>
    ''' A delete reply carries the deleted id instead of data; its err is checked the same way.
    ''' </summary>
    Public Shared Function checkResponseForDelete(ByVal response As RecordingWS.DeleteJobRecordResponse) As Object
        Return checkResponse(response)
    End Function

End Class
