' Wraps the recording web service's field, field-info, crop and cropping-field operations as
' shared methods. Blocking calls run inside ConnectionErrorUtil.withConnection. They fetch the
' user GUID, call the shared recordingWS proxy with the API key and run WebService.checkResponse.
' They then map the reply's data with a shared mapper or return the raw response. Non-blocking
' reads come in pairs: a Sub starts the proxy's Async call tagged with a userState Guid, and the
' matching Validate function takes the completed event's args and a reRender callback and maps
' them inside withAsyncConnection.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports Boxed.Mapping
Imports BlackBoxCore.RecordingWS

Public Class FieldInfoWS
	''' <summary>
	''' One proxy per class, built on first use of FieldInfoWS. The Async calls below all go through
	''' it, so their completions arrive through this instance's events, each carrying the userState
	''' it was started with.
	''' </summary>
	Public Shared recordingWS As RecordingWS.Recording = EndPoints.GetRecordingService()
	''' <summary>
	''' Mappers are shared read-only instances reused for every call. MapList applies the same
	''' mapping to each element of a reply's data list.
	''' </summary>
	Private Shared ReadOnly fieldInfoMapper As IMapper(Of FieldInfo_RecordDef, FieldInfo) = New FieldInfoMapper()
	Private Shared ReadOnly croppingFieldMapper As IMapper(Of CroppingFieldWithCrop, CroppingField) = New CroppingFieldMapper()
	Private Shared ReadOnly cropMapper As IMapper(Of Crop_RecordDef, CropWithVariety) = New CropMapper()
	Private Shared ReadOnly fieldsForMapMapper As IMapper(Of FieldsForFarmMapDTO, FieldForFarmMap) = New FieldForFarmMapMapper()

	'Get field by Guid
	Public Shared Function GetFieldByGUID(fieldGuid As Guid) As ViewFieldDTO
		Return ConnectionErrorUtil.withConnection(Function()
													  'Get UserGUID
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim getFieldRes As RecordingWS.FieldResponse = recordingWS.GetFieldByGUID(BBCoreWSHelper.APIKey, guid.ToString, fieldGuid.ToString)

													  WebService.checkResponse(getFieldRes)

													  ' Unlike the other reads, the service's DTO is
													  ' returned as it arrived, without a mapper.
													  Return getFieldRes.data
												  End Function)
	End Function

	Public Shared Sub GetFieldGuid(fieldGuid As String)

		'Get UserGUID
		Dim guid = BBCoreWSHelper.UserGuidCheck
		recordingWS.GetFieldByGUID(BBCoreWSHelper.APIKey, guid.ToString, fieldGuid)

	End Sub

	''' <summary>
	''' Starts the non-blocking form of GetFieldInfoByFieldGuid. The reply arrives in the proxy's
	''' GetFieldInfoByFieldGUIDCompleted event, whose args ValidateGetFieldInfoByFieldGuid accepts,
	''' and userState identifies this request there.
	''' </summary>
	Public Shared Sub GetFieldInfoByFieldGuid(fieldGuid As String, userState As Guid)
		'Get UserGUID
		Dim guid = BBCoreWSHelper.UserGuidCheck
		recordingWS.GetFieldInfoByFieldGUIDAsync(BBCoreWSHelper.APIKey, guid.ToString, fieldGuid, userState)
	End Sub

	Public Shared Function GetFieldInfoByFieldGuid(fieldGuid As String) As FieldInfoRecordResponse
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim res As FieldInfoRecordResponse = recordingWS.GetFieldInfoByFieldGUID(BBCoreWSHelper.APIKey, guid.ToString, fieldGuid)
													  ' The True argument matches the one in
													  ' ValidateGetFieldInfoByFieldGuid, where the
													  ' returned status is compared with NOT_FOUND. Here
													  ' the status is ignored and the raw response is
													  ' returned.
													  WebService.checkResponse(res, True)

													  Return res
												  End Function)
	End Function

	''' <summary>
	''' The tuple's first item is the mapped FieldInfo, or Nothing when the service reports
	''' NOT_FOUND. The Boolean and any use of reRender come from withAsyncConnection.
	''' </summary>
	Public Shared Function ValidateGetFieldInfoByFieldGuid(fieldInfo As GetFieldInfoByFieldGUIDCompletedEventArgs, reRender As Action) As (FieldInfo, Boolean)
		Return ConnectionErrorUtil.withAsyncConnection(Function()
														   ' Reading Result on completed-event args rethrows an
														   ' error from the asynchronous call, so it is read
														   ' inside the wrapper lambda rather than before it.
														   Dim status = WebService.checkResponse(fieldInfo.Result, True)
														   If status.Equals(WebServiceHelperEnum.NOT_FOUND) Then Return Nothing 'If soil type is not found (Crop season has been activated), we return nothing, to add null soil type
														   Return fieldInfoMapper.Map(fieldInfo.Result.data)
													   End Function, reRender)
	End Function

	''' <summary>
	''' Creates the field info record, then stores area as the selected field's sizeCustomer. No
	''' return type is declared, so the mapped FieldInfo reaches callers typed as Object. soilType,
	''' soilTexture and fieldInfoReference must not be Nothing, because their members are read to
	''' build the request.
	''' </summary>
	Public Shared Function AddFieldInfo(field As Field, fieldInfoReference As FieldInfoReference, area As Double, soilType As SoilType, soilTexture As SoilTexture)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck

													  Dim infoRes As FieldInfoRecordResponse = recordingWS.AddFieldInfoForField(BBCoreWSHelper.APIKey, guid.ToString, field.Guid, soilType.guid.ToString, soilTexture.guid.ToString, fieldInfoReference.Reference, area, fieldInfoReference.Latitude, fieldInfoReference.Longitude)

													  WebService.checkResponse(infoRes)
													  ' Placed after checkResponse, so a response that
													  ' stops there leaves the store unchanged. The store
													  ' must already hold a selected field, or this line
													  ' throws NullReferenceException.
													  CustomerStore.GetState().selectedField.sizeCustomer = area
													  Return fieldInfoMapper.Map(infoRes.data)
												  End Function)

	End Function

	''' <summary>
	''' Sends the same request and does the same mapping as AddFieldInfo, but does not write the
	''' area into CustomerStore.
	''' </summary>
	Public Shared Function AddFieldInfoWithoutCurrentFieldUpdate(field As Field, fieldInfoReference As FieldInfoReference, area As Double, soilType As SoilType, soilTexture As SoilTexture)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim infoRes As FieldInfoRecordResponse = recordingWS.AddFieldInfoForField(BBCoreWSHelper.APIKey, guid.ToString, field.Guid, soilType.guid.ToString, soilTexture.guid.ToString, fieldInfoReference.Reference, area, fieldInfoReference.Latitude, fieldInfoReference.Longitude)

													  WebService.checkResponse(infoRes)

													  Return fieldInfoMapper.Map(infoRes.data)
												  End Function)

	End Function

	''' <summary>
	''' Performs the same steps as AddFieldInfoWithoutCurrentFieldUpdate. The area is still sent to
	''' the service; only the store is left alone.
	''' </summary>
	Public Shared Function AddFieldInfoWithoutAreaUpdate(field As Field, fieldInfoReference As FieldInfoReference, area As Double, soilType As SoilType, soilTexture As SoilTexture)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim infoRes As FieldInfoRecordResponse = recordingWS.AddFieldInfoForField(BBCoreWSHelper.APIKey, guid.ToString, field.Guid, soilType.guid.ToString, soilTexture.guid.ToString, fieldInfoReference.Reference, area, fieldInfoReference.Latitude, fieldInfoReference.Longitude)

													  WebService.checkResponse(infoRes)

													  Return fieldInfoMapper.Map(infoRes.data)
												  End Function)

	End Function

	''' <summary>
	''' Edits the existing record using the same arguments as AddFieldInfo. Like AddFieldInfo, it
	''' copies area into the selected field's sizeCustomer after the check.
	''' </summary>
	Public Shared Function EditFieldInfo(field As Field, fieldInfoReference As FieldInfoReference, area As Double, soilType As SoilType, soilTexture As SoilTexture)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck

													  Dim infoRes As FieldInfoRecordResponse = recordingWS.EditFieldInfo(BBCoreWSHelper.APIKey, guid.ToString, field.Guid, soilType.guid.ToString, soilTexture.guid.ToString, fieldInfoReference.Reference, area, fieldInfoReference.Latitude, fieldInfoReference.Longitude)

													  WebService.checkResponse(infoRes)
													  CustomerStore.GetState().selectedField.sizeCustomer = area
													  Return fieldInfoMapper.Map(infoRes.data)
												  End Function)
	End Function

	''' <summary>
	''' The edit variant that skips the store write, matching AddFieldInfoWithoutCurrentFieldUpdate.
	''' </summary>
	Public Shared Function EditFieldInfoWithoutCurrentFieldUpdate(field As Field, fieldInfoReference As FieldInfoReference, area As Double, soilType As SoilType, soilTexture As SoilTexture)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck

													  Dim infoRes As FieldInfoRecordResponse = recordingWS.EditFieldInfo(BBCoreWSHelper.APIKey, guid.ToString, field.Guid, soilType.guid.ToString, soilTexture.guid.ToString, fieldInfoReference.Reference, area, fieldInfoReference.Latitude, fieldInfoReference.Longitude)

													  WebService.checkResponse(infoRes)

													  Return fieldInfoMapper.Map(infoRes.data)
												  End Function)
	End Function

	''' <summary>
	''' Fetches one field's cropping fields in one crop season and maps each one to a CroppingField.
	''' The season Guid is sent in its string form.
	''' </summary>
	Public Shared Function GetCroppingFieldsByCropSeason(fieldGuid As String, cropSeasonGuid As Guid) As List(Of CroppingField)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim res As CroppingFieldListResponse = recordingWS.GetCroppingFieldListByUserGUID(BBCoreWSHelper.APIKey, guid.ToString, fieldGuid, cropSeasonGuid.ToString)
													  WebService.checkResponse(res, False)
													  Return croppingFieldMapper.MapList(res.data)
												  End Function)
	End Function

	''' <summary>
	''' The non-blocking form of GetCroppingFieldsByCropSeason. Its completed event args go to
	''' ValidateGetCroppingFieldsByCropSeason, with userState carried along.
	''' </summary>
	Public Shared Sub GetCroppingFieldsByCropSeasonAsync(fieldGuid As String, cropSeasonGuid As Guid, userState As Guid)
		'Get UserGUID
		Dim guid = BBCoreWSHelper.UserGuidCheck
		recordingWS.GetCroppingFieldListByUserGUIDAsync(BBCoreWSHelper.APIKey, guid.ToString, fieldGuid, cropSeasonGuid.ToString, userState)
	End Sub

	''' <summary>
	''' checkResponse gets no second argument here and its status is not inspected, so there is no
	''' NOT_FOUND branch. The list is mapped from whatever data the reply carries.
	''' </summary>
	Public Shared Function ValidateGetCroppingFieldsByCropSeason(response As GetCroppingFieldListByUserGUIDCompletedEventArgs, reRender As Action) As (List(Of CroppingField), Boolean)
		Return ConnectionErrorUtil.withAsyncConnection(Function()
														   WebService.checkResponse(response.Result)
														   Return croppingFieldMapper.MapList(response.Result.data)
													   End Function, reRender)
	End Function

	''' <summary>
	''' Lists the crops available to the current user, each mapped to a CropWithVariety. The request
	''' carries only the user, not a field or a season.
	''' </summary>
	Public Shared Function GetCrops() As List(Of CropWithVariety)
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim cropCodesRes As CropListResponse = recordingWS.GetCropListByUserGUID(BBCoreWSHelper.APIKey, guid.ToString)
													  WebService.checkResponse(cropCodesRes)
													  Return cropMapper.MapList(cropCodesRes.data)
												  End Function)

	End Function

	''' <summary>
	''' plannedDate and actualDate are value-type Dates, so both are always sent. wholeFiled and
	''' suffix are passed through unchanged.
	''' </summary>
	Public Shared Function AddCroppingField(fieldGuid As String, cropGuid As String, cropSize As Double, cropSeasonGuid As String, wholeFiled As Boolean, plannedDate As Date, actualDate As Date, suffix As String) As CroppingField
		Return ConnectionErrorUtil.withConnection(Function()

													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim res As CroppingFieldRecordResponse = recordingWS.AddCroppingField(BBCoreWSHelper.APIKey, guid.ToString, fieldGuid, cropGuid, cropSize, cropSeasonGuid, wholeFiled, plannedDate, actualDate, suffix)
													  WebService.checkResponse(res)

													  Return croppingFieldMapper.Map(res.data)
												  End Function)
	End Function

	''' <summary>
	''' Unlike AddCroppingField, the edit carries no field, season or whole-field flag. The record
	''' is identified by croppingFieldGuid alone.
	''' </summary>
	Public Shared Function EditCroppingField(croppingFieldGuid As String, CropGuid As String, CropSize As Double, PlannedDate As Date, ActualDate As Date, Suffix As String) As CroppingField
		Return ConnectionErrorUtil.withConnection(Function()

													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim res As CroppingFieldRecordResponse = recordingWS.EditCroppingField(BBCoreWSHelper.APIKey, guid.ToString, croppingFieldGuid, CropGuid, CropSize, PlannedDate, ActualDate, Suffix)
													  WebService.checkResponse(res)

													  Return croppingFieldMapper.Map(res.data)
												  End Function)
	End Function

	''' <summary>
	''' Starts loading every cropping field of a farm for the map. The season is given as a numeric
	''' id rather than a Guid, and the completed args go to ValidateGetAllCroppingFieldsForFarmMap.
	''' </summary>
	Public Shared Sub GetAllCroppingFieldsForFarmMapAsync(farmGuid As String, cropSeasonId As Long, userState As Guid)
		'Get UserGUID
		Dim guid = BBCoreWSHelper.UserGuidCheck
		recordingWS.GetCroppingFieldsForFarmMapAsync(BBCoreWSHelper.APIKey, guid.ToString, farmGuid.ToString, cropSeasonId, userState)
	End Sub

	''' <summary>
	''' Maps each FieldsForFarmMapDTO to a FieldForFarmMap. Reading Result and running the check
	''' both happen inside withAsyncConnection, together with reRender.
	''' </summary>
	Public Shared Function ValidateGetAllCroppingFieldsForFarmMap(response As GetCroppingFieldsForFarmMapCompletedEventArgs, reRender As Action) As (List(Of FieldForFarmMap), Boolean)
		Return ConnectionErrorUtil.withAsyncConnection(Function()
														   WebService.checkResponse(response.Result)
														   Return fieldsForMapMapper.MapList(response.Result.data)
													   End Function, reRender)
	End Function

	''' <summary>
	''' Creates a field under farmGuid tagged with an external id. It returns the service's
	''' FieldResponse unmapped, so callers read its data themselves.
	''' </summary>
	Public Shared Function AddFieldWithExternalId(farmGuid As String, fieldName As String, externalId As String) As FieldResponse
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim res = recordingWS.AddFieldUsingExternalId(BBCoreWSHelper.APIKey, BBCoreWSHelper.UserGuid, farmGuid, fieldName, externalId)
													  WebService.checkResponse(res)
													  Return res
												  End Function)
	End Function

	''' <summary>
	''' Looks up the field Guids recorded against an external id and returns the FieldGuidResponse
	''' as received.
	''' </summary>
	Public Shared Function GetFieldGuidsByExternalId(ExternalId As String) As FieldGuidResponse
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim res = recordingWS.GetFieldGuidUsingExternalId(BBCoreWSHelper.APIKey, guid.ToString, ExternalId)
													  WebService.checkResponse(res)
													  Return res
												  End Function)
	End Function

	''' <summary>
	''' Returns the FieldSizeResponse unmapped. Unlike the field-info add and edit calls, neither
	''' this method nor EditFieldSizeByGuid updates CustomerStore.
	''' </summary>
	Public Shared Function GetFieldSizeByGuid(FieldGuid As String) As FieldSizeResponse
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim res = recordingWS.GetFieldSizeByGuid(BBCoreWSHelper.APIKey, guid.ToString, FieldGuid)
													  WebService.checkResponse(res)
													  Return res
												  End Function)
	End Function

	''' <summary>
	''' Sends the FieldSizeDTO as given and returns the service's reply unmapped.
	''' </summary>
	Public Shared Function EditFieldSizeByGuid(FieldGuid As String, FieldSize As FieldSizeDTO) As FieldSizeResponse
		Return ConnectionErrorUtil.withConnection(Function()
													  Dim guid = BBCoreWSHelper.UserGuidCheck
													  Dim res = recordingWS.EditFieldSizeByGuid(BBCoreWSHelper.APIKey, guid.ToString, FieldGuid, FieldSize)
													  WebService.checkResponse(res)
													  Return res
												  End Function)
	End Function

End Class
