Option Compare Text
Imports ZENLETECTrace
Imports ZENLETECImportant
Partial Public Class BFOColInHouseRooms
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Count :  Dem so Guest
    ''' </summary>
    ''' <param name="bCountChildrent">True : Counts childrens , False : Khong dem children</param>
    ''' <returns></returns>
    ''' <remarks>Client Update 06.2014</remarks>
    Public Function CountGuest(Optional ByRef bCountChildrent As Boolean = True) As Integer
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' The result builds up in the function name. After an error the count reached so
                ' far is still returned, once the message has been shown.
                CountGuest += mInHouse.Audults
                If bCountChildrent Then CountGuest += mInHouse.Childs
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Count : Dem So Guest theo Nation Vietnam va Foreign
    ''' </summary>
    ''' <param name="IDVietNam">Output : ID Vietnam </param>
    ''' <param name="GuestVN"></param>
    ''' <param name="GuestForeign"></param>
    ''' <param name="bCountChildrent"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CountGuest(ByRef IDVietNam As Integer, ByRef GuestVN As Integer, ByRef GuestForeign As Integer, Optional ByRef bCountChildrent As Boolean = True) As Integer
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' GuestVN and the returned total add to whatever values the caller passes in, so
                ' the caller must start them at zero.
                If mInHouse.Guest.Country.ID = IDVietNam Then
                    GuestVN += mInHouse.Audults
                    If bCountChildrent Then GuestVN += mInHouse.Childs
                Else
                    GuestForeign += mInHouse.Audults
                    If bCountChildrent Then GuestForeign += mInHouse.Childs
                End If
            Next
            Return GuestVN + GuestForeign
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Lay so Phong Nationality Vietnam va Foreign
    ''' </summary>
    ''' <param name="IDVietNam">ID Viet Nam</param>
    ''' <param name="RoomVN">So phong Vietnam</param>
    ''' <param name="RoomForeign">so phong Nuoc ngoai</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CountRoom(ByRef IDVietNam As Integer, ByRef RoomVN As Integer, ByRef RoomForeign As Integer) As Integer
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' Each row counts as one room, shared-guest rows included. The total is added onto
                ' the starting values passed in.
                If mInHouse.Guest.Country.ID = IDVietNam Then
                    RoomVN += 1
                Else
                    RoomForeign += 1
                End If
            Next
            Return RoomVN + RoomForeign
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Count : Dem so phong dang co cua Type Room
    ''' </summary>
    ''' <param name="IDRoomType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CountNumberOfRoomByRoomType(ByRef IDRoomType As Integer) As Integer
        Try
            Dim mInhouse As BFOInHouseRoom
            For Each mInhouse In Me
                ' Every row of the type is counted, including shared-guest rows.
                If mInhouse.RoomType.ID = IDRoomType Then
                    CountNumberOfRoomByRoomType += 1
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Load theo Ten, Ho va Status
    ''' </summary>
    ''' <param name="GuestName"></param>
    ''' <param name="FistName"></param>
    ''' <param name="Status"></param>
    ''' <returns></returns>
    ''' <remarks>Client Update 06.12.2014</remarks>
    Public Function LoadLikeNameAndStatus(ByRef GuestName As String, ByRef FistName As String, ByVal Status As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Try
            Dim sSQL As String = Me.TableName & "_Load_LikeName_Status"
            Dim mSQLCommand As New SqlClient.SqlCommand
            mSQLCommand.CommandText = sSQL
            mSQLCommand.Connection = Me.DBWork
            mSQLCommand.Parameters.AddWithValue("@mvarGuestName", GuestName)
            mSQLCommand.Parameters.AddWithValue("@mvarFistName", FistName)
            mSQLCommand.Parameters.AddWithValue("@mvarStatus", Status)
            mSQLCommand.CommandType = CommandType.StoredProcedure
            Dim mReader As SqlClient.SqlDataReader = mSQLCommand.ExecuteReader
            Dim mCol As New System.Collections.ArrayList
            Try
            While mReader.Read
                ' A new array is made for each row because GetValues fills the array in place.
                ' Reusing one array would leave every entry in mCol holding the last row's values.
                Dim mKQ(mReader.FieldCount - 1) As Object
                mReader.GetValues(mKQ)
                mCol.Add(mKQ)
                ' Erase only clears this local variable. The array already added to mCol is kept.
                Erase mKQ
            End While
            Finally
            ' All rows are read and the reader is closed before any object is built. A
            ' SqlConnection without MARS allows only one open reader, so this leaves DBWork free
            ' for further commands.
                mReader.Close()
            End Try
            Dim mInHouseC As BFOInHouseRoom
            ' Rows are appended to this collection, which is not cleared first. Repeated loads add
            ' to it. If an error occurs partway, the rows added so far stay, and the function
            ' returns False.
            For Each mKQKH In mCol
                GetObject(mInHouseC, mKQKH)
                Me.Add(mInHouseC)
                mInHouseC = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Load theo Ten And Status
    ''' </summary>
    ''' <param name="GuestName"></param>
    ''' <param name="Status"></param>
    ''' <returns></returns>
    ''' <remarks>Client Update 06.12.2014</remarks>
    Public Function LoadLikeGuestNameAndStatus(ByRef GuestName As String, ByRef Status As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Try
            Dim sSQL As String = Me.TableName & "_Load_LikeGuestName_Status"
            Dim mSQLCommand As New SqlClient.SqlCommand
            mSQLCommand.CommandText = sSQL
            mSQLCommand.Connection = Me.DBWork
            mSQLCommand.Parameters.AddWithValue("@mvarGuestName", GuestName)
            mSQLCommand.Parameters.AddWithValue("@mvarStatus", Status)
            mSQLCommand.CommandType = CommandType.StoredProcedure
            Dim mReader As SqlClient.SqlDataReader = mSQLCommand.ExecuteReader
            Dim mCol As New System.Collections.ArrayList
            Try
            While mReader.Read
                Dim mKQ(mReader.FieldCount - 1) As Object
                mReader.GetValues(mKQ)
                mCol.Add(mKQ)
                Erase mKQ
            End While
            Finally
                mReader.Close()
            End Try
            Dim mInHouseC As BFOInHouseRoom
            For Each mKQKH In mCol
                GetObject(mInHouseC, mKQKH)
                Me.Add(mInHouseC)
                mInHouseC = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Load Ho Va status
    ''' </summary>
    ''' <param name="FistName"></param>
    ''' <param name="Status"></param>
    ''' <returns></returns>
    ''' <remarks>Client Update 06.12.2014</remarks>
    Public Function LoadLikeFistNameAndStatus(ByRef FistName As String, ByVal Status As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Try
            Dim sSQL As String = Me.TableName & "_Load_LikeFistName_Status"
            Dim mSQLCommand As New SqlClient.SqlCommand
            mSQLCommand.CommandText = sSQL
            mSQLCommand.Connection = Me.DBWork
            mSQLCommand.Parameters.AddWithValue("@mvarFistName", FistName)
            mSQLCommand.Parameters.AddWithValue("@mvarStatus", Status)
            mSQLCommand.CommandType = CommandType.StoredProcedure
            Dim mReader As SqlClient.SqlDataReader = mSQLCommand.ExecuteReader
            Dim mCol As New System.Collections.ArrayList
            Try
            While mReader.Read
                Dim mKQ(mReader.FieldCount - 1) As Object
                mReader.GetValues(mKQ)
                mCol.Add(mKQ)
                Erase mKQ
            End While
            Finally
                mReader.Close()
            End Try
            Dim mInHouseC As BFOInHouseRoom
            For Each mKQKH In mCol
                GetObject(mInHouseC, mKQKH)
                Me.Add(mInHouseC)
                mInHouseC = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function



    ''' <summary>
    ''' Picks the first room of the given type, in the order of mColPhong, that has no occupied
    ''' entry for NgayDau to NgayCuoi. It returns Nothing when every room of that type is occupied,
    ''' when no room has that type, or when an error has been shown.
    ''' </summary>
    Public Shared Function GetFirstRoomVacant(ByRef DBW As SqlClient.SqlConnection, ByRef mColPhong As BLFOPhong05.BFOColPhong, ByVal NgayDau As Date, ByVal NgayCuoi As Date, ByVal RoomType As Integer) As BLFOPhong05.BFOPhong
        Try
            Dim mCol As New BFOColInHouseCheckRoomVacant
            Dim mPhongOCC As BFOInHouseCheckRoomVacant
            Dim PhongVacant As BLFOPhong05.BFOPhong
            mCol.LoadRoomOccupied(DBW, NgayDau, NgayCuoi)
            If mCol.Count > 0 Then
                For Each phong As BLFOPhong05.BFOPhong In mColPhong
                    If phong.Loai.ID = RoomType Then
                        ' A room counts as vacant only if it differs from every occupied entry. A
                        ' single match clears PhongVacant and leaves the loop, so a room reaches
                        ' the return below only after passing the whole list.
                        For Each mPhongOCC In mCol
                            If phong.ID <> mPhongOCC.Room Then
                                PhongVacant = phong
                            Else
                                PhongVacant = Nothing
                                Exit For
                            End If
                        Next
                        If PhongVacant IsNot Nothing Then
                            Return PhongVacant
                        End If
                    End If
                Next
                ' This line can only return Nothing: any vacant room was already returned inside
                ' the loop, and the last room of the type left PhongVacant cleared.
                Return PhongVacant
            Else
                ' With no occupied rooms in the range, the first room of the type in mColPhong is
                ' taken as it is.
                For Each phong As BLFOPhong05.BFOPhong In mColPhong
                    If phong.Loai.ID = RoomType Then
                        Return phong
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Count By Kind Manager
    ''' </summary>
    ''' <param name="nRoomOCC"></param>
    ''' <param name="nSharedGuests"></param>
    ''' <param name="nRoomsHSU"></param>
    ''' <param name="nRoomCOMP"></param>
    ''' <param name="nWalkIn"></param>
    ''' <param name="nDayUse"></param>
    ''' <param name="nCORPGuests"></param>
    ''' <param name="nGroupGuests"></param>
    ''' <param name="nAgent"></param>
    ''' <param name="nVIPGuests"></param>
    ''' <returns></returns>
    ''' <remarks>Using for popup Occupancy Trong form Daily</remarks>
    ''' History :
    ''' Modify Date : 10.01.2016 
    ''' Reason : Tinh toan gia tri VIPGuests
    Public Function CountByKindManager(ByRef nRoomOCC As Integer, ByRef nSharedGuests As Integer, ByRef nRoomsHSU As Integer, ByRef nRoomCOMP As Integer, ByRef nWalkIn As Integer, ByRef nDayUse As Integer, ByRef nCORPGuests As Integer, ByRef nGroupGuests As Integer, ByRef nAgent As Integer, ByRef nVIPGuests As Integer) As Boolean
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' Only rows whose room Parent equals TypeRoom.None are counted at all.
                If mInHouse.Room.Parent = BLFOPhong05.BFOPhong.TypeRoom.None Then
                    ' Rows with ParentMe = 0 count as rooms, and rows with ParentMe set count as
                    ' shared guests. For example, one room with two guests adds 1 to nRoomOCC and
                    ' 1 to nSharedGuests. House use, comp and walk-in are counted per room.
                    If mInHouse.ParentMe = 0 And mInHouse.Room.Parent = 0 Then
                        nRoomOCC = nRoomOCC + 1
                    End If
                    If mInHouse.ParentMe <> 0 And mInHouse.Room.Parent = 0 Then
                        nSharedGuests = nSharedGuests + 1
                    End If
                    If mInHouse.ParentMe = 0 And mInHouse.Room.Parent = 0 And mInHouse.HouseUse Then
                        nRoomsHSU = nRoomsHSU + 1
                    End If
                    If mInHouse.ParentMe = 0 And mInHouse.Room.Parent = 0 And mInHouse.Comp Then
                        nRoomCOMP = nRoomCOMP + 1
                    End If
                    If mInHouse.ParentMe = 0 And mInHouse.Room.Parent = 0 And mInHouse.FlagType = BFOInHouseRoom.TypeFlag.WalkIn Then
                        nWalkIn = nWalkIn + 1
                    End If
                    ' Company, group, agent and VIP are counted per guest row, shared guests
                    ' included. A guest can count in both nCORPGuests and nAgent.
                    If mInHouse.Guest.Company.ID > 0 Then
                        nCORPGuests = nCORPGuests + 1
                    End If
                    ' A group guest is counted here only when no agent is set. A guest with both
                    ' an agent and a group master counts in nAgent only.
                    If mInHouse.Guest.Agent.ID = 0 And mInHouse.GroupMaster <> 0 Then
                        nGroupGuests = nGroupGuests + 1
                    End If
                    If mInHouse.Guest.Agent.ID > 0 Then
                        nAgent = nAgent + 1
                    End If
                    ' Option Compare Text makes these comparisons ignore case.
                    If mInHouse.Guest.GuestType.Ten.ToUpper = "VIP" Or mInHouse.Guest.GuestType.Ten.ToUpper = "V.I.P" Then
                        nVIPGuests += 1
                    ElseIf GetVIP(mInHouse.Guest.GuestType.Ten) Then
                        nVIPGuests += 1
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Gets VIP.
    ''' </summary>
    ''' <param name="sTen">String to check VIP</param>
    ''' <returns>True is VIP, false otherwise.</returns>
    ''' <remarks>
    ''' Modify Date : 10.02.2016
    ''' Reason : Phục vụ tính toán giá trị Occupancy
    ''' </remarks>
    Private Shared Function GetVIP(sTen As String) As Boolean
        Try
            ' In Like only *, ?, # and [ ] are wildcards, so the dots in "*V.I.P*" match literal
            ' dots. Option Compare Text makes the match ignore case. Nothing or an error returns
            ' False.
            If sTen.ToUpper.Trim Like "*VIP*" Or sTen.ToUpper.Trim Like "*V.I.P*" Then
                Return True
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Count By Nation
    ''' </summary>
    ''' <param name="nIDNational"></param>
    ''' <returns></returns>
    ''' <remarks>Dùng Đếm số Guest theo Natinal trên InHouse sử dụng Form Daily
    ''' History
    ''' Modify Date : 15.05.2015
    ''' Reason : Count by Nationality
    ''' </remarks>
    Public Function CountByNational(ByVal nIDNational As Integer) As Integer
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' Every guest row is counted, shared guests included.
                If mInHouse.Guest.Country.ID = nIDNational Then
                    CountByNational = CountByNational + 1
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Count Room By Nation.
    ''' </summary>
    ''' <param name="nIDNational"></param>
    ''' <returns></returns>
    ''' <remarks>Dùng Đếm số Guest theo Natinal trên InHouse sử dụng Form Daily
    ''' History
    ''' Modify Date : 15.05.2015
    ''' Reason : Count by Nationality
    ''' </remarks>
    Public Function CountRoomByNational(ByVal nIDNational As Integer, ByRef dRevenue As Double) As Integer
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' Only rows with ParentMe = 0 are counted, and their Rate is added to dRevenue,
                ' which is not reset. For example, two rooms at 100 and 150 return 2 and add 250.
                If mInHouse.Guest.Country.ID = nIDNational And mInHouse.ParentMe = 0 Then
                    CountRoomByNational = CountRoomByNational + 1
                    dRevenue += mInHouse.Rate
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Count By Company
    ''' </summary>
    ''' <param name="nIDCompany"></param>
    ''' <returns></returns>
    ''' <remarks>Dùng Đếm số Guest theo Company trên InHouse sử dụng Form Daily
    ''' </remarks>
    Public Function CountByCompany(ByVal nIDCompany As Integer) As Integer
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' Every guest row is counted, shared guests included.
                If mInHouse.Guest.Company.ID = nIDCompany Then
                    CountByCompany = CountByCompany + 1
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Count By Company Exclude SharedGuest in Daily Account
    ''' </summary>
    ''' <param name="nIDCompany"></param>
    ''' <returns></returns>
    ''' <remarks>Dùng Đếm số Guest theo Company trên InHouse sử dụng Form Daily
    ''' History
    ''' Modify Date : 05.12.2014
    ''' Reason : Count by Company RCOM need count only SharedGuests
    ''' </remarks>
    Public Function CountByCompany(ByVal nIDCompany As Integer, ByVal bIsNotSharedGuest As Boolean, Optional ByRef nCountAllGuest As Integer = 0) As Integer
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' True counts rows with ParentMe = 0, and False counts only rows with ParentMe
                ' set. For a company with three rows, one of them shared, True returns 2, False
                ' returns 1, and each call adds 3 to nCountAllGuest.
                If bIsNotSharedGuest Then
                    If mInHouse.Guest.Company.ID = nIDCompany And mInHouse.ParentMe = 0 Then
                        CountByCompany = CountByCompany + 1
                    End If
                Else
                    If mInHouse.Guest.Company.ID = nIDCompany And mInHouse.ParentMe <> 0 Then
                        CountByCompany = CountByCompany + 1
                    End If
                End If
                ' nCountAllGuest counts every row of the company whatever the flag, and adds to
                ' the caller's value.
                If mInHouse.Guest.Company.ID = nIDCompany Then
                    nCountAllGuest = nCountAllGuest + 1
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Count By AGent Exclude SharedGuest in Daily Account
    ''' </summary>
    ''' <param name="nIDAgent"></param>
    ''' <returns></returns>
    ''' <remarks>Dùng Đếm số Guest theo Agent trên InHouse sử dụng Form Daily
    ''' History
    ''' Modify Date : 05.12.2014
    ''' Reason : Count by Agent RCOM need count only SharedGuests
    ''' </remarks>
    Public Function CountByAgent(ByVal nIDAgent As Integer, ByVal bIsNotSharedGuest As Boolean, Optional ByRef nCountAllGuest As Integer = 0) As Integer
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' This follows the same split as CountByCompany: True counts rows with ParentMe =
                ' 0, False counts shared rows, and nCountAllGuest counts all rows of the agent.
                If bIsNotSharedGuest Then
                    If mInHouse.Guest.Agent.ID = nIDAgent And mInHouse.ParentMe = 0 Then
                        CountByAgent = CountByAgent + 1
                    End If
                Else
                    If mInHouse.Guest.Agent.ID = nIDAgent And mInHouse.ParentMe <> 0 Then
                        CountByAgent = CountByAgent + 1
                    End If
                End If
                If mInHouse.Guest.Agent.ID = nIDAgent Then
                    nCountAllGuest = nCountAllGuest + 1
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Count By Agent Using in Form Daily InHouse
    ''' </summary>
    ''' <param name="nIDAgent"></param>
    ''' <returns></returns>
    ''' <remarks>Dùng Đếm số Guest theo Agent trên InHouse sử dụng Form Daily</remarks>
    Public Function CountByAgent(ByVal nIDAgent As Integer) As Integer
        Try
            Dim mInHouse As BFOInHouseRoom
            For Each mInHouse In Me
                ' Every guest row is counted, shared guests included.
                If mInHouse.Guest.Agent.ID = nIDAgent Then CountByAgent = CountByAgent + 1
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


End Class

''' <summary>
''' One entry per occupied room, as used by GetFirstRoomVacant, which compares only Room against
''' room IDs.
''' </summary>
Public Class BFOInHouseCheckRoomVacant
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    Private mvarID, mvarRoom, mvarRoomType As Integer
    Property RoomType() As Integer
        Get
            RoomType = mvarRoomType
        End Get
        Set(ByVal value As Integer)
            mvarRoomType = value
        End Set
    End Property
    Property Room() As Integer
        Get
            Room = mvarRoom
        End Get
        Set(ByVal value As Integer)
            mvarRoom = value
        End Set
    End Property

    Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Sub New()
        ' mvarCount is shared by all instances and only grows. Count gives this instance's
        ' creation number, not a number of rooms. For example, the third instance created returns
        ' 3.
        mvarCount = mvarCount + 1
        mvarCountMe = mvarCount
    End Sub

    ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property

End Class
