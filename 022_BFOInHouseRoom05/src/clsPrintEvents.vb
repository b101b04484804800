' Builds the data sets for printing an event's contract or its set menu and opens a print preview.
' PrintWhat decides which tables LOADDATA builds. Every table builder reads from ObjectEvent, so
' it must be assigned before loading, or the failure is caught and shown as a message. PrintReport
' hands this object to the preview form as its parameter source.
Imports Xceed.Grid
Imports System.Windows.Forms
Imports PRINT_Reports
Imports System.Data.SqlClient
Imports BNH_SECURYTY05
Imports BLData60
Imports IxdaLio
Imports System.Math
Public Class clsPrintEvents
    Inherits ClsBasePrintPreview
    Public AdoOpen As SqlConnection
    ''' <summary>
    ''' Source of every printed value. All builders dereference it without a check.
    ''' </summary>
    Public ObjectEvent As BFOEvents
    Enum TypePrint
        PrintContract
        PrintMenu
    End Enum
    Dim tblPara As New DataTable
    Dim tblMenu As New DataTable
    Dim tblMenu_Details As New DataTable
    Private tblContract As New DataTable
    Public Property PrintWhat As TypePrint
    ''' <summary>
    ''' Passes Me as mObjPara so the preview can get data from this object. ShowDialog blocks until
    ''' the preview closes, and then the form is closed and disposed.
    ''' </summary>
    Public Function PrintReport() As Boolean
        Dim frmPreview As New PRINT_Reports.frmPreview
        With frmPreview

            .mnuFileExport.Enabled = True
            .mObjPara = Me
            .ViewReport()
            .ShowDialog()
            .Close()
            .Dispose()
        End With
    End Function
    ''' <summary>
    ''' PrintMenu yields two tables, the one-row menu header first and then the details;
    ''' PrintContract yields one table. If an exception is caught, a message is shown and Nothing is
    ''' returned.
    ''' </summary>
    Public Function LOADDATA() As DataSet
        Try

            Dim cmd As New SqlCommand()
            Dim da As New SqlDataAdapter()

            Dim oSet As New DataSet
            Select Case PrintWhat
                Case TypePrint.PrintMenu


                    oSet = New DataSet
                    'Menu Master
                    Dim dtMenu As DataTable = CreateTableMenu()
                    oSet.Tables.Add(dtMenu)
                    'Menu Detail
                    Dim dtContractDetail As DataTable = CreateTableMenu_Details()
                    oSet.Tables.Add(dtContractDetail)
                    Return oSet
                Case TypePrint.PrintContract
                    oSet = New DataSet
                    Dim tblContract As DataTable = CreateTableContract()
                    oSet.Tables.Add(tblContract)

                    Return oSet
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.GetType.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)


        End Try
    End Function
    ''' <summary>
    ''' Makes a one-row header table whose columns, in order, take the event's reference number,
    ''' date, contact person and location.
    ''' </summary>
    Function CreateTableMenu() As DataTable

        Dim tblContract As New DataTable

        tblContract.Columns.Add("SoHD", GetType(String))
        tblContract.Columns.Add("NgayThang", GetType(Date))
        tblContract.Columns.Add("ChuHopDong", GetType(String))
        tblContract.Columns.Add("DiaDiem", GetType(String))

        ' The array has four slots, indexes 0 to 3, one for each column. Values are matched to
        ' columns by position, so the array order must follow the Columns.Add order.
        Dim nRow(3) As Object, i As Int32
        For i = 0 To 3

            nRow(i) = Nothing
        Next i

        nRow(0) = ObjectEvent.NumberRef
        nRow(1) = ObjectEvent.NgayThang
        nRow(2) = ObjectEvent.ContactPerson
        nRow(3) = ObjectEvent.DiaDiem
        tblContract.Rows.Add(nRow)
        tblContract.AcceptChanges()
        Return tblContract
    End Function
    ''' <summary>
    ''' Adds one row per set-menu object in SetMenuCol, so three set menus give three rows. An empty
    ''' collection gives a table with columns and no rows.
    ''' </summary>
    Function CreateTableMenu_Details() As DataTable
        Dim tblMenuDetail As New DataTable
        tblMenuDetail.Columns.Add("TenMon", GetType(String))
        tblMenuDetail.Columns.Add("DonViTinh", GetType(String))
        tblMenuDetail.Columns.Add("DonGia", GetType(Double))
        tblMenuDetail.Columns.Add("ThanhTien", GetType(Double))
        Dim nRow(3) As Object, i As Int32
        For Each p As DATA_FOSetMenu_Cls In ObjectEvent.SetMenuCol
            ' The same array is reused on every pass. Resetting it stops the previous object's
            ' values from carrying over, and Rows.Add copies the values into the new row.
            For i = 0 To 3

                nRow(i) = Nothing
            Next i
            nRow(0) = p.mvarObejctSetmenuChils.Ten
            nRow(1) = p.mvarObejctSetmenuChils.DonViTinh
            nRow(2) = p.mvarObejctSetmenuChils.DonGia
            nRow(3) = p.mvarObejctSetmenuChils.DonGia
            tblMenuDetail.Rows.Add(nRow)
            ' Marks the rows as unchanged, so the table holds no pending edits.
            tblMenuDetail.AcceptChanges()
        Next
        Return tblMenuDetail
    End Function

    ''' <summary>
    ''' Makes a one-row contract table. Only the first seven slots are set, mapped by position:
    ''' NumberRef to SoHD, Title to TitleA, DonVi to Organize, DiaDiem to DaiDienA, Store to
    ''' DiaChiA, ContactMobile to DienThoaiA and NgayThang to NgayThang. The remaining columns get
    ''' no value.
    ''' </summary>
    Function CreateTableContract() As DataTable

        Dim tblContract As New DataTable

        tblContract.Columns.Add("SoHD", GetType(String))

        tblContract.Columns.Add("TitleA", GetType(String))
        tblContract.Columns.Add("Organize", GetType(String))
        tblContract.Columns.Add("DaiDienA", GetType(String))
        tblContract.Columns.Add("DiaChiA", GetType(String))
        tblContract.Columns.Add("DienThoaiA", GetType(String))
        tblContract.Columns.Add("NgayThang", GetType(Date))
        tblContract.Columns.Add("NgayAmLich", GetType(String))
        tblContract.Columns.Add("ToChuc", GetType(String))
        tblContract.Columns.Add("ResNo", GetType(String))
        tblContract.Columns.Add("ServerDate", GetType(Date))
        tblContract.Columns.Add("DonViTinh", GetType(String))
        tblContract.Columns.Add("DonGia", GetType(Double))
        tblContract.Columns.Add("SoLuong", GetType(Double))
        tblContract.Columns.Add("ThanhTien", GetType(Double))
        tblContract.Columns.Add("DuPhong", GetType(String))
        tblContract.Columns.Add("TamUng1", GetType(Double))
        tblContract.Columns.Add("TamUng2", GetType(Double))
        tblContract.Columns.Add("TamUng3", GetType(Double))
        tblContract.Columns.Add("KhuyenMai", GetType(Double))
        tblContract.Columns.Add("KhuyenMaiChu", GetType(String))
        tblContract.Columns.Add("LeTan", GetType(String))
        tblContract.Columns.Add("Decor", GetType(String))
        tblContract.Columns.Add("NoiDung", GetType(String))
        tblContract.Columns.Add("TienSanh", GetType(String))
        tblContract.Columns.Add("GhiChu", GetType(String))
        tblContract.Columns.Add("DaiDienB", GetType(String))
        tblContract.Columns.Add("ChucVuB", GetType(String))
        tblContract.Columns.Add("DiaChiB", GetType(String))


        Dim nRow(28) As Object, i As Int32
        For i = 0 To 28

            nRow(i) = Nothing
        Next i

        nRow(0) = ObjectEvent.NumberRef
        nRow(1) = ObjectEvent.Title
        nRow(2) = ObjectEvent.DonVi
        nRow(3) = ObjectEvent.DiaDiem
        nRow(4) = ObjectEvent.Store
        nRow(5) = ObjectEvent.ContactMobile
        nRow(6) = ObjectEvent.NgayThang


        tblContract.Rows.Add(nRow)

        tblContract.AcceptChanges()
        Return tblContract
    End Function


    ''' <summary>
    ''' Always returns False.
    ''' </summary>
    Public Function GETPARA() As Boolean
        GETPARA = False
    End Function

End Class
