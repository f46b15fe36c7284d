''' <summary>
''' Lets the user edit a farm's name and, unless the farm shares the customer's address, its own
''' address, starting from the FarmInfo passed to the constructor. Two FormValidation instances, one
''' per layout panel, collect errors separately for the farm-name section and the address section.
''' Save marks both as dirty and runs IsForm_Validate. Only when both sections are valid does it
''' serialise the inputs into an EditFarmDTO and send them through FarmInfoWS. A changed name is
''' then written into CustomerStore, the farm's local storage is deleted and the main form's
''' customer tree is rebuilt.
''' </summary>
Public Class EditFarmInfoForm
    Implements IsForm

    Dim farmValidator As FormValidation
    Dim addressValidator As FormValidation

    Dim farmInfo As FarmInfo

    Sub New(ByVal farmInfo As FarmInfo)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        farmValidator = New FormValidation(FarmLayoutPanel)
        addressValidator = New FormValidation(AddressLayoutPanel)
        ' The farmInfo field must be assigned before PopulateForm runs, because every value shown
        ' is read from it.
        Me.farmInfo = farmInfo
        PopulateForm()
    End Sub

    Private Sub PopulateForm()

        FarmNameInput.Text = farmInfo.farmName
        ' Setting Checked to True can raise the CheckedChanged handler below, which hides the
        ' address panel and its label.
        SameAsCustomerYesButton.Checked = farmInfo.addressSameAsCustomer

        ' When the address is shared, the address inputs keep their designer contents, and
        ' Serialize ignores them in that case.
        If farmInfo.addressSameAsCustomer = False Then
            AddressLine1Input.Text = farmInfo.address1
            AddressLine2Input.Text = farmInfo.address2
            CityInput.Text = farmInfo.city
            CountyInput.Text = farmInfo.county
            CountryInput.Text = farmInfo.country
            PostCodeInput.Text = farmInfo.postcode
        End If

    End Sub

    Private Sub SameAsCustomerButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SameAsCustomerYesButton.CheckedChanged
        ' Only the Yes button is handled, so the address panel is visible exactly while that
        ' button is unchecked.
        If sender.checked Then
            AddressLayoutPanel.Hide()
            AddressLabel.Hide()
        Else
            AddressLayoutPanel.Show()
            AddressLabel.Show()
        End If
    End Sub

    Private Sub IsForm_Validate() Implements IsForm.Validate

        Dim farmName As String = FarmNameInput.Text
        Dim address1 As String = AddressLine1Input.Text
        Dim address2 As String = AddressLine2Input.Text
        Dim city As String = CityInput.Text
        Dim county As String = CountyInput.Text
        Dim country As String = CountryInput.Text
        Dim postcode As String = PostCodeInput.Text

        ' Errors from a previous run are cleared first, so each call reflects only the current
        ' input.
        farmValidator.clearValidationErrors()
        addressValidator.clearValidationErrors()

        If (FormValidation.isInputEmpty(farmName)) Then
            farmValidator.addValidationError("Please enter a Farm Name", FarmNameGroupBox)
        ElseIf (FormValidation.isInputTooLong(farmName, 50)) Then
            farmValidator.addValidationError("Farm must not exeed 50 characters", FarmNameGroupBox)
        End If

        If SameAsCustomerNoButton.Checked Then
            If (FormValidation.isInputEmpty(address1)) Then
                addressValidator.addValidationError("Please enter an address", AddressLine1GroupBox)
            ElseIf (FormValidation.isInputTooLong(address1, 50)) Then
                addressValidator.addValidationError("Address line 1 must not exeed 50 characters", AddressLine1GroupBox)
            End If

            If (FormValidation.isInputTooLong(address2, 50)) Then
                addressValidator.addValidationError("Address line 2 must not exeed 50 characters", AddressLine2GroupBox)
            End If

            If (FormValidation.isInputEmpty(city)) Then
                addressValidator.addValidationError("Please enter a city", CityGroupBox)
            ElseIf (FormValidation.isInputTooLong(city, 50)) Then
                addressValidator.addValidationError("City must not exeed 50 characters", CityGroupBox)
            End If

            If (FormValidation.isInputTooLong(county, 50)) Then
                addressValidator.addValidationError("County must not exeed 50 characters", CountyGroupBox)
            End If

            If (FormValidation.isInputTooLong(country, 50)) Then
                addressValidator.addValidationError("Country must not exeed 50 characters", CountryGroupBox)
            End If

            If (FormValidation.isInputEmpty(postcode)) Then
                addressValidator.addValidationError("Please enter a Postcode", PostcodeGroupBox)
                Exit Sub
            ElseIf (FormValidation.isInputTooLong(postcode, 15)) Then
                addressValidator.addValidationError("Postcode must not exeed 15 characters", PostcodeGroupBox)
            End If
        End If
    End Sub

    Function getDirtyStatus() As Boolean Implements IsForm.getDirtyStatus
        ' Or evaluates both validators, and the form counts as dirty if either section is.
        Return farmValidator.isDirty Or addressValidator.isDirty
    End Function

    Function Serialize() As Object Implements IsForm.Serialize

        Dim eFDTO As New RecordingWS.EditFarmDTO

        eFDTO.FarmId = farmInfo.farmId
        eFDTO.FarmName = FarmNameInput.Text
        eFDTO.AddressSameAsCustomer = SameAsCustomerYesButton.Checked

        ' With a shared address, the DTO's address properties are left at their defaults and only
        ' AddressSameAsCustomer is set.
        If (SameAsCustomerNoButton.Checked) Then
            eFDTO.Address1 = AddressLine1Input.Text
            eFDTO.Address2 = AddressLine2Input.Text
            eFDTO.City = CityInput.Text
            eFDTO.County = CountyInput.Text
            eFDTO.Country = CountryInput.Text
            eFDTO.Postcode = PostCodeInput.Text
        End If

        Return eFDTO

    End Function

    Function Save() As Boolean Implements IsForm.Save

        'handle showing red lines for form when accepting
        farmValidator.isDirty = True
        addressValidator.isDirty = True

        ' Validation runs after the dirty flags are set and before isValid is read, so the result
        ' reflects the current inputs.
        IsForm_Validate()

        If (farmValidator.isValid AndAlso addressValidator.isValid()) Then

            Dim eFDTO = Serialize()
            FarmInfoWS.UpdateFarmInfo(eFDTO)
            ' The dirty flags are cleared only after UpdateFarmInfo returns, so a call that throws
            ' leaves the form dirty.
            farmValidator.isDirty = False
            addressValidator.isDirty = False
            ' This form never updates farmInfo, so this compares the name as originally loaded
            ' with the submitted one.
            If farmInfo.farmName <> eFDTO.farmName Then
                farmNameChange(eFDTO.farmName)
            End If

            Return True
        End If

        Return False

    End Function

    Private Sub farmNameChange(farmName As String)

        ' The store's current state supplies both the selected customer and the farm to rename.
        Dim State As CustomerState = CustomerStore.GetState()

        Dim Farm As Farm = State.selectedFarm
        Farm.Name = farmName

        ' The renamed farm is dispatched together with the unchanged selected customer as an
        ' UPDATE_SELECTED_FARM action.
        CustomerStore.SetState(New CustomerAction(CustomerActionType.UPDATE_SELECTED_FARM, New CustomerPayload(State.selectedCustomer, Farm)))

        ' The Guids come from the state snapshot taken above, whose selectedFarm is the same Farm
        ' object that was just renamed.
        FileHelper.DeleteLocalStorageForThisFarm(State.selectedCustomer.Guid, State.selectedFarm.Guid)


        'need to rebuild the tree - sub nodes of farm need to be removed and added back in
        UtilHelper.ShowPleaseWait("Updating farm")

        frmMain.CustomerTree.UpdateTreeForCustomer(State.selectedCustomer)
        ' The wait indicator is hidden only after the tree rebuild returns.
        UtilHelper.HidePleaseWait()

    End Sub

End Class
