''' <summary>
''' Displays the details of the customer currently selected in CustomerStore as label text. Calling
''' render fetches that customer's record by GUID from CustomerInfoWS, caches it in
''' currentCustomerInfo and copies each field onto its label. The edit button hands the cached
''' record to an EditCustomerInfoView, so render must have run first.
''' </summary>
Public Class CustomerRecordingView
    Dim currentCustomerInfo As CustomerInfo
    Private Sub CustomerRecordingView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Dock = DockStyle.Fill
    End Sub

    Private Sub getCustomerInfo()
        ' Guid.Parse throws a FormatException when the stored Guid string is not in a valid GUID
        ' format, so the labels and the cache stay unchanged.
        currentCustomerInfo = CustomerInfoWS.GetCustomerInfoByGUID(Guid.Parse(CustomerStore.getState.selectedCustomer.Guid))
        setCustomerInfo(currentCustomerInfo)
    End Sub


    Public Sub render()
        getCustomerInfo()
    End Sub

    Private Sub setCustomerInfo(info As CustomerInfo)
        Me.CompanyNameLabel.Text = info.companyName
        Me.CompanyTelephoneLabel.Text = info.companyTelephone
        Me.CompanyEmailLabel.Text = info.companyEmail
        Me.ContactNameLabel.Text = info.contactName
        Me.ContactTelephoneLabel.Text = info.contactTelephone
        Me.ContactMobileLabel.Text = info.contactMobile
        Me.ContactEmailLabel.Text = info.contactEmail
        Me.Address1Label.Text = info.address1
        Me.Address2Label.Text = info.address2
        Me.CityLabel.Text = info.city
        Me.CountyLabel.Text = info.county
        Me.CountryLabel.Text = info.country
        Me.PostcodeLabel.Text = info.postcode
    End Sub


    Private Sub FieldInfoEdit_Click(sender As Object, e As EventArgs) Handles FieldInfoEdit.Click
        ' The company name goes in as the only label argument for the edit view.
        Dim labelArgs As String() = New String() {currentCustomerInfo.companyName}
        frmMain.RecordingLayout.showFormView(New EditCustomerInfoView(Me.currentCustomerInfo), "Edit Customer Information", labelArgs)
    End Sub
End Class
