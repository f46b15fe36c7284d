''' <summary>
''' Shows a modal about box with the version, the data folder and a two-column grid of license
''' settings. On load it makes both grid columns read-only and fills twelve rows from the License
''' checks and limits. It then sizes the grid to fit those rows. Last, it asks the ModalHelper to
''' size and position the form against frmMain.
''' </summary>
Public Class frmAbout
    ''' <summary>
    ''' Scoped to frmMain; UpdateSizeAndPosition is called at the end of Load, after every control
    ''' has its final content and size.
    ''' </summary>
    Public dialog As New ModalHelper(Me) With {
        .anchorScope = frmMain
        }

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblVersion.Text = "Version: 4.5.239"

        grdLicense.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdLicense.Columns(0).Width = 180
        grdLicense.Columns(0).ReadOnly = True

        grdLicense.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        grdLicense.Columns(1).Width = 80
        grdLicense.Columns(1).ReadOnly = True

        ' Clearing first keeps rows from an earlier load from being added a second time.
        grdLicense.Rows.Clear()
        ' Expiry is shown as Yes/No, while each feature flag is shown as Unlocked/Locked.
        AddItemToGrid("Account Expired", BooleanToYesNo(License.CheckExpired()))
        AddItemToGrid("Field Management", BooleanToUnlocked(License.CheckFieldManagement()))
        AddItemToGrid("pH Mapping", BooleanToUnlocked(License.CheckpHMapping()))
        AddItemToGrid("PKMgpH Mapping", BooleanToUnlocked(License.CheckPKMgpHMapping()))
        AddItemToGrid("Surface Mapping", BooleanToUnlocked(License.CheckSurfaceMapping()))
        AddItemToGrid("Field Recording", BooleanToUnlocked(License.CheckFieldRecording()))
        AddItemToGrid("NVZ Management", BooleanToUnlocked(License.CheckNVZManagement()))
        AddItemToGrid("Conductivity Mapping", BooleanToUnlocked(License.CheckConductivityMapping()))
        ' The four limits are shown as plain numbers through ToString.
        AddItemToGrid("Number Seats", License.MaxSeats.ToString)
        AddItemToGrid("Number Users", License.MaxUsers.ToString)
        AddItemToGrid("Number Devices", License.MaxDevices.ToString)
        AddItemToGrid("Number Mobile", License.MaxMobile.ToString)

        grdLicense.Width = 263
        ' The height fits exactly twelve rows, matching the twelve AddItemToGrid calls above, plus
        ' 3 pixels; with 22-pixel rows that is 22*12+3 = 267. Rows(0) relies on those calls having
        ' added at least one row.
        grdLicense.Height = (grdLicense.Rows(0).Height * 12) + 3

        DataPathLabel.Text = "Data: " + FileHelper.DataFolder
        dialog.UpdateSizeAndPosition()
    End Sub

    ''' <summary>
    ''' Appends a blank row, then fills the last row by index: the title goes in column 0 and the
    ''' value in column 1.
    ''' </summary>
    Private Sub AddItemToGrid(Title As String, Value As String)
        grdLicense.Rows.Add()
        grdLicense.Rows(grdLicense.Rows.Count - 1).Cells(0).Value = Title
        grdLicense.Rows(grdLicense.Rows.Count - 1).Cells(1).Value = Value
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The result is set by assigning to the function name: True gives "Unlocked" and False gives
    ''' "Locked".
    ''' </summary>
    Private Function BooleanToUnlocked(value As Boolean) As String
        If value Then
            BooleanToUnlocked = "Unlocked"
        Else
            BooleanToUnlocked = "Locked"
        End If
    End Function

    Private Function BooleanToYesNo(value As Boolean) As String
        If value Then
            BooleanToYesNo = "Yes"
        Else
            BooleanToYesNo = "No"
        End If
    End Function

End Class
