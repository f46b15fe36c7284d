Imports System.Windows.Forms

''' <summary>
''' The forms that add to the customer tree, driven through their own buttons against the WebTrack
''' stand-in.
''' </summary>
<Collection("WebTrack")>
Public Class CustomerFormsTests

    ''' <summary>
    ''' The collection shares one WebTrackFixture, but xUnit builds the class anew for each test, so
    ''' each test signs in again.
    ''' </summary>
    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
    End Sub

    <Fact>
    Public Sub AddCustomerMakesTheCustomerThatTheReloadedListHolds()
        ' The random suffix keeps the name unique in the shared account, so Assert.Single counts
        ' only this test's customer.
        Dim name As String = "Added " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Using form As New frmAddCustomer
            form.Show()
            Find(Of TextBox)(form, "txtCompanyName").Text = name
            Find(Of Button)(form, "btnAdd").PerformClick()
            Assert.Equal(DialogResult.OK, form.DialogResult)
        End Using

        ' As the callers do on OK (CustomerTree.ResetFarmFieldTree).
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        Assert.Single(CustomerData.Customers, Function(customer) customer.CompanyName = name)
    End Sub

    <Fact>
    Public Sub MoveAllJobsListsTheCustomerFarmAndFieldByName()
        Dim name As String = "Move To " & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The customer, farm and field are made through the web services directly, and then loaded
        ' into CustomerData so that the form's lists hold them.
        Dim customerGuid As String = CustomerInfoWS.AddCustomerWithExternalId(name, "").data.CustomerGuid
        Dim farmGuid As String = FarmInfoWS.AddFarmWithExternalId(customerGuid, "Home Farm", "").data.FarmGuid
        FieldInfoWS.AddFieldWithExternalId(farmGuid, "North Field", "")
        BBCoreWSHelper.UpdateListOfCustomersFaster()
        BBCoreWSHelper.UpdateListOfFarmsFaster(customerGuid)
        BBCoreWSHelper.UpdateListOfFieldsFaster(customerGuid, farmGuid)

        Using form As New frmMoveListOfJobs
            form.Show()
            Dim customers = Find(Of ComboBox)(form, "drpCustomer")
            ' The farm and field lists are expected to follow the customer choice, each showing
            ' its only entry by name.
            customers.SelectedIndex = CustomerData.GetCustomerIndexFromGuid(customerGuid)
            Assert.Equal(name, customers.Text)
            Assert.Equal("Home Farm", Find(Of ComboBox)(form, "drpFarm").Text)
            Assert.Equal("North Field", Find(Of ComboBox)(form, "drpField").Text)
        End Using
    End Sub

End Class
