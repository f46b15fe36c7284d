''' <summary>
''' Wraps web service calls. A WebException, or a TargetInvocationException from an async result,
''' shows the connection dialog and then either retries or exits the application.
''' </summary>
Public Class ConnectionErrorUtil

    ' Shows the Exception Message in the dialog box with the message as a string pass in as a parameter
    Private Shared Sub showExceptionDialog(ByVal [Message] As String)
        connectionErrorDialog.setMessage([Message])
        connectionErrorDialog.dialog.Open()
    End Sub

    ''' <summary>
    ''' Run a function and retry if the webException occurs
    ''' </summary>
    ''' <typeparam name="T">
    ''' resulting type of the function that's handled by the connection checker, will not return a value if
    ''' the user has chosen not to reconnect at the dialog which reads '[Name of app] has lost access to the BlackBox server.' and the application should then exit,
    ''' </typeparam>
    ''' <param name="functionToRun">a function to run with connection checking</param>
    ''' <returns>the value returned by the function
    '''          <para/>
    '''          or, if the function throws a web exception and the user does not reconnect, nothing (should exit the app)
    '''          </returns>
    Public Shared Function withConnection(Of T)(ByVal functionToRun As Func(Of T)) As T
        Try
            Return functionToRun()
        Catch e As Exception When TypeOf e Is Net.WebException OrElse TypeOf e Is Reflection.TargetInvocationException
            ' When this is False because the dialog is already open, execution falls out of the
            ' Try and the default value of T is returned.
            If handleWebException(e.Message) Then
                ' Retries by calling itself, so every accepted retry runs functionToRun again from
                ' the start.
                Return withConnection(Of T)(functionToRun)
            End If
        End Try
    End Function

    ''' <summary>
    '''  Run a sub and retry if the webException occurs
    ''' </summary>
    ''' <param name="subToRun">a sub to run with connection checking</param>
    ''' <returns>Nothing, runs the sub</returns>
    Public Shared Function withConnection(ByVal subToRun As Action)
        Try
            subToRun()
        Catch e As Exception When TypeOf e Is Net.WebException OrElse TypeOf e Is Reflection.TargetInvocationException
            If handleWebException(e.Message) Then
                withConnection(subToRun)
            End If
        End Try
        ' This overload has no As clause, so it returns Object and the value is always Nothing.
        Return Nothing
    End Function

    ''' <summary>
    '''  Asynchronously run a function and retry if the webException occurs
    ''' </summary>
    ''' <typeparam name="T">
    ''' resulting type of the function that's handled by the connection checker, will not return a value if
    ''' the user has chosen not to reconnect at the dialog which reads '[Name of app] has lost access to the BlackBox server.' and the application should then exit,
    ''' </typeparam>
    ''' <param name="functionToRun">a function to run with connection checking</param>
    ''' <param name="functionToReRun">method to run synchronously in case connection is restored</param>
    ''' <returns>
    ''' <para>(result, bool) tuple, where bool is false, if call was successful (no need for rerun), true - otherwise (functionToReRun has been run if the user reconnected)</para>
    '''    1. the value returned by the function (first 'value' in tuple) and false (in the second 'value'),
    '''       or, if the function throws a web exception, nothing and true,
    ''' </returns>
    Public Shared Function withAsyncConnection(Of T)(ByVal functionToRun As Func(Of T), ByVal functionToReRun As Action) As (T, Boolean)
        Try
            Return (functionToRun(), False)
        Catch e As Exception When TypeOf e Is Net.WebException OrElse TypeOf e Is Reflection.TargetInvocationException
            If handleWebException(If(e.InnerException?.Message, e.Message)) Then
                functionToReRun()
            End If
        End Try

        ' Reached on every caught failure, whether or not functionToReRun ran, so callers see True
        ' and must not use the first value.
        Return (Nothing, True)
    End Function

    Private Shared Function handleWebException(ByVal [message] As String) As Boolean
        ' Only one dialog is shown at a time. A failure while it is open returns False without
        ' asking, so that call gives up.
        If Not connectionErrorDialog.dialog.isFormOpen Then
            showExceptionDialog([message])
            If connectionErrorDialog.shouldRetry Then
                Return True
            Else
                ' Application.Exit only asks message loops to close. End then stops the process at
                ' once, so no code runs after the user declines.
                Application.Exit()
                End
            End If
        End If
        Return False
    End Function

End Class
