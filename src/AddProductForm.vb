Imports BlackBoxCore.RecordingWS

Public Class AddProductForm
    Implements IsForm

#Region "Members"
    Private formValidatorMain As FormValidation
    Private chemicalValidator As FormValidation
    ''' <summary>
    ''' Key for the placeholder entry. It must differ from every real product type key (0 to 2), so
    ''' choosing the placeholder never matches Fertiliser or Organic.
    ''' </summary>
    Const pleaseChooseValue As Integer = 1000
#End Region
    
#Region "Public Interface"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        formValidatorMain = New FormValidation(MainLayoutPanel)
        ' The nutrient panel gets its own validator so its errors attach to that layout, and so
        ' the main panel's validity can be read apart from it.
        chemicalValidator = New FormValidation(ChemicalValueLayout)
    End Sub

    Private Sub AddProductForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        populateProductType()
        populateProductUnit()
        ' Called after the combos are filled so all six nutrient inputs start at "0", whatever
        ' type the combo shows.
        Me.defaultChemValues()
    End Sub

    ''' <summary>
    ''' Populate the drop down with the selectable options for product type
    ''' the data will be stored as integers but displayed as text so that
    ''' the enum can operate as a filter (ProductTypes taken from UI for purposes of
    ''' populating the KVP) so tying the type directly to the utilised list and
    ''' relying on the order subscripts of the enum to be the same as the index positions
    ''' of the list is a potential weakness
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub populateProductType()
        ProductTypeCombo.DisplayMember = "Value"
        ProductTypeCombo.ValueMember = "Key"

        Dim types = New List(Of KeyValuePair(Of Long, String))
        ' The placeholder must stay first, because IsForm_Validate treats SelectedIndex 0 as "no
        ' type chosen".
        types.Add(New KeyValuePair(Of Long, String)(AddProductForm.pleaseChooseValue, "Please choose a ProductType..."))

        ' These keys are compared with ProductTypes.FERTILISER and ProductTypes.ORGANIC in
        ' Serialize and in the SelectedIndexChanged handler, so they must match those enum values.
        types.Add(New KeyValuePair(Of Long, String)(0L, "Fertiliser"))
        types.Add(New KeyValuePair(Of Long, String)(1L, "Organic"))
        types.Add(New KeyValuePair(Of Long, String)(2L, "Spray"))
        
        ProductTypeCombo.DataSource = types
        'The default SelectedIndex is -1 but this causes a SelectedIndexChanged for the combo and 2 Handles were firing for it. _
        'so the value has to be set at something that fits within the range and can be processed.
        ProductTypeCombo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Populate the productUnit drop down with values
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub populateProductUnit()
        ProductUnitCombo.DisplayMember = "Value"
        ProductUnitCombo.ValueMember = "Key"
        Dim units = New List(Of KeyValuePair(Of Long, String))
        'The values will come back through the WS as longs and strings, the dropdowns will display as strings, need to _
        'keep the type of the Key as the type for the DTO which is stored in the Value of the selectedValue property _
        'for the combobox, also the key should be the primary key of the value stored in the db
        units.Add(New KeyValuePair(Of Long, String)(0L, "Kgs"))
        units.Add(New KeyValuePair(Of Long, String)(1L, "Ltrs"))

        ProductUnitCombo.DataSource = units
        ' Unit has no placeholder entry and always starts on Kgs, so IsForm_Validate has nothing
        ' to check for it.
        ProductUnitCombo.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Sets the default chemical values in all the chemical inputs
    ''' </summary>
    Private Sub defaultChemValues()
        Me.NitrogenInput.Text = "0"
        Me.PhosphorusInput.Text = "0"
        Me.PotassiumInput.Text = "0"
        Me.MagnesiumInput.Text = "0"
        Me.LimeInput.Text = "0"
        Me.SulphurInput.Text = "0"
    End Sub

    Private Sub IsForm_Validate() Implements IsForm.Validate
        'Contains the logic for input validations on the essential fields and places error text in dependent
        'on which field has errors in it
        formValidatorMain.clearValidationErrors()
        chemicalValidator.clearValidationErrors()
        'Name
        If FormValidation.isInputEmpty(Me.ProductNameInput.Text) Then
            formValidatorMain.addValidationError("Please enter a product name", ProductNameGroupBox)
        ElseIf FormValidation.isInputTooLong(Me.ProductNameInput.Text, 50) Then
            formValidatorMain.addValidationError("Product Name can't be longer than 50 characters", ProductNameGroupBox)
        End If
        'Type
        If Me.ProductTypeCombo.SelectedIndex = 0 Then
            formValidatorMain.addValidationError("Please select a product type", ProductTypeGroupBox)
        End If
        'Code
        If FormValidation.isInputTooLong(Me.ProductCodeInput.Text, 20) Then
            formValidatorMain.addValidationError("Product Code can't be longer than 20 characters", ProductCodeGroupBox)
        End If
        'Manufacturer
        If FormValidation.isInputTooLong(Me.ManufacturerInput.Text, 30) Then
            formValidatorMain.addValidationError("Manufacturer can't be longer than 30 characters", ManufacturerGroupBox)
        End If
        'Chemcical Values
        If FormValidation.isInputNotInRange(Me.NitrogenInput.Text, 0, 100) Then
            chemicalValidator.addValidationError("Input must be a valid percent value", NitrogenGroupBox)
        End If
        If FormValidation.isInputNotInRange(Me.PhosphorusInput.Text, 0, 100) Then
            chemicalValidator.addValidationError("Input must be a valid percent value", PhosphorusGroupBox)
        End If
        If FormValidation.isInputNotInRange(Me.PotassiumInput.Text, 0, 100) Then
            chemicalValidator.addValidationError("Input must be a valid percent value", PotassiumGroupBox)
        End If
        If FormValidation.isInputNotInRange(Me.MagnesiumInput.Text, 0, 100) Then
            chemicalValidator.addValidationError("Input must be a valid percent value", MagnesiumGroupBox)
        End If
        If FormValidation.isInputNotInRange(Me.LimeInput.Text, 0, 100) Then
            chemicalValidator.addValidationError("Input must be a valid percent value", LimeGroupBox)
        End If
        If FormValidation.isInputNotInRange(Me.SulphurInput.Text, 0, 100) Then
            chemicalValidator.addValidationError("Input must be a valid percent value", SulphurGroupBox)
        End If
    End Sub
    ''' <summary>
    ''' Function used to determine the dirty status of the form and therefore whether or not validation should be triggered
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' Returns a boolean status based on the dirtiness status of the formValidator object
    ''' </remarks>
    Public Function getDirtyStatus() As Boolean Implements IsForm.getDirtyStatus
        Return formValidatorMain.isDirty Or chemicalValidator.isDirty
    End Function

    ''' <summary>
    ''' Maps the inputs for the form to the data transfer object for the form's group
    ''' </summary>
    ''' <returns>NewProductDTO</returns>
    ''' <remarks>
    ''' If the selectedType correspords to Fertiliser or Organic then the values of the chemicals will be set _
    ''' to the values in the appropriate text input fields, if not these values will be set to 0
    ''' </remarks>
    Public Function Serialize() As Object Implements IsForm.Serialize
        ' For types other than Fertiliser or Organic, each percentage is sent as Nothing and the
        ' hidden text is ignored.
        Dim doesStoreChems As Object = Me.ProductTypeCombo.SelectedValue = ProductTypes.FERTILISER _
                                                            Or Me.ProductTypeCombo.SelectedValue = ProductTypes.ORGANIC
        Return New RecordingWS.NewProductDTO() With
         {.ProductName = Me.ProductNameInput.Text,
          .ProductType = Me.ProductTypeCombo.SelectedValue,
          .ProductUnit = Me.ProductUnitCombo.SelectedValue,
          .ProductCode = Me.ProductCodeInput.Text,
          .Manufacturer = Me.ManufacturerInput.Text,
          .NPercent = If(doesStoreChems, Me.NitrogenInput.Text, Nothing),
          .PPercent = If(doesStoreChems, Me.PhosphorusInput.Text, Nothing),
          .KPercent = If(doesStoreChems, Me.PotassiumInput.Text, Nothing),
          .MgPercent = If(doesStoreChems, Me.MagnesiumInput.Text, Nothing),
          .LimePercent = If(doesStoreChems, Me.LimeInput.Text, Nothing),
          .SulphurPerecent = If(doesStoreChems, Me.SulphurInput.Text, Nothing)}
    End Function

    Public Function Save() As Boolean Implements IsForm.Save
        IsForm_Validate()
        ' Both panels must be free of errors before anything is sent. IsForm_Validate clears both
        ' first, so errors from an earlier attempt never block this one.
        If Not (Me.formValidatorMain.isValid AndAlso Me.chemicalValidator.isValid) Then
            Return False
        End If
        ' Only reached when both validators report no errors.
        ProductWS.AddProduct(Me.Serialize())
        Return True
    End Function
#End Region

    Private Sub ProductTypeCombo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ProductTypeCombo.SelectedIndexChanged
        'If the this combo's value changes then check to see what the new value is, if the index is 
        'set to fertiliser or organic then display the chemical values layout
        If sender.selectedValue = ProductTypes.FERTILISER Or sender.selectedValue = ProductTypes.ORGANIC Then
            'Display the layout
            ChemicalValueLayout.Visible = True
        Else
            ' Switching away from Fertiliser or Organic puts every nutrient field back to "0".
            ' Numbers typed earlier are not kept, and the hidden fields still hold a value inside
            ' the 0 to 100 range.
            ChemicalValueLayout.Visible = False
            'reset the textboxes with their default values
            Me.defaultChemValues()

        End If
    End Sub
End Class
