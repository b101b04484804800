' Holds one room-type allotment line: a room type, a count of rooms, a rate and an ID, each kept
' in a plain get/set property. Its text form is the room type's Ten, which is what appears when
' the collection's ShowToComboBox adds these objects to a combo box.
Imports BLFOPhong05
Imports System.Windows.Forms
Public Class BFORoomAllotment
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' This value is shared by every instance and goes up by one on each construction; nothing here
    ''' lowers it.
    ''' </summary>
    Private Shared mintCount As Integer
    Private mvarRoomType As BLFOPhong05.BFORoomType
    Private mvarQuantity As Integer
    Private mvarRate As Double
    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property
    Public Property Rate() As Double
        Get
            Rate = mvarRate
        End Get
        Set(ByVal value As Double)
            mvarRate = value
        End Set
    End Property
    Public Property Quantity() As Integer
        Get
            Quantity = mvarQuantity
        End Get
        Set(ByVal value As Integer)
            mvarQuantity = value
        End Set
    End Property
    Public Property RoomType() As BFORoomType
        Get
            RoomType = mvarRoomType
        End Get
        Set(ByVal value As BFORoomType)
            mvarRoomType = value
        End Set
    End Property
    Public Sub New()
        mintCount = mintCount + 1
        ' Each new object gets its own room type built for the TABLE_LoaiPhong table, so ToString
        ' can read Ten unless a caller later sets RoomType to Nothing.
        mvarRoomType = New BFORoomType(TABLE_LoaiPhong)
    End Sub
    Public Overrides Function ToString() As String
        Return mvarRoomType.Ten
    End Function
End Class
