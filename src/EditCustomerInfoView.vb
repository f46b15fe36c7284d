''' <summary>
''' Edits one customer's company, address and contact details and sends the result to a web service.
''' The constructor copies a CustomerInfo into the inputs. Save sets isDirty on both validators,
''' runs IsForm_Validate, and only if both pass does it Serialize the inputs into an
''' EditCustomerDTO, pass that to CustomerInfoWS.UpdateCustomerInfo and clear isDirty again. Errors
''' are split between two FormValidation objects, one per layout panel.
''' </summary>
Public Class EditCustomerInfoView
    Implements IsForm

    ''' <summary>
    ''' Collects errors for the company and address inputs in CompanyLayoutPanel, while
    ''' contactValidator takes the contact inputs in ContactLayoutPanel.
    ''' </summary>
    Private companyValidator As FormValidation
    Private contactValidator As FormValidation
    ''' <summary>
    ''' Kept after prefilling so Serialize can copy its customerId into the DTO, since no input
    ''' holds the id.
    ''' </summary>
    Private customerInfo As CustomerInfo

    Public Sub New(ByVal customerInfo As CustomerInfo)
        InitializeComponent()

        ' Built after InitializeComponent because the layout panels they wrap must already exist.
        companyValidator = New FormValidation(CompanyLayoutPanel)
        contactValidator = New FormValidation(ContactLayoutPanel)
        Me.customerInfo = customerInfo
        ' Must come after customerInfo is assigned, since PopulateForm reads from that field.
        PopulateForm()

    End Sub

    ''' <summary>
    ''' Copies each CustomerInfo field into its matching input; customerId is not shown, so it
    ''' cannot be edited here.
    ''' </summary>
    Private Sub PopulateForm()
        CompanyNameInput.Text = customerInfo.companyName
        CompanyTelephoneInput.Text = customerInfo.companyTelephone
        CompanyEmailInput.Text = customerInfo.companyEmail

        AddressLine1Input.Text = customerInfo.address1
        AddressLine2Input.Text = customerInfo.address2
        CityInput.Text = customerInfo.city
        CountyInput.Text = customerInfo.county
        CountryInput.Text = customerInfo.country
        PostcodeInput.Text = customerInfo.postcode

        ContactNameInput.Text = customerInfo.contactName
        ContactTelephoneInput.Text = customerInfo.contactTelephone
        MobileInput.Text = customerInfo.contactMobile
        ContactEmailInput.Text = customerInfo.contactEmail

    End Sub

    Private Sub EditCustomerInfoView_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Both validators are cleared first so errors from an earlier run do not pile up. Each field
    ''' gets at most one error: with If/ElseIf, a 20-character telephone reports only the length
    ''' error and skips the format check.
    ''' </summary>
    Private Sub IsForm_Validate() Implements IsForm.Validate
        companyValidator.clearValidationErrors()
        contactValidator.clearValidationErrors()

        If FormValidation.isInputEmpty(CompanyNameInput.Text) Then
            companyValidator.addValidationError("Please enter a Company Name", CompanyNameGroupBox)
        ElseIf FormValidation.isInputTooLong(CompanyNameInput.Text, 50) Then
            companyValidator.addValidationError("Company must not exeed 50 characters", CompanyNameGroupBox)
        End If

        If FormValidation.isInputTooLong(CompanyTelephoneInput.Text, 16) Then
            companyValidator.addValidationError("Telephone must not exeed 16 characters", CompanyTelephoneGroupBox)
        ElseIf FormValidation.isInvalidPhoneNumber(CompanyTelephoneInput.Text) Then
            companyValidator.addValidationError("Telephone number is invalid", CompanyTelephoneGroupBox)
        End If

        If FormValidation.isInputTooLong(CompanyEmailInput.Text, 128) Then
            companyValidator.addValidationError("Email must not exeed 128 characters", CompanyEmailGroupBox)
        ElseIf FormValidation.isInvalidEmail(CompanyEmailInput.Text) Then
            companyValidator.addValidationError("Email is invalid", CompanyEmailGroupBox)
        End If


        ' Address errors go to companyValidator, so they count against the company panel's
        ' isValid.
        If FormValidation.isInputEmpty(AddressLine1Input.Text) Then
            companyValidator.addValidationError("Please enter an address", AddressLine1GroupBox)
        ElseIf FormValidation.isInputTooLong(AddressLine1Input.Text, 50) Then
            companyValidator.addValidationError("Address line 1 must not exeed 50 characters", AddressLine1GroupBox)
        End If

        If FormValidation.isInputTooLong(AddressLine2Input.Text, 50) Then
            companyValidator.addValidationError("Address line 2 must not exeed 50 characters", AddressLine2GroupBox)
        End If

        If FormValidation.isInputEmpty(CityInput.Text) Then
            companyValidator.addValidationError("Please enter a city", CityGroupBox)
        ElseIf FormValidation.isInputTooLong(CityInput.Text, 50) Then
            companyValidator.addValidationError("City must not exeed 50 characters", CityGroupBox)
        End If

        If FormValidation.isInputTooLong(CountyInput.Text, 50) Then
            companyValidator.addValidationError("County must not exeed 50 characters", CountyGroupBox)
        End If

        If FormValidation.isInputTooLong(CountryInput.Text, 50) Then
            companyValidator.addValidationError("Country must not exeed 50 characters", CountryGroupBox)
        End If

        If FormValidation.isInputTooLong(PostcodeInput.Text, 15) Then
            companyValidator.addValidationError("Postcode must not exeed 15 characters", PostcodeGroupBox)
        End If

        ' From here on, errors go to contactValidator instead.
        If FormValidation.isInputTooLong(ContactNameInput.Text, 50) Then
            contactValidator.addValidationError("Contact name must not exeed 50 characters", ContactNameGroupBox)
        End If



        If FormValidation.isInputTooLong(ContactTelephoneInput.Text, 16) Then
            contactValidator.addValidationError("Telephone must not exeed 16 characters", ContactTelephoneGroupBox)
        ElseIf FormValidation.isInvalidPhoneNumber(ContactTelephoneInput.Text) Then
            contactValidator.addValidationError("Telephone number is invalid", ContactTelephoneGroupBox)
        End If

        If FormValidation.isInputTooLong(MobileInput.Text, 16) Then
            contactValidator.addValidationError("Mobile must not exeed 16 characters", MobileGroupBox)
        ElseIf FormValidation.isInvalidPhoneNumber(MobileInput.Text) Then
            contactValidator.addValidationError("Mobile number is invalid", MobileGroupBox)
        End If


        If FormValidation.isInputTooLong(ContactEmailInput.Text, 128) Then
            contactValidator.addValidationError("Contact email must not exeed 128 characters", ContactEmailGroupBox)
        ElseIf FormValidation.isInvalidEmail(ContactEmailInput.Text) Then
            contactValidator.addValidationError("Contact email is invalid", ContactEmailGroupBox)
        End If
    End Sub

    ''' <summary>
    ''' Only companyValidator.isDirty is read; the contact validator's flag does not affect the
    ''' result.
    ''' </summary>
    Public Function getDirtyStatus() As Boolean Implements IsForm.getDirtyStatus
        Return companyValidator.isDirty
    End Function

    ''' <summary>
    ''' Returned as Object to match IsForm; the id comes from the originally loaded record, so the
    ''' update targets the same customer whatever is typed.
    ''' </summary>
    Public Function Serialize() As Object Implements IsForm.Serialize
        Dim editDto As New RecordingWS.EditCustomerDTO
        With editDto
            .CustomerId = customerInfo.customerId
            .CompanyName = CompanyNameInput.Text
            .CompanyTelephone = CompanyTelephoneInput.Text
            .CompanyEmail = CompanyEmailInput.Text

            .Address1 = AddressLine1Input.Text
            .Address2 = AddressLine2Input.Text
            .City = CityInput.Text
            .County = CountyInput.Text
            .Country = CountryInput.Text
            .Postcode = PostcodeInput.Text

            .ContactName = ContactNameInput.Text
            .ContactTelephone = ContactTelephoneInput.Text
            .ContactMobile = MobileInput.Text
            .ContactEmail = ContactEmailInput.Text
        End With

        Return editDto
    End Function

    Public Function Save() As Boolean Implements IsForm.Save
        ' Validation runs before Serialize, so input that fails either validator is never sent.
        ' Both validators are checked with AndAlso, so one failing panel is enough to return
        ' False.
        companyValidator.isDirty = True
        contactValidator.isDirty = True
        IsForm_Validate()
        If companyValidator.isValid() AndAlso contactValidator.isValid() Then
            ' If this call throws, the exception propagates and both isDirty flags stay True.
            CustomerInfoWS.UpdateCustomerInfo(Serialize())
            companyValidator.isDirty = False
            contactValidator.isDirty = False
            Return True
        End If

        Return False
    End Function



End Class
