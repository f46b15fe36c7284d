''' <summary>
''' Edits the selected field's reference, area, soil type and soil texture. FieldRecordingView sets
''' fieldInfo to the field's current info before it opens the dialog; Save adds the info when the
''' field has none yet and edits it otherwise, then raises fieldInfoUpdated with the saved info.
''' </summary>
Public Class FieldInfoDialog
    Public dialog As ModalHelper = New ModalHelper(Me) With {.anchorScope = frmMain}
    Public fieldInfo As FieldInfo
    Private validator As FormValidation

    Public Shared Event fieldInfoUpdated(ByVal fieldInfo As FieldInfo)

    Private Sub FieldInfoDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        validator = New FormValidation(InputLayoutPanel)
        PopulateSoilLists()
        PopulateForm()
    End Sub

    ''' <summary>
    ''' The first entry of each list is an empty soil record shown as "-", which the service
    ''' stores as no soil type or texture.
    ''' </summary>
    Private Sub PopulateSoilLists()
        Dim soilTypes As New List(Of KeyValuePair(Of SoilType, String))
        soilTypes.Add(New KeyValuePair(Of SoilType, String)(New SoilType, "-"))
        For Each soilType In SoilStore.GetSoilTypesState()
            soilTypes.Add(New KeyValuePair(Of SoilType, String)(soilType, soilType.type))
        Next
        SoilTypeComboBox.DisplayMember = "Value"
        SoilTypeComboBox.ValueMember = "Key"
        SoilTypeComboBox.DataSource = soilTypes

        Dim soilTextures As New List(Of KeyValuePair(Of SoilTexture, String))
        soilTextures.Add(New KeyValuePair(Of SoilTexture, String)(New SoilTexture, "-"))
        For Each soilTexture In SoilStore.GetSoilTexturesState()
            soilTextures.Add(New KeyValuePair(Of SoilTexture, String)(soilTexture, soilTexture.texture))
        Next
        SoilTextureComboBox.DisplayMember = "Value"
        SoilTextureComboBox.ValueMember = "Key"
        SoilTextureComboBox.DataSource = soilTextures
    End Sub

    Private Sub PopulateForm()
        Dim area = CustomerStore.GetState().selectedField.sizeCustomer
        AreaInput.Text = If(area <> 0, area.ToString, "")

        If fieldInfo Is Nothing Then Exit Sub

        If fieldInfo.fieldReference IsNot Nothing Then
            ReferenceInput.Text = fieldInfo.fieldReference.Reference
        End If
        ' The stored soil records are SoilStore's own, so they are found by id in the lists.
        If fieldInfo.soilType IsNot Nothing Then
            SoilTypeComboBox.SelectedIndex = SoilStore.GetSoilTypesState().FindIndex(Function(soilType) soilType.id = fieldInfo.soilType.id) + 1
        End If
        If fieldInfo.soilTexture IsNot Nothing Then
            SoilTextureComboBox.SelectedIndex = SoilStore.GetSoilTexturesState().FindIndex(Function(soilTexture) soilTexture.id = fieldInfo.soilTexture.id) + 1
        End If
    End Sub

    ''' <summary>
    ''' The reference must be an Ordnance Survey grid reference, because the reference marker on
    ''' the map is placed at its position.
    ''' </summary>
    Private Sub handleValidation()
        validator.clearValidationErrors()

        Try
            GeoUKHelper.ConvertToLatLongForGMap(ReferenceInput.Text)
        Catch ex As Exception
            validator.addValidationError("Please enter a valid grid reference", ReferenceGroupBox)
        End Try

        If Not Double.TryParse(AreaInput.Text, Nothing) Then
            validator.addValidationError("Please enter a valid area", AreaGroupBox)
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        validator.isDirty = True
        handleValidation()

        If validator.isValid() Then
            Dim field As Field = CustomerStore.GetState().selectedField
            Dim reference As New FieldInfoReference(ReferenceInput.Text, GeoUKHelper.ConvertToLatLongForGMap(ReferenceInput.Text))
            Dim area As Double = Double.Parse(AreaInput.Text)
            Dim soilType As SoilType = SoilTypeComboBox.SelectedValue
            Dim soilTexture As SoilTexture = SoilTextureComboBox.SelectedValue

            ' Stored info always has a reference; the view's empty starting info and Nothing (no
            ' info found) both mean the field has none yet.
            Dim savedInfo As FieldInfo
            If fieldInfo Is Nothing OrElse fieldInfo.fieldReference Is Nothing Then
                savedInfo = FieldInfoWS.AddFieldInfo(field, reference, area, soilType, soilTexture)
            Else
                savedInfo = FieldInfoWS.EditFieldInfo(field, reference, area, soilType, soilTexture)
            End If

            validator.isDirty = False
            RaiseEvent fieldInfoUpdated(savedInfo)

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            dialog.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        dialog.Close()
    End Sub

    ''' <summary>
    ''' The view opens the default instance, so it is disposed on close and the next open starts
    ''' a fresh one.
    ''' </summary>
    Private Sub FieldInfoDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        MyBase.Dispose()
    End Sub
End Class
