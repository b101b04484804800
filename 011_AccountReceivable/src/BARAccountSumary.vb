''' <summary>
''' One row of the AR account summary (BARColAccountSumary): the account with its balance, currency and type
''' names. BARAcountName.Cast builds one from an account; Status holds the account's TypeStatus number.
''' </summary>
Public Class BARAccountSumary
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared across all instances; each constructor increments it and stores the result in
    ''' mvarCountMe, so Count gives the creation order of an instance (the collection's key).
    ''' </summary>
    Shared mvarCount As Integer
    ''' <summary>
    ''' Set only in New and exposed read-only, so an instance keeps the number it was given, and
    ''' instances made later get higher numbers.
    ''' </summary>
    Private mvarCountMe As Integer
    ''' <summary>
    ''' This is not a number of rows. It returns this instance's own creation number, so the third
    ''' summary built in a run returns 3.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property
    Private mvarID As Integer
    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    ''' <summary>
    ''' Holds another row's ID and stays 0 until a caller sets it.
    ''' </summary>
    Private mvarParent As Integer
    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property
    Private mvarAccountName As String = ""
    Public Property AccountName() As String
        Get
            Return mvarAccountName
        End Get
        Set(ByVal Value As String)
            mvarAccountName = Value
        End Set
    End Property
    Private mvarAccountNumber As String = ""
    Public Property AccountNumber() As String
        Get
            Return mvarAccountNumber
        End Get
        Set(ByVal Value As String)
            mvarAccountNumber = Value
        End Set
    End Property
    Private mvarAddress As String = ""
    Public Property Address() As String
        Get
            Return mvarAddress
        End Get
        Set(ByVal Value As String)
            mvarAddress = Value
        End Set
    End Property
    Private mvarContactPerson As String = ""
    Public Property ContactPerson() As String
        Get
            Return mvarContactPerson
        End Get
        Set(ByVal Value As String)
            mvarContactPerson = Value
        End Set
    End Property
    Private mvarCurrency As String = ""
    Public Property Currency() As String
        Get
            Return mvarCurrency
        End Get
        Set(ByVal Value As String)
            mvarCurrency = Value
        End Set
    End Property
    Private mvarType As String = ""
    Public Property Type() As String
        Get
            Return mvarType
        End Get
        Set(ByVal Value As String)
            mvarType = Value
        End Set
    End Property
    Private mvarVIPCode As String = ""
    Public Property VIPCode() As String
        Get
            Return mvarVIPCode
        End Get
        Set(ByVal Value As String)
            mvarVIPCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as a String, so the TypeStatus number is held in its text form and must be compared as
    ''' text, for example "2" rather than 2.
    ''' </summary>
    Private mvarStatus As String = ""
    Public Property Status() As String
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As String)
            mvarStatus = Value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 0, as CreditLimit does, until a caller assigns it.
    ''' </summary>
    Private mvarBalance As Double
    Public Property Balance() As Double
        Get
            Return mvarBalance
        End Get
        Set(ByVal Value As Double)
            mvarBalance = Value
        End Set
    End Property
    Private mvarCreditLimit As Double
    Public Property CreditLimit() As Double
        Get
            Return mvarCreditLimit
        End Get
        Set(ByVal Value As Double)
            mvarCreditLimit = Value
        End Set
    End Property
    ''' <summary>
    ''' The account type as a number, alongside Type, which holds the type's name as text.
    ''' </summary>
    Private mvarAccountType As Integer
    Public Property AccountType() As Integer
        Get
            Return mvarAccountType
        End Get
        Set(ByVal Value As Integer)
            mvarAccountType = Value
        End Set
    End Property
    ''' <summary>
    ''' The shared counter is raised before it is copied, so the first instance gets 1 and none gets
    ''' 0. The counter only ever rises during a run.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mvarCount += 1
        mvarCountMe = mvarCount
    End Sub

    ''' <summary>
    ''' Returns the trimmed account name, so a list or combo box holding these rows shows the name
    ''' rather than the type name. A blank name shows as empty text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarAccountName.Trim
    End Function
End Class
