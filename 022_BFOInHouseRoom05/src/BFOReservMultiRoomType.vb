Imports BLData60, Xceed.Grid, System.ComponentModel, System.Math
Imports DataObjects60
Imports System.Data.SqlClient
Imports IxdaLio
Imports BSHotelSercurity
Imports BLFOPhong05

''' <summary>
''' One booked room type within a reservation: room count, guests, daily rate, discount with its
''' reason and approver, rate code and amount.
''' </summary>
Public Class BFOReservMultiRoomType
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by all instances. Each constructor adds one and nothing here subtracts, so it counts
    ''' creations, not live lines.
    ''' </summary>
    Shared mintCount As Integer
    ''' <summary>
    ''' Declared WithEvents so that handlers elsewhere in the class can attach to these controls
    ''' through Handles clauses; nothing shown here assigns them.
    ''' </summary>
    Private WithEvents cmdOK As Button
    Private WithEvents cmdCancel As Button
    Private WithEvents cmdNone As Button
    Private WithEvents cboRoomType As ComboBox
    Private WithEvents txtNumberOfRoom As TextBox
    Private WithEvents txtDailyRate As TextBox
    Private WithEvents txtDiscount As TextBox
    Private WithEvents txtRate As TextBox
    Private WithEvents txtAmount As TextBox
    Private WithEvents cboDiscountReason As ComboBox
    Private WithEvents cboDiscountAuthor As ComboBox
    ''' <summary>
    ''' Copy resets this to 0 on the duplicate, while Parent and every other field keep the source
    ''' line's values.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' Both constructors set this to a room type bound to TABLE_LoaiPhong, so it is not Nothing
    ''' after construction unless the property is later set to Nothing.
    ''' </summary>
    Private mvarRoomType As BLFOPhong05.BFORoomType
    Private mvarNumberOfRoom As Integer
    Private mvarDailyRate As Double
    Private mvarDiscount As Double
    Private mvarRate As Double
    Private mvarAmount As Double
    Private mvarDiscountReason As BLData60.BLIndex
    Private mvarDiscountAuthor As BLData60.BLMaTenParent
    ''' <summary>
    ''' Only the constructor that takes a table name creates this; after the parameterless
    ''' constructor it stays Nothing until RateCode is assigned.
    ''' </summary>
    Private mvarRateCode As BFORateCode
    Private mvarAdults As Integer
    Private mvarRateRef As Double
    Private mvarNumberOfGuests As Integer
    Private mvarChildrent As Integer
    ''' <summary>
    ''' These public fields carry no property logic and are duplicated as-is by Copy's
    ''' MemberwiseClone.
    ''' </summary>
    Public IsComp As Boolean
    Public IsHouseUse As Boolean

#Region " Properties "
    Public Property Childrent As Integer
        Get
            Childrent = mvarChildrent
        End Get
        Set(ByVal Value As Integer)
            mvarChildrent = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored independently: nothing here keeps it equal to Adults plus Childrent, so callers must
    ''' keep the three consistent themselves.
    ''' </summary>
    Public Property NumberOfGuests As Integer
        Get
            NumberOfGuests = mvarNumberOfGuests
        End Get
        Set(ByVal Value As Integer)
            mvarNumberOfGuests = Value
        End Set
    End Property
    Public Property RateRef As Double
        Get
            RateRef = mvarRateRef
        End Get
        Set(ByVal value As Double)
            mvarRateRef = value
        End Set
    End Property
    Public Property Adults As Integer
        Get
            Adults = mvarAdults
        End Get
        Set(ByVal Value As Integer)
            mvarAdults = Value
        End Set
    End Property
    Public Property RateCode As BFORateCode
        Get
            RateCode = mvarRateCode
        End Get
        Set(ByVal Value As BFORateCode)
            mvarRateCode = Value
        End Set
    End Property
    Public Property ID As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parent As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property RoomType As BFORoomType
        Get
            RoomType = mvarRoomType
        End Get
        Set(ByVal Value As BFORoomType)
            mvarRoomType = Value
        End Set
    End Property

    Public Property NumberOfRoom As Integer
        Get
            NumberOfRoom = mvarNumberOfRoom
        End Get
        Set(ByVal Value As Integer)
            mvarNumberOfRoom = Value
        End Set
    End Property

    ''' <summary>
    ''' DailyRate, Discount, Rate and Amount are plain stores; no setter here derives Rate or Amount
    ''' from the others or from NumberOfRoom, so a change to one leaves the rest as they were.
    ''' </summary>
    Public Property DailyRate() As Double
        Get
            Return mvarDailyRate
        End Get
        Set(ByVal Value As Double)
            mvarDailyRate = Value
        End Set
    End Property

    Public Property Discount() As Double
        Get
            Return mvarDiscount

        End Get
        Set(ByVal Value As Double)
            mvarDiscount = Value
        End Set
    End Property

    Public Property Rate() As Double
        Get
            Return mvarRate
        End Get
        Set(ByVal Value As Double)
            mvarRate = Value
        End Set
    End Property

    Public Property Amount() As Double
        Get
            Return mvarAmount
        End Get
        Set(ByVal Value As Double)
            mvarAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the reason lookup made in the constructor, which has no table name when the
    ''' parameterless constructor was used.
    ''' </summary>
    Public Property DiscountReason() As BLData60.BLIndex
        Get
            Return mvarDiscountReason
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mvarDiscountReason = Value
        End Set
    End Property

    Public Property DiscountAuthor() As BLData60.BLMaTenParent
        Get
            Return mvarDiscountAuthor
        End Get
        Set(ByVal Value As BLData60.BLMaTenParent)
            mvarDiscountAuthor = Value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Leaves RateCode as Nothing and TableName unset, and the reason and approver lookups get no
    ''' table name; assign these before relying on them.
    ''' </summary>
    Public Sub New()
        mintCount += 1

        ' Unlike the reason and approver lookups, the room type is bound to the same fixed table
        ' in both constructors.
        mvarRoomType = New BLFOPhong05.BFORoomType(TABLE_LoaiPhong)
        mvarDiscountReason = New BLData60.BLIndex
        mvarDiscountAuthor = New BLData60.BLMaTenParent

    End Sub
    ''' <summary>
    ''' Table becomes this line's TableName. The room type, discount reason and discount approver
    ''' lookups always use their own fixed tables, and a new rate code is created.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        ' Counted the same way as the parameterless constructor, so mintCount grows with every
        ' instance built through either path.
        mintCount += 1

        mvarRoomType = New BLFOPhong05.BFORoomType(TABLE_LoaiPhong)
        mvarDiscountReason = New BLData60.BLIndex(TABLE_DiscountReason)
        mvarDiscountAuthor = New BLData60.BLMaTenParent(TABLE_DiscountAuthority)
        mvarRateCode = New BFORateCode()
        ' Set last, after the lookups and the rate code exist, so TableName is the only state this
        ' constructor takes from its argument.
        Me.TableName = Table
    End Sub

    ''' <summary>
    ''' With IsSave False nothing is saved and IsAccess has no effect. With IsSave True, IsAccess
    ''' True calls Save(True), otherwise Save().
    ''' </summary>
    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOReservMultiRoomType
        Try
            ' Runs the parameterless constructor, which adds one to mintCount, before its result
            ' is replaced on the next line; MemberwiseClone itself runs no constructor.
            Copy = New BFOReservMultiRoomType
            ' MemberwiseClone copies field by field, so the clone shares the same RoomType,
            ' DiscountReason, DiscountAuthor and RateCode objects as this line; changing one of
            ' them through either object shows in both.
            Copy = CType(Me.MemberwiseClone(), BFOReservMultiRoomType)
            ' Only the ID is cleared, for example a source with ID 42 and Parent 7 yields a copy
            ' with ID 0 and Parent 7.
            Copy.ID = 0
            If IsSave Then
                If IsAccess = False Then
                    Copy.Save()
                Else
                    Copy.Save(True)
                End If
            End If
        Catch ex As Exception
            ' The error is shown rather than rethrown; if Save fails, the function still returns
            ' the clone with ID 0, so callers cannot tell from the result alone that saving
            ' failed.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
''' <summary>
''' Declares no members, so it provides nothing beyond the type name itself.
''' </summary>
Public Class BFOInHouseSubFunctions


End Class
