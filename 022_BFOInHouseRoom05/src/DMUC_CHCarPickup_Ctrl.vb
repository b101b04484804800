''' <summary>
''' Opens the pickup-vehicle dialog (DMUC_CHCarPickup_Frm) for one vehicle.
''' </summary>
Public Class DMUC_CHCarPickup_Ctrl
    Inherits BNHBaseDataClass
    ''' <summary>
    ''' True only when the dialog closes with OK; the vehicle is not saved here.
    ''' </summary>
    Shared Function Show(ByRef mObj As DMUC_CHCarPickup_Cls, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim frm As New DMUC_CHCarPickup_Frm
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = mObj
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message.ToString, "Car Pickup", Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
