''' <summary>
''' Shared selection of the customer tree. Every SetState makes a new CustomerState and raises
''' stateChange with it, which the recording, report and data-exchange views listen to.
''' </summary>
Public Class CustomerStore
    Shared currentCustomerState As New CustomerState

    Public Shared Event stateChange(customerState As CustomerState)

    Public Shared Function GetState() As CustomerState
        Return currentCustomerState
    End Function

    ''' <summary>
    ''' Selecting a level clears the levels below it; CLEAR_ALL clears all three. Returns the new
    ''' state.
    ''' </summary>
    Public Shared Function SetState(action As CustomerAction) As CustomerState
        Dim newState As New CustomerState
        Select Case action.type
            Case CustomerActionType.UPDATE_SELECTED_CUSTOMER
                newState.selectedCustomer = action.payload.customer
            Case CustomerActionType.UPDATE_SELECTED_FARM
                newState.selectedCustomer = action.payload.customer
                newState.selectedFarm = action.payload.farm
            Case CustomerActionType.UPDATE_SELECTED_FIELD
                newState.selectedCustomer = action.payload.customer
                newState.selectedFarm = action.payload.farm
                newState.selectedField = action.payload.field
        End Select
        currentCustomerState = newState
        RaiseEvent stateChange(currentCustomerState)
        Return currentCustomerState
    End Function
End Class
