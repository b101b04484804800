' Loads room rows from DMUC_FOPhong into the shared mTable and answers per-room lookups from that
' in-memory copy. One of the two loaders must run first, with DBWork set to a usable connection.
' The lookup methods then filter mTable by the room number So and read fixed column positions, so
' they depend on the column order of the loader's SELECT. The joined loader adds a ninth column,
' TSRoomID, which only the two-argument status lookup reads. Failures in each method are reported
' through a message box rather than thrown.
Imports IxdaLio
Public Class BFOColPhongSachBan
    Public DBWork As SqlClient.SqlConnection
    ''' <summary>
    ''' Filled by either loader and read by every lookup. Nothing here clears it, so each load
    ''' appends its rows to the ones already there.
    ''' </summary>
    Public mTable As DataTable = New DataTable

    ''' <summary>
    ''' Returns True after a successful fill. On an exception it shows the message and falls
    ''' through, so the function returns its default False.
    ''' </summary>
    Public Function GetData_Status_All_Roooms() As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim strSQL As String
        Try
            cmd = New SqlClient.SqlCommand
            da = New SqlClient.SqlDataAdapter
            ' Only rows with Parent = 0 are loaded. The column order here fixes the indexes the
            ' lookups use: 3 is TinhTrang and 5 is Nhom.
            strSQL = "Select ID, " _
                  & "[So],[Loai],[TinhTrang],[TrangThai],[Nhom],[Inspected],[CleanDirty] " _
                  & "From DMUC_FOPhong " _
                  & "Where Parent=0"
            With cmd
                .CommandText = strSQL
                .Connection = DBWork
                .CommandType = CommandType.Text
            End With
            da.SelectCommand = cmd
            ' DataAdapter.Fill opens DBWork if it is closed and closes it again afterwards. It
            ' adds rows to mTable without removing existing ones.
            da.Fill(mTable)
            GetData_Status_All_Roooms = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "BFOColPhongSachBan", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function GetData_Status_All_Roooms_15JAN2026() As Boolean
        Dim cmd As SqlClient.SqlCommand
        Dim da As SqlClient.SqlDataAdapter
        Dim strSQL As String
        Try
            cmd = New SqlClient.SqlCommand
            da = New SqlClient.SqlDataAdapter
            ' Selects the same room columns plus TSRoomID at index 8. The left join keeps every
            ' undeleted real room, and ISNULL turns a room with no matching in-house main-guest
            ' row into -1. A room with several matching transaction rows appears once per row.
            strSQL = "SELECT " & vbCrLf _
                  & " P.ID,   " & vbCrLf _
                  & "P.So, " & vbCrLf _
                  & "    P.Loai, " & vbCrLf _
                  & "    P.TinhTrang, " & vbCrLf _
                  & "    P.TrangThai, -- Sạch/Bẩn/OOO" & vbCrLf _
                  & "    P.Nhom, -- Vacant/Occupied (từ HSK)" & vbCrLf _
                  & "    P.Inspected, " & vbCrLf _
                  & "    P.CleanDirty, " & vbCrLf _
                  & "    " & vbCrLf _
                  & "    -- Nếu có khách đang ở thì lấy ID, không thì -1" & vbCrLf _
                  & "    ISNULL(TS.ID, -1) AS TSRoomID" & vbCrLf _
                  & vbCrLf _
                  & "FROM DMUC_FOPhong AS P" & vbCrLf _
                  & vbCrLf _
                  & "-- LEFT JOIN sang TSRoom để tìm khách đang ở" & vbCrLf _
                  & "LEFT JOIN DATA_FOTransactRooms AS TS " & vbCrLf _
                  & "    ON P.ID = TS.Room " & vbCrLf _
                  & "    AND TS.Status = 1 -- Chỉ lấy khách đang ở (InHouse)" & vbCrLf _
                  & "    AND TS.ParentMe = 0 -- Chỉ lấy khách chính" & vbCrLf _
                  & vbCrLf _
                  & "WHERE " & vbCrLf _
                  & "    P.Parent = 0 -- Chỉ lấy phòng thật" & vbCrLf _
                  & "    AND (P.IsDeleted = 0 OR P.IsDeleted IS NULL); -- Bỏ phòng đã xóa"
            With cmd
                .CommandText = strSQL
                .Connection = DBWork
                .CommandType = CommandType.Text
            End With
            da.SelectCommand = cmd
            da.Fill(mTable)
            GetData_Status_All_Roooms_15JAN2026 = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "BFOColPhongSachBan", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function GetTrangThaiPhong_SachBan(ByVal So As String) As BFOPhongMini.TypePhongSachBan
        Try
            ' The argument is trimmed but the stored So is compared as is. For example, ' 101 '
            ' matches a row whose So is '101'.
            Dim strFilter As String = "So='" & So.Trim & "'"
            Dim findRow() As DataRow = mTable.Select(strFilter)
            If Not findRow Is Nothing AndAlso findRow.Length > 0 Then
                ' Reads column 5 (Nhom in the loaders' SELECT) of the first match and casts it to
                ' the enum. When there is no match, the method returns Unknow.
                Return CType(findRow(0)(5), BFOPhongMini.TypePhongSachBan)
            End If
            Return BFOPhongMini.TypePhongSachBan.Unknow
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "BFOColPhongSachBan-GetVD", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function GetTrangThaiPhong_SachBan(ByVal So As String, ByRef nTSRoomID As Integer) As BFOPhongMini.TypePhongSachBan
        Try
            Dim strFilter As String = "So='" & So.Trim & "'"
            Dim findRow() As DataRow = mTable.Select(strFilter)
            If Not findRow Is Nothing AndAlso findRow.Length > 0 Then
                GetTrangThaiPhong_SachBan = CType(findRow(0)(5), BFOPhongMini.TypePhongSachBan)
                ' Column 8 is TSRoomID, which only the joined loader provides. If mTable lacks it,
                ' the access throws and the catch sets -1.
                nTSRoomID = CType(findRow(0)(8), Integer)
            Else
                GetTrangThaiPhong_SachBan = BFOPhongMini.TypePhongSachBan.Unknow
                nTSRoomID = -1
            End If
        Catch ex As Exception
            ' Keeps the ByRef value at -1 on any failure. The function then returns the enum's
            ' default value.
            nTSRoomID = -1
            MessageBox.Show(ex.Message.ToString, "BFOColPhongSachBan-GetVD", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function GetTrangThaiPhong_OOO_OOS(ByVal So As String) As BHMDefineRoom.TypeTinhTrangPhong
        Try
            Dim strFilter As String = "So='" & So.Trim & "'"
            Dim findRow() As DataRow = mTable.Select(strFilter)
            If Not findRow Is Nothing AndAlso findRow.Length > 0 Then
                ' Column 3 is TinhTrang. When the room is missing, -1 is returned, converted to
                ' the enum type.
                Return CType(findRow(0)(3), BHMDefineRoom.TypeTinhTrangPhong)
            End If
            Return -1
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "BFOColPhongSachBan-GetOOO", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
