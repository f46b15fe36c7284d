''' <summary>
''' Holds the licence state in shared fields, which CheckUnlockData fills from a comma-separated
''' unlock string, and answers feature and limit queries from them. Each parse first clears every
''' flag and count, then sets a flag only when its field is "1" and the account has not expired.
''' Most Check functions combine a stored flag with the current AccountExpired value, so an account
''' that expires after parsing is blocked for those features. GetAboutText formats the same state
''' for display.
''' </summary>
Public Class License

    Public Shared FieldManagementUnlock As Boolean
    Public Shared pHMappingUnlock As Boolean
    Public Shared SurfaceMappingUnlock As Boolean
    Public Shared PKMgpHUnlock As Boolean


    Public Shared FieldRecording As Boolean
    Public Shared NVZManagement As Boolean
    Public Shared ConductivityMapping As Boolean
    Public Shared Other4Unlock As Boolean
    Public Shared Other5Unlock As Boolean

    Public Shared MaxUsers As Short
    Public Shared MaxSeats As Short
    Public Shared MaxMobile As Short
    Public Shared MaxDevices As Short

    Public Shared Function CheckUnlockData(ByVal data As String) As Boolean

        Dim tbsArray As String() = data.Split(",")

        'reset all the unlocks in case we are not allowed them any more
        FieldManagementUnlock = False
        pHMappingUnlock = False
        SurfaceMappingUnlock = False
        PKMgpHUnlock = False
        FieldRecording = False
        NVZManagement = False
        ConductivityMapping = False
        Other4Unlock = False
        Other5Unlock = False
        MaxUsers = 0
        MaxSeats = 0
        MaxMobile = 0
        MaxDevices = 0

        ' Any other field count leaves everything at the cleared values and still returns True.
        ' For "1,0,1,0,0,0,0,0,0,2,5,3,1" on an unexpired account, field management and surface
        ' mapping turn on, and the counts become 2 seats, 5 users, 3 devices and 1 mobile.
        If tbsArray.Count = 13 Then
            If tbsArray(0) = "1" And Not BBCoreWSHelper.AccountExpired Then
                FieldManagementUnlock = True
            End If
            If tbsArray(1) = "1" And Not BBCoreWSHelper.AccountExpired Then
                pHMappingUnlock = True
            End If
            If tbsArray(2) = "1" And Not BBCoreWSHelper.AccountExpired Then
                SurfaceMappingUnlock = True
            End If
            If tbsArray(3) = "1" And Not BBCoreWSHelper.AccountExpired Then
                PKMgpHUnlock = True
            End If
            If tbsArray(4) = "1" And Not BBCoreWSHelper.AccountExpired Then
                FieldRecording = True
            End If
            If tbsArray(5) = "1" And Not BBCoreWSHelper.AccountExpired Then
                NVZManagement = True
            End If
            If tbsArray(6) = "1" And Not BBCoreWSHelper.AccountExpired Then
                ConductivityMapping = True
            End If
            If tbsArray(7) = "1" And Not BBCoreWSHelper.AccountExpired Then
                Other4Unlock = True
            End If
            If tbsArray(8) = "1" And Not BBCoreWSHelper.AccountExpired Then
                Other5Unlock = True
            End If
            ' Fields 9 to 12 hold seats, users, devices and mobile, in that order. Convert.ToInt16
            ' throws on text that is not a whole number or lies outside -32768 to 32767, and any
            ' flags already set stay set.
            MaxSeats = Convert.ToInt16(tbsArray(9))
            MaxUsers = Convert.ToInt16(tbsArray(10))
            MaxDevices = Convert.ToInt16(tbsArray(11))
            MaxMobile = Convert.ToInt16(tbsArray(12))
        End If

        Return True

    End Function

    Private Shared Function UnlockToText(unlock As Boolean) As String
        Dim textTBR As String = ""

        If unlock Then
            textTBR = "Enabled"
        Else
            textTBR = "Not Enabled"
        End If

        Return textTBR

    End Function

    ''' <summary>
    ''' Lists the expiry state, four of the feature flags and the four counts, one per line; the
    ''' other feature flags are not included.
    ''' </summary>
    Shared Function GetAboutText() As String
        GetAboutText =
            "License Information: " & vbNewLine &
            "Account Expired: " & BBCoreWSHelper.AccountExpired.ToString & vbNewLine &
            "Field Management: " & UnlockToText(FieldManagementUnlock) & vbNewLine &
            "pH Mapping: " & UnlockToText(pHMappingUnlock) & vbNewLine &
            "Surface Mapping: " & UnlockToText(SurfaceMappingUnlock) & vbNewLine &
            "P+K Mapping: " & UnlockToText(PKMgpHUnlock) & vbNewLine &
            "Number of Seats: " & MaxSeats.ToString & vbNewLine &
            "Number of Users: " & MaxUsers.ToString & vbNewLine &
            "Number of Devices: " & MaxDevices.ToString & vbNewLine &
            "Number of Mobile Devices: " & MaxMobile.ToString & vbNewLine
    End Function

    Public Shared Function CheckNumberOfDevices(CurrentDeviceCount As Short) As Boolean

        Dim DeviceCountTBC As Short = CurrentDeviceCount

        ' Returns True only while the current count is below the limit: with MaxDevices at 3,
        ' counts 0 to 2 pass and 3 fails. After a parse with the wrong field count the limit is 0,
        ' so no non-negative count passes.
        If DeviceCountTBC >= MaxDevices Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Shared Function CheckExpired() As Boolean
        Return BBCoreWSHelper.AccountExpired
    End Function

    Public Shared Function CheckFieldManagement() As Boolean
        ' Expiry is read again here, so the result can turn False after parsing without a new
        ' unlock string.
        If Not BBCoreWSHelper.AccountExpired And FieldManagementUnlock Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function CheckpHMapping() As Boolean
        If Not BBCoreWSHelper.AccountExpired And pHMappingUnlock Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function CheckSurfaceMapping() As Boolean
        If Not BBCoreWSHelper.AccountExpired And SurfaceMappingUnlock Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function CheckPKMgpHMapping() As Boolean
        If Not BBCoreWSHelper.AccountExpired And PKMgpHUnlock Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function CheckFieldRecording() As Boolean
        ' Reads the stored flag alone, so expiry counts only as it stood when CheckUnlockData last
        ' ran.
        If FieldRecording Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Shared Function CheckNVZManagement() As Boolean
        If Not BBCoreWSHelper.AccountExpired And NVZManagement Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function CheckConductivityMapping() As Boolean
        If Not BBCoreWSHelper.AccountExpired And ConductivityMapping Then
            Return True
        Else
            Return False
        End If

    End Function

End Class
