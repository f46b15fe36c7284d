''' <summary>
''' A change to send to CustomerStore.SetState. CLEAR_ALL takes no payload.
''' </summary>
Public Class CustomerAction
    Public type As CustomerActionType
    Public payload As CustomerPayload

    Public Sub New(type As CustomerActionType, payload As CustomerPayload)
        Me.type = type
        Me.payload = payload
    End Sub
End Class
