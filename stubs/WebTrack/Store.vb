' Stand-in for the program's web-service server (WebTrack): the data it keeps. Everything lives in
' one WebTrackStore, saved whole as XML under the data folder after each change.
Imports System.IO
Imports System.Xml.Serialization
Imports BlackBoxCore.RecordingWS
Imports Outcome = BlackBoxCore.RecordingWS.WebServiceHelperEnum

Namespace WebTrack

    ''' <summary>
    ''' A sign-in account read from Accounts.txt.
    ''' </summary>
    Public Class Account
        Public Username As String
        Public Password As String
        Public UserGuid As String
    End Class

    ''' <summary>
    ''' All stored data, one AccountData per account, and the ids handed out so far. The accounts
    ''' and the reference lists come from the stand-in's text files, not from the store.
    ''' </summary>
    Partial Public Class WebTrackStore
        Public NextId As Long = 1
        Public AccountsData As New List(Of AccountData)

        <XmlIgnore> Public Accounts As New List(Of Account)
        <XmlIgnore> Public SoilTypes As New List(Of SoilType_RecordDef)
        <XmlIgnore> Public SoilTextures As New List(Of SoilTexture_RecordDef)
        <XmlIgnore> Public Crops As New List(Of Crop_RecordDef)
        <XmlIgnore> Public StoreFile As String

        ''' <summary>
        ''' Every call runs under this lock, so the services see one store at a time.
        ''' </summary>
        <XmlIgnore> Public ReadOnly Lock As New Object

        ''' <summary>
        ''' Reads the store from dataFolder (empty when new), and the accounts and reference lists
        ''' from the stand-in's own folder.
        ''' </summary>
        Public Shared Function Load(dataFolder As String, standInFolder As String) As WebTrackStore
            Directory.CreateDirectory(dataFolder)
            Dim file As String = Path.Combine(dataFolder, "WebTrack.xml")
            Dim store As New WebTrackStore
            If IO.File.Exists(file) Then
                Using reader As New StreamReader(file)
                    store = CType(New XmlSerializer(GetType(WebTrackStore)).Deserialize(reader), WebTrackStore)
                End Using
            End If
            store.StoreFile = file

            For Each values As String() In ReadValues(Path.Combine(standInFolder, "Accounts.txt"))
                store.Accounts.Add(New Account With {.Username = values(0), .Password = values(1), .UserGuid = values(2)})
            Next
            For Each values As String() In ReadValues(Path.Combine(standInFolder, "ReferenceData.txt"))
                Select Case values(0)
                    Case "soiltype"
                        store.SoilTypes.Add(New SoilType_RecordDef With {.pkSoilTypeId = CLng(values(1)), .SoilTypeGUID = values(2), .SoilType = values(3)})
                    Case "soiltexture"
                        store.SoilTextures.Add(New SoilTexture_RecordDef With {.pkSoilTextureId = CLng(values(1)), .SoilTextureGuid = values(2), .SoilTexture = values(3)})
                    Case "crop"
                        store.Crops.Add(New Crop_RecordDef With {.pkCropId = CLng(values(1)), .CropGuid = values(2), .CropName = values(3), .Variety = values(4), .Colour = values(5),
                                                                 .SeedPricePerKg = Single.Parse(values(6), Globalization.CultureInfo.InvariantCulture),
                                                                 .CropPricePerKg = Single.Parse(values(7), Globalization.CultureInfo.InvariantCulture)})
                    Case "fertproduct", "organicproduct", "recommendationcrop"
                        store.AddRecommendationData(values)
                    Case "devicetype"
                        store.DeviceTypes.Add(New BlackBoxWS.IdNameDTO With {.Id = CInt(values(1)), .Name = values(2)})
                    Case "devicemodel"
                        store.DeviceModels.Add(New BlackBoxWS.IdNameDTO With {.Id = CInt(values(1)), .Name = values(2)})
                End Select
            Next
            Return store
        End Function

        ''' <summary>
        ''' The comma-separated values of each line that is neither blank nor a # comment.
        ''' </summary>
        Private Shared Function ReadValues(file As String) As IEnumerable(Of String())
            Return From line In IO.File.ReadAllLines(file)
                   Where line.Trim() <> "" AndAlso Not line.StartsWith("#")
                   Select line.Split(","c).Select(Function(value) value.Trim()).ToArray()
        End Function

        ''' <summary>
        ''' Writes the store to a new file and then puts it in place, so a failed write leaves the
        ''' last store as it was.
        ''' </summary>
        Public Sub Save()
            Dim newFile As String = StoreFile & ".new"
            Using writer As New StreamWriter(newFile)
                Dim serializer As New XmlSerializer(GetType(WebTrackStore))
                serializer.Serialize(writer, Me)
            End Using
            If File.Exists(StoreFile) Then File.Delete(StoreFile)
            File.Move(newFile, StoreFile)
        End Sub

        Public Function NewId() As Long
            NewId = NextId
            NextId += 1
        End Function

        Public Function FindAccount(username As String, password As String) As Account
            Return Accounts.FirstOrDefault(Function(account) account.Username = username AndAlso account.Password = password)
        End Function

        ''' <summary>
        ''' The data of the account whose user GUID this is, made on its first use; Nothing for a
        ''' GUID that no account has.
        ''' </summary>
        Public Function ForUser(userGuid As String) As AccountData
            If Not Accounts.Any(Function(account) SameGuid(account.UserGuid, userGuid)) Then Return Nothing
            Dim data As AccountData = AccountsData.FirstOrDefault(Function(found) SameGuid(found.UserGuid, userGuid))
            If data Is Nothing Then
                data = New AccountData With {.UserGuid = userGuid}
                AccountsData.Add(data)
            End If
            Return data
        End Function

        ''' <summary>
        ''' Runs one call for the account of userGuid under the lock and gives its outcome; an
        ''' unknown user gets UNAUTHORISED. When saves is set, a successful call is saved.
        ''' </summary>
        Public Function Run(userGuid As String, work As Func(Of AccountData, Outcome), Optional saves As Boolean = False) As Outcome
            SyncLock Lock
                Dim data As AccountData = ForUser(userGuid)
                If data Is Nothing Then Return Outcome.UNAUTHORISED
                Dim code As Outcome = work(data)
                If saves AndAlso code = Outcome.SUCCESS Then Save()
                Return code
            End SyncLock
        End Function

        ''' <summary>
        ''' Runs one call as Run does, with work filling a new reply; the outcome becomes its err.
        ''' </summary>
        Public Function Reply(Of TReply As New)(userGuid As String, work As Func(Of AccountData, TReply, Outcome), Optional saves As Boolean = False) As TReply
            Dim result As New TReply()
            ' Each service's reply has its own WebServiceHelperEnum, all in the same order.
            CObj(result).err = CInt(Run(userGuid, Function(data) work(data, result), saves))
            Return result
        End Function

        Public Function FindCrop(cropGuid As String) As Crop_RecordDef
            Return Crops.FirstOrDefault(Function(crop) SameGuid(crop.CropGuid, cropGuid))
        End Function

        ''' <summary>
        ''' Id of a soil type or texture by GUID; 0 for none (the program sends an empty GUID).
        ''' </summary>
        Public Function SoilTypeId(soilTypeGuid As String) As Long
            Return If(SoilTypes.FirstOrDefault(Function(soil) SameGuid(soil.SoilTypeGUID, soilTypeGuid))?.pkSoilTypeId, 0)
        End Function

        Public Function SoilTextureId(soilTextureGuid As String) As Long
            Return If(SoilTextures.FirstOrDefault(Function(soil) SameGuid(soil.SoilTextureGuid, soilTextureGuid))?.pkSoilTextureId, 0)
        End Function

        Public Shared Function SameGuid(first As String, second As String) As Boolean
            Return String.Equals(first, second, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' SUCCESS when the record was found, else NOT_FOUND.
        ''' </summary>
        Public Shared Function Found(record As Object) As Outcome
            Return If(record Is Nothing, Outcome.NOT_FOUND, Outcome.SUCCESS)
        End Function

        ''' <summary>
        ''' Copies every public field of source that target's type also has, e.g. an edit DTO onto
        ''' the stored record.
        ''' </summary>
        Public Shared Sub CopyFields(source As Object, target As Object)
            For Each sourceField In source.GetType().GetFields()
                Dim targetField = target.GetType().GetField(sourceField.Name)
                If targetField IsNot Nothing AndAlso targetField.FieldType Is sourceField.FieldType Then
                    targetField.SetValue(target, sourceField.GetValue(source))
                End If
            Next
        End Sub
    End Class

    ''' <summary>
    ''' One account's records.
    ''' </summary>
    Partial Public Class AccountData
        Public UserGuid As String
        Public Customers As New List(Of ViewCustomerDTO)
        Public Farms As New List(Of FarmRecord)
        Public Fields As New List(Of FieldRecord)
        Public CropSeasons As New List(Of CropSeason_RecordDef)
        Public CroppingFields As New List(Of CroppingFieldRecord)
        Public Jobs As New List(Of JobRecord)
        Public Products As New List(Of ProductDTO)
        Public LimeProducts As New List(Of LimeProductRecord)

        Public Function FindCustomer(customerGuid As String) As ViewCustomerDTO
            Return Customers.FirstOrDefault(Function(customer) WebTrackStore.SameGuid(customer.CustomerGuid, customerGuid))
        End Function

        Public Function FindFarm(farmGuid As String) As FarmRecord
            Return Farms.FirstOrDefault(Function(farm) WebTrackStore.SameGuid(farm.Farm.FarmGuid, farmGuid))
        End Function

        Public Function FindField(fieldGuid As String) As FieldRecord
            Return Fields.FirstOrDefault(Function(field) WebTrackStore.SameGuid(field.Field.FieldGuid, fieldGuid))
        End Function

        Public Function FieldsOfFarm(farmGuid As String) As List(Of FieldRecord)
            Return Fields.Where(Function(field) WebTrackStore.SameGuid(field.FarmGuid, farmGuid)).ToList()
        End Function

        Public Function FindCropSeason(cropSeasonGuid As String) As CropSeason_RecordDef
            Return CropSeasons.FirstOrDefault(Function(season) WebTrackStore.SameGuid(season.CropSeasonGUID, cropSeasonGuid))
        End Function

        Public Function FindCroppingField(croppingFieldGuid As String) As CroppingFieldRecord
            Return CroppingFields.FirstOrDefault(Function(cropping) WebTrackStore.SameGuid(cropping.CroppingField.CroppingFieldGuid, croppingFieldGuid))
        End Function

        Public Function FindJob(jobListId As Long) As JobRecord
            Return Jobs.FirstOrDefault(Function(job) job.Job.JobListId = jobListId)
        End Function
    End Class

    Public Class FarmRecord
        Public CustomerGuid As String
        Public ExternalId As String
        Public Farm As ViewFarmDTO
    End Class

    ''' <summary>
    ''' A field with its sizes and, once added, its field info.
    ''' </summary>
    Public Class FieldRecord
        Public FarmGuid As String
        Public Name As String
        Public Field As ViewFieldDTO
        Public Size As New FieldSizeDTO
        Public Info As FieldInfo_RecordDef

        ''' <summary>
        ''' A boundary's area (ha) becomes the field's size and its cropped area.
        ''' </summary>
        Public Sub SetBoundaryArea(area As Double)
            Size.SizeCustomer = area
            Size.SizeCropArea = area
        End Sub
    End Class

    Public Class CroppingFieldRecord
        Public FieldGuid As String
        Public CropSeasonGuid As String
        Public CropGuid As String
        Public CroppingField As CroppingField_RecordDef
    End Class

    Public Class JobRecord
        Public CroppingFieldGuid As String
        Public Job As JobInfoDTO
    End Class

    ''' <summary>
    ''' A lime product; Ranges is kept as the text the program sends.
    ''' </summary>
    Public Class LimeProductRecord
        Public Id As Long
        Public Name As String
        Public AmountPerPointOne As Single
        Public TargetPh As Single
        Public RangeMethod As Short
        Public HighestRateBeforeSeperateMap As Single
        Public Ranges As String
        Public CustomColours As Boolean
    End Class

End Namespace
