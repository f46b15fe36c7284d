''' <summary>
''' A user control for entering the products of a spray job against a cropping field, and for
''' entering the job's water rate and spray quality. One of the two init overloads must be called
''' before use. The new-job overload fills the product and spray-quality pickers. The edit overload
''' loads an existing record, locks the spray inputs and hides the product-entry panel. Products are
''' validated through formValidatorMain, appended to the shared sprayProducts list and shown in
''' SprayProductObjectList. Water rate and quality are checked separately by validateSprayInputs,
''' which compares them against that list.
''' </summary>
Public Class SprayJobFormPartial
    Inherits System.Windows.Forms.UserControl
    Implements IsForm
    Private croppingField As CroppingField
    Private formValidatorMain As FormValidation

    Public sprayValidatorMain As FormValidation

    ''' <summary>
    ''' Holds the products added by Save, the ones loaded on edit and what the delete button leaves
    ''' behind; every change is followed by SetObjects to refresh the list view.
    ''' </summary>
    Public sprayProducts As List(Of SprayProduct) = New List(Of SprayProduct)

    Private isEdit As Boolean = False
    Private jobInfoRecord As JobInfo

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Each panel has its own validator, so product-entry errors and water-rate/quality errors
        ' are cleared and reported independently.
        formValidatorMain = New FormValidation(Me.mainLayoutPanel)
        sprayValidatorMain = New FormValidation(Me.SprayLayoutPanel)
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' New-job setup; croppingField must be set before any target rate is typed, because
    ''' TargetRateInput_TextChanged multiplies by its cropArea.
    ''' </summary>
    Public Sub init(ByVal croppingField As CroppingField)
        Me.croppingField = croppingField
        Me.populateProducts()
        Me.populateSprayQuality()
    End Sub

    ''' <summary>
    ''' isEdit and jobInfoRecord are assigned before populateInputs, because populateSprayQuality
    ''' reads both to build its single-entry list.
    ''' </summary>
    Public Sub init(ByVal croppingField As CroppingField, ByVal jobInfoRecord As JobInfo)
        Me.croppingField = croppingField
        Me.isEdit = True
        Me.jobInfoRecord = jobInfoRecord

        ' --- USER FORM TWEAKS
        Me.relocateObjectList()

        Me.makeInputsReadOnly()
        Me.populateInputs(jobInfoRecord)

        Me.populateProducts(jobInfoRecord)
    End Sub

    ''' <summary>
    ''' Clears the entry fields and both validators' errors, but leaves sprayProducts and the list
    ''' view untouched.
    ''' </summary>
    Public Sub resetForm()
        Me.formValidatorMain.clearValidationErrors()
        Me.sprayValidatorMain.clearValidationErrors()
        Me.WaterRateInput.Text = ""
        Me.SprayQualityComboBox.SelectedItem = Nothing

        Me.ProductComboBox.SelectedItem = Nothing
        Me.TargetRateInput.Text = ""
        Me.TotalAmountInput.Text = ""
        Me.ReasonInput.Text = ""
    End Sub

    Private Sub populateProducts(ByVal jobInfoRecord As JobInfoWithProducts)
        'Populate on edit
        For Each jobProduct In jobInfoRecord.jobProducts
            Dim product = jobProduct.product
            Dim sprayProduct As New SprayProduct
            sprayProduct.Product = product
            ' Rates and totals are rounded to two decimals for display, for example a rate of
            ' 1.236 becomes 1.24.
            sprayProduct.TargetRate = Math.Round(jobProduct.rate, 2)
            sprayProduct.TotalAmount = Math.Round(jobProduct.total, 2)
            sprayProduct.Reason = jobProduct.reason
            sprayProduct.CanDelete = Nothing
            Me.sprayProducts.Add(sprayProduct)
        Next
        Me.SprayProductObjectList.SetObjects(Me.sprayProducts)
    End Sub

    Private Sub populateInputs(ByVal jobInfo As JobInfo)
        Me.WaterRateInput.Text = jobInfo.waterRate

        Me.populateSprayQuality()
    End Sub

    Private Sub makeInputsReadOnly()
        Me.WaterRateInput.Enabled = False
        Me.SprayQualityComboBox.Enabled = False
    End Sub

    Private Sub relocateObjectList()
        ' Removing mainLayoutPanel hides the product-entry inputs in edit mode, leaving the spray
        ' panel docked at the top and the product list at the bottom.
        Me.Controls.Remove(Me.mainLayoutPanel)
        Me.SprayLayoutPanel.Dock = DockStyle.Top

        Me.SprayProductObjectList.Dock = DockStyle.Bottom
    End Sub

    Private Sub populateProducts()

        Dim products = ProductWS.GetProductsByType(RecordingWS.ProductTypes.SPRAY)

        Me.ProductComboBox.DisplayMember = "Value"
        Me.ProductComboBox.ValueMember = "Key"

        Dim kvps = New List(Of KeyValuePair(Of Product, String))
        ' The placeholder sits at index 0 with a Nothing product, which is why IsForm_Validate
        ' treats SelectedIndex <= 0 as no selection.
        kvps.Add(New KeyValuePair(Of Product, String)(Nothing, "Please choose a Product..."))

        For Each product In products
            kvps.Add(New KeyValuePair(Of Product, String)(product, product.name))
        Next

        Me.ProductComboBox.DataSource = kvps
        Me.ProductComboBox.SelectedIndex = 0
    End Sub

    Private Sub populateSprayQuality()

        Me.SprayQualityComboBox.DisplayMember = "Value"
        Me.SprayQualityComboBox.ValueMember = "Key"

        Dim kvps = New List(Of KeyValuePair(Of RecordingWS.JobSprayQuality, String))

        'If Edit then only add the previous quality
        If (isEdit) Then
            ' In edit mode the only entry is the saved quality, so index 0 is a real value and
            ' validateSprayInputs skips its selection check.
            kvps.Add(New KeyValuePair(Of RecordingWS.JobSprayQuality, String)(jobInfoRecord.sprayQuality, jobInfoRecord.sprayQualityValue))
        Else
            ' The placeholder reuses COURSE as its key, so it cannot be told apart by value;
            ' validation rejects it by index 0 instead.
            kvps.Add(New KeyValuePair(Of RecordingWS.JobSprayQuality, String)(RecordingWS.JobSprayQuality.COURSE, "Please choose..."))
            kvps.Add(New KeyValuePair(Of RecordingWS.JobSprayQuality, String)(RecordingWS.JobSprayQuality.COURSE, "Coarse"))
            kvps.Add(New KeyValuePair(Of RecordingWS.JobSprayQuality, String)(RecordingWS.JobSprayQuality.COURSE_MEDIUM, "Coarse/Medium"))
            kvps.Add(New KeyValuePair(Of RecordingWS.JobSprayQuality, String)(RecordingWS.JobSprayQuality.MEDIUM, "Medium"))
            kvps.Add(New KeyValuePair(Of RecordingWS.JobSprayQuality, String)(RecordingWS.JobSprayQuality.MEDIUM_FINE, "Medium/Fine"))
            kvps.Add(New KeyValuePair(Of RecordingWS.JobSprayQuality, String)(RecordingWS.JobSprayQuality.FINE, "Fine"))
        End If

        Me.SprayQualityComboBox.DataSource = kvps
        Me.SprayQualityComboBox.SelectedIndex = 0
    End Sub

    Public Function getDirtyStatus() As Boolean Implements IsForm.getDirtyStatus
        ' Reflects only the product-entry validator, not the spray-input validator.
        Return formValidatorMain.isDirty
    End Function

    Public Function Serialize() As Object Implements IsForm.Serialize
        Dim sprayProduct = New SprayProduct

        sprayProduct.Product = ProductComboBox.SelectedValue
        ' Double.Parse throws on non-numeric text, so Save calls this only after validation has
        ' passed.
        sprayProduct.TargetRate = Double.Parse(TargetRateInput.Text)
        sprayProduct.TotalAmount = Double.Parse(TotalAmountInput.Text)
        sprayProduct.Reason = ReasonInput.Text

        Return sprayProduct
    End Function

    Public Function SerializeSprayInputs() As SprayInputs
        Dim sprayInputs = New SprayInputs

        ' Throws if the water rate is empty or non-numeric, so validateSprayInputs should pass
        ' first.
        sprayInputs.waterRate = Double.Parse(WaterRateInput.Text)
        sprayInputs.sprayQuality = SprayQualityComboBox.SelectedValue

        Return sprayInputs
    End Function

    Public Function Save() As Boolean Implements IsForm.Save
        ' Validation runs before the check, and a failed Save leaves sprayProducts unchanged.
        IsForm_Validate()
        If Not formValidatorMain.isValid() Then
            Return False
        End If

        Dim sprayProduct As SprayProduct = Serialize()
        sprayProducts.Add(sprayProduct)
        Return True
    End Function

    Public Sub validateSprayInputs()
        Me.sprayValidatorMain.clearValidationErrors()
        ' The ElseIf chain reports at most one water-rate error. For example, 600 fails the 20–500
        ' range check before the product comparison is reached.
        If WaterRateInput.Text = "" Then
            Me.sprayValidatorMain.addValidationError("Please enter a value", WaterRateGroupBox)
        ElseIf FormValidation.isInputNotInRange(WaterRateInput.Text, 20, 500) Then
            Me.sprayValidatorMain.addValidationError("Please enter a rate between 20 and 500", WaterRateGroupBox)
        ElseIf hasGreaterTargetRate(Double.Parse(WaterRateInput.Text)) Then
            Me.sprayValidatorMain.addValidationError("No Target Rate can be greater than Water Rate", WaterRateGroupBox)
        End If

        If Not isEdit AndAlso SprayQualityComboBox.SelectedIndex = 0 Then
            Me.sprayValidatorMain.addValidationError("Please select a Spray quality", SprayQualityGroupBox)
        End If
    End Sub

    Private Function hasGreaterTargetRate(ByVal waterRate As Double)
        ' Find returns the first product whose rate exceeds the water rate, or Nothing when none
        ' does; the result is the product itself, not an index.
        Dim sprayProductIdx = sprayProducts.Find(Function(sprayProduct) sprayProduct.TargetRate > waterRate)
        If sprayProductIdx Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Each field uses an ElseIf chain, so it shows at most one message, while different fields can
    ''' all report errors at once.
    ''' </summary>
    Private Sub IsForm_Validate() Implements IsForm.Validate
        Me.formValidatorMain.clearValidationErrors()

        If ProductComboBox.SelectedIndex <= 0 Then
            Me.formValidatorMain.addValidationError("Please select a product", ProductGroupBox)
        ElseIf Not ProductComboBox.SelectedValue.productType = RecordingWS.ProductTypes.SPRAY Then
            Me.formValidatorMain.addValidationError("Please select a fertiliser product", ProductGroupBox)
        End If

        If TargetRateInput.Text = "" Then
            Me.formValidatorMain.addValidationError("Please enter a value", TargetRateGroupBox)
        ElseIf Not Double.TryParse(WaterRateInput.Text, 0) Then
            Me.formValidatorMain.addValidationError("Please provide a valid Water Rate first", TargetRateGroupBox)
        ElseIf FormValidation.isInputTooLarge(TargetRateInput.Text, Double.Parse(WaterRateInput.Text)) Then
            Me.formValidatorMain.addValidationError("Target Rate can't be greater than Water Rate", TargetRateGroupBox)
        End If

        If TotalAmountInput.Text = "" Then
            Me.formValidatorMain.addValidationError("Please enter a value", TotalAmountGroupBox)
        ElseIf Not Double.TryParse(TotalAmountInput.Text, 0) Then
            Me.formValidatorMain.addValidationError("Please enter a valid value", TotalAmountGroupBox)
        End If

        ' The reason is optional; only its length of 100 characters is checked.
        If FormValidation.isInputTooLong(ReasonInput.Text, 100) Then
            Me.formValidatorMain.addValidationError("Reason can only be 100 characters long", ReasonGroupBox)
        End If
    End Sub

    Private Sub AddButton_Click(sender As Object, e As EventArgs) Handles AddButton.Click
        Dim act = Me.Save()

        If (act) Then
            ' The list view is refreshed only after a successful Save; on failure the validator's
            ' errors stay on screen.
            Me.SprayProductObjectList.SetObjects(Me.sprayProducts)
        Else
            Return
        End If
    End Sub

    Private Sub FertiliserProducts_ButtonClick(sender As Object, e As BrightIdeasSoftware.CellClickEventArgs) Handles SprayProductObjectList.ButtonClick

        ' Only clicks in the CanDelete column act. After a Yes answer, the clicked model is
        ' removed from sprayProducts and the view is reset.
        If e.Column.AspectName.Equals("CanDelete") Then
            Dim actRes = MsgBox("Are you sure you want to delete the product with name: " + e.Model.Product.Name + "?", MsgBoxStyle.YesNo, "Delete")

            If actRes = MsgBoxResult.Yes Then
                Dim selectedItem = e.Model
                sprayProducts.Remove(selectedItem)
                Me.SprayProductObjectList.SetObjects(Me.sprayProducts)
            Else
                Return
            End If

        End If
    End Sub

    Private Sub TargetRateInput_TextChanged(sender As Object, e As EventArgs) Handles TargetRateInput.TextChanged
        Dim targetRateText = TargetRateInput.Text
        ' Partial or non-numeric input leaves the total amount as it was.
        If Not Double.TryParse(targetRateText, 0) Then
            Return
        End If

        Dim targetRate = Double.Parse(targetRateText)

        ' The total is crop area times target rate, rounded to two decimals, for example 12.5 ×
        ' 1.5 = 18.75.
        Dim area As Double = CType(Math.Round(Me.croppingField.cropArea * targetRate, 2), Double)
        TotalAmountInput.Text = area
    End Sub

End Class
