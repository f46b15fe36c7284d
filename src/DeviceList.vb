''' <summary>
''' Holds a drive string and a GUID string, both set by the constructor.
''' </summary>
Public Class DeviceList

	Public Sub New(ByVal Drive As String, ByVal Guid As String)
		DeviceDrive = Drive
		DeviceGuid = Guid
	End Sub

	Public DeviceDrive As String
	Public DeviceGuid As String

End Class
