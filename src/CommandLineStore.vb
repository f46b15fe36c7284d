''' <summary>
''' Shared state, set once by Parse, holding the farm or field chosen on the command line for the
''' rest of the program.
''' </summary>
Public Class CommandLineStore

    Private Shared isCommandLine As Boolean = False
    Private Shared selectedCommandLineMode As CommandLineMode
    Private Shared selectedFarmGuidResponse As RecordingWS.FarmGuidResponse
    Private Shared selectedFieldGuidResponse As RecordingWS.FieldGuidResponse
    Private Shared selectedDefsFilename As String = ""
    Public Shared Function IsCommandLineMode() As Boolean
        Return isCommandLine
    End Function


    Public Shared Function GetCommandLineMode() As CommandLineMode
        Return selectedCommandLineMode
    End Function
    Public Shared Function GetSelectedDefsFile() As String
        Return selectedDefsFilename
    End Function


    ''' <summary>
    ''' Any mode other than Farm reads the field response. That response is Nothing unless a field
    ''' was given.
    ''' </summary>
    Public Shared Function GetCustomerGuid() As String
        If selectedCommandLineMode = CommandLineMode.Farm Then
            Return selectedFarmGuidResponse.data.CustomerGuid
        Else
            Return selectedFieldGuidResponse.data.CustomerGuid
        End If
    End Function

    Public Shared Function GetFarmGuid() As String
        If selectedCommandLineMode = CommandLineMode.Farm Then
            Return selectedFarmGuidResponse.data.FarmGuid
        Else
            Return selectedFieldGuidResponse.data.FarmGuid
        End If
    End Function

    Public Shared Function GetFieldGuid() As String
        If selectedCommandLineMode = CommandLineMode.Farm Then
            ' In farm mode no single field is chosen.
            Return Nothing
        Else
            Return selectedFieldGuidResponse.data.FieldGuid
        End If
    End Function

    Public Shared Sub Parse()
        Dim args() As String = System.Environment.GetCommandLineArgs()

        'Deal with the case where no command line parameters are present - normal program startup
        If args.Count = 1 Then
            ' args(0) is the program path, so a count of 1 means no arguments were given.
            isCommandLine = False
            Exit Sub
        End If

        'If BBC is called via the command line then the first parameter is the command line, follwoed by the parameters to process

        isCommandLine = True
        Dim selectedFieldExternalId As String = ""
        Dim selectedFarmExternalId As String = ""

        'Read the parameter name / value pairs
        For i = 1 To args.Count - 2 Step 2
            If args(i) = "/defsfile" Then selectedDefsFilename = args(i + 1)
            If args(i) = "/selectedfield" Then selectedFieldExternalId = args(i + 1)
            If args(i) = "/selectedfarm" Then selectedFarmExternalId = args(i + 1)
        Next

        'If we have the defs filename then try and import it
        If selectedDefsFilename <> "" Then WebSync.ImportDefsFile()

        'Set the selected farm guid
        If selectedFarmExternalId <> "" Then
            selectedFarmGuidResponse = FarmInfoWS.GetFarmGuidsByExternalId(selectedFarmExternalId)
            selectedCommandLineMode = CommandLineMode.Farm
        End If

        'Set the selected field guid - will override farm if both passed on command line
        If selectedFieldExternalId <> "" Then
            selectedFieldGuidResponse = FieldInfoWS.GetFieldGuidsByExternalId(selectedFieldExternalId)
            selectedCommandLineMode = CommandLineMode.Field
        End If

    End Sub

End Class
