''' <summary>
''' Title panel asking for a licence, with the title text supplied by the caller.
''' </summary>
Public Class BuyALicence
    Public Sub New(Message As String)

        ' This call is required by the designer.
        InitializeComponent()
        ' This must follow InitializeComponent, which creates the label and sets its default
        ' title.
        LicenceBlurbTitleLabel.Text = Message

    End Sub
End Class
