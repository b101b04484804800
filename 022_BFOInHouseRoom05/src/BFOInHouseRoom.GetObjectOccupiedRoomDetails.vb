' Loads one in-house room record from the first row of an open SQL reader, copying columns by
' position into this object's fields and its room object. A null column becomes a default value,
' and the reader is then closed.
Imports BLData60.BNHBaseDataClass
Imports BLFOPhong05
Imports BLData60
Imports Folio05
Imports System.Data.SqlClient
Partial Public Class BFOInHouseRoom : Inherits BLData60.BNHBaseDataClass


#Region "GetObject"
    ''' <summary>
    ''' Returns True once the row is copied, or if there is no row. On an exception it shows a
    ''' message box and returns False, the default value.
    ''' </summary>
    Private Function GetObject_SaveOcuupied_RoomDetails(ByRef myReader As SqlDataReader) As Boolean
        Try
            ' Only the first row is read, and with no row every field keeps its earlier value.
            If myReader.Read Then
                Me.mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                Me.mvarArrivalDate = IIf(myReader.IsDBNull(1), BNH_MIN_DATE, myReader.GetValue(1))
                Me.mvarDepartureDate = IIf(myReader.IsDBNull(2), BNH_MIN_DATE, myReader.GetValue(2))
                Me.mvarGUID = IIf(myReader.IsDBNull(3), Guid.Empty, myReader.GetValue(3))
                Me.mvarHotelGUID = IIf(myReader.IsDBNull(4), Guid.Empty, myReader.GetValue(4))

                Me.mvarHotelID = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))

                ' The room object must already exist, or this assignment throws.
                Me.mvarRoom.ID = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))
                Me.mvarRoom.So = IIf(myReader.IsDBNull(7), "", myReader.GetValue(7))
                Me.mvarRoom.Parent = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                Me.mvarRoom.GUID = IIf(myReader.IsDBNull(9), Guid.Empty, myReader.GetValue(9))

                Me.mvarParentMe = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))
                Me.mvarParentMeGUID = IIf(myReader.IsDBNull(11), Guid.Empty, myReader.GetValue(11))


            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region


End Class
