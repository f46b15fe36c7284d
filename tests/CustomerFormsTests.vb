Imports System.Windows.Forms

''' <summary>
''' The forms that add to the customer tree, driven through their own buttons against the WebTrack
''' stand-in.
''' </summary>
<Collection("WebTrack")>
Public Class CustomerFormsTests

    Public Sub New(webTrack As WebTrackFixture)
        webTrack.SignIn()
    End Sub

    <Fact>
    Public Sub AddCustomerMakesTheCustomerThatTheReloadedListHolds()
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

End Class
