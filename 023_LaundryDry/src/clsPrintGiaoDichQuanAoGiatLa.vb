' Builds a one-row DataSet from a single laundry and dry-cleaning transaction and shows it in a
' report preview window. The caller assigns ObjectPrint and SoPhong first, because LOADDATA reads
' both. LOADDATA turns the transaction's date, its per-garment quantities and its money totals
' into one 101-cell row. Each detail line goes into a fixed slot chosen by its goods name and its
' service flag, and the slot order lines up with generated column names "1A" through "31C".
' PrintReport hands this object to frmPreview and shows the report named by ReportFileName as a
' modal dialog.
Imports PRINT_Reports
Public Class clsPrintGiaoDichQuanAoGiatLa
    Inherits PRINT_Reports.ClsBasePrintPreview
    Public AdoOpen As SqlClient.SqlConnection

    ''' <summary>
    ''' Room number written unchanged into the RoomNo column; it is read at load time, so set it
    ''' before calling LOADDATA.
    ''' </summary>
    Public SoPhong As String

    ''' <summary>
    ''' Transaction that LOADDATA flattens into a row; it must be assigned before loading, or the
    ''' first read of it throws and LOADDATA returns Nothing.
    ''' </summary>
    Private mvarObjectPrint As BFOGiaoDichQAGL

    ''' <summary>
    ''' Plain wrapper over mvarObjectPrint with no checks, so assigning Nothing is accepted here and
    ''' only fails later inside LOADDATA.
    ''' </summary>
    Public Property ObjectPrint() As BFOGiaoDichQAGL
        Get
            Return mvarObjectPrint
        End Get
        Set(ByVal Value As BFOGiaoDichQAGL)
            mvarObjectPrint = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a DataSet holding one table with exactly one row, built from ObjectPrint and
    ''' SoPhong; if any step throws, the exception is shown in a message box and the function ends
    ''' without a Return, so the caller receives Nothing.
    ''' </summary>
    Public Function LOADDATA() As DataSet
        Try


            Dim tbData As New DataTable
            ' Column 0 holds the transaction date, matching objHangs(0); every column after it is
            ' positional and must stay in step with the array indexes below.
            tbData.Columns.Add("NgayThang", GetType(Date))
            ' Creates 93 Integer quantity columns in groups of three, for example Ngay = 1 gives
            ' "1A", "1B", "1C" at positions 1–3 and Ngay = 31 gives "31A", "31B", "31C" at
            ' positions 91–93; the numbers are slot labels here, not days.
            For Ngay As Integer = 1 To 31
                tbData.Columns.Add(Ngay & "A", GetType(Integer))
                tbData.Columns.Add(Ngay & "B", GetType(Integer))
                tbData.Columns.Add(Ngay & "C", GetType(Integer))
            Next
            ' The seven trailing columns occupy positions 94–100 and receive the transaction
            ' number, room, guest name and the four amounts, in that order.
            tbData.Columns.Add("So", GetType(String))
            tbData.Columns.Add("RoomNo", GetType(String))
            tbData.Columns.Add("FullName", GetType(String))
            tbData.Columns.Add("SubTotal", GetType(Double))
            tbData.Columns.Add("ServiceCharge", GetType(Double))
            tbData.Columns.Add("VATCharge", GetType(Double))
            tbData.Columns.Add("Total", GetType(Double))
            ' Declaring the upper bound 100 gives 101 elements, one per column, and Rows.Add
            ' assigns them by position, so adding or removing a column means resizing this array
            ' and shifting every index after the change.
            Dim objHangs(100) As Object
            objHangs(0) = mvarObjectPrint.NgayThang
            ' Every detail line of the transaction is visited once. A line whose goods name
            ' matches none of the cases, or whose flag is not one of the three handled, writes
            ' nothing, and its slot stays Nothing.
            For Each objCTiet As BFOChiTietGiaoDichQAGL In mvarObjectPrint.ColChiTiet
                ' Slot index = 3 × (case position − 1) + 1 + flag offset, where Laundry = 0, Dry =
                ' 1 and PreesingOnly = 2. For example, "Shirt Long Sleeve" is the 2nd case, so its
                ' Dry quantity goes to 3 × 1 + 1 + 1 = 5, which is column "2B".
                Select Case objCTiet.HangHoa.Ten
                    Case "Suit (2pcs)"
                        ' Within each garment, the flag picks the letter: Laundry fills the "A"
                        ' column, Dry the "B" column and PreesingOnly the "C" column of that
                        ' garment's group.
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                ' This is plain assignment, not addition, so if two detail lines
                                ' share a garment and a flag, the one visited last decides the
                                ' printed quantity.
                                objHangs(1) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(2) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(3) = objCTiet.SoLuong
                        End Select

                    ' Goods names are compared as whole strings against these literals, so
                    ' renaming an item in the goods list moves its quantity out of the report
                    ' unless the case text is changed too.
                    Case "Shirt Long Sleeve"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(4) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(5) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(6) = objCTiet.SoLuong
                        End Select

                    Case "Shirt Short Sleeve"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(7) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(8) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(9) = objCTiet.SoLuong
                        End Select

                    Case "T-Shirt/Collars"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(10) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(11) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(12) = objCTiet.SoLuong
                        End Select

                    Case "Vest/Tie"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(13) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(14) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(15) = objCTiet.SoLuong
                        End Select

                    Case "T-Shirt/Plain"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(16) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(17) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(18) = objCTiet.SoLuong
                        End Select
                    ' Slots 19–21 ("7A"–"7C") hold the seventh group; the report layout depends on
                    ' these index-to-column positions, not on the garment names.
                    Case "Knitted Wear"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(19) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(20) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(21) = objCTiet.SoLuong
                        End Select
                    Case "Vest/Tie"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(22) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(23) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(24) = objCTiet.SoLuong
                        End Select
                    Case "Winter Jacker"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(25) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(26) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(27) = objCTiet.SoLuong
                        End Select
                    Case "TROUSER/JEAN"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(28) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(29) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(30) = objCTiet.SoLuong
                        End Select
                    Case "Sort/Bermuda"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(31) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(32) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(33) = objCTiet.SoLuong
                        End Select
                    ' Pyjama maps to slots 34–36, which are columns "12A"–"12C".
                    Case "Pyjama"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(34) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(35) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(36) = objCTiet.SoLuong
                        End Select
                    Case "Under Shirt"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(37) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(38) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(39) = objCTiet.SoLuong
                        End Select
                    Case "Under Pants"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(40) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(41) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(42) = objCTiet.SoLuong
                        End Select
                    Case "Socks"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(43) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(44) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(45) = objCTiet.SoLuong
                        End Select
                    Case "Handker Chief"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(46) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(47) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(48) = objCTiet.SoLuong
                        End Select
                    Case "Jacket"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(49) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(50) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(51) = objCTiet.SoLuong
                        End Select
                    ' The ladies' garments continue the same pattern from slot 52 ("18A") up to
                    ' slot 93 ("31C"), which is the last quantity column.
                    Case "Lady Suit"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(52) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(53) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(54) = objCTiet.SoLuong
                        End Select
                    Case "Lady Blouse"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(55) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(56) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(57) = objCTiet.SoLuong
                        End Select
                    Case "Lady Long Dress"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(58) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(59) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(60) = objCTiet.SoLuong
                        End Select
                    Case "Lady Dress Cocktails"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(61) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(62) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(63) = objCTiet.SoLuong
                        End Select
                    Case "Lady Trousers"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(64) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(65) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(66) = objCTiet.SoLuong
                        End Select
                    Case "Lady Skirts"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(67) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(68) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(69) = objCTiet.SoLuong
                        End Select
                    Case "Lady Shorts"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(70) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(71) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(72) = objCTiet.SoLuong
                        End Select
                    Case "Lady Jacket"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(73) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(74) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(75) = objCTiet.SoLuong
                        End Select
                    Case "Lady Sweater"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(76) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(77) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(78) = objCTiet.SoLuong
                        End Select
                    ' This literal contains two spaces between "Lady" and "Pyjama/set", so only a
                    ' goods name written with both spaces lands in slots 79–81.
                    Case "Lady  Pyjama/set"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(79) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(80) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(81) = objCTiet.SoLuong
                        End Select
                    Case "Lady Panties"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(82) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(83) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(84) = objCTiet.SoLuong
                        End Select
                    Case "Lady Brassieres"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(85) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(86) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(87) = objCTiet.SoLuong
                        End Select
                    Case "Lady Socks/set"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(88) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(89) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(90) = objCTiet.SoLuong
                        End Select
                    ' The last garment group fills slots 91–93 ("31A"–"31C"), so any new garment
                    ' would need new columns beyond "31C" as well as a larger array.
                    Case "Lady Handker Chief"
                        Select Case objCTiet.FlagType
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Laundry
                                objHangs(91) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.Dry
                                objHangs(92) = objCTiet.SoLuong
                            Case BFOChiTietGiaoDichQAGL.TypeFlagType.PreesingOnly
                                objHangs(93) = objCTiet.SoLuong
                        End Select
                End Select
            Next
            ' The header values start at slot 94, just past the last quantity slot, and match the
            ' So, RoomNo, FullName, SubTotal, ServiceCharge, VATCharge and Total columns in order.
            objHangs(94) = mvarObjectPrint.So
            objHangs(95) = SoPhong
            ' Reads through Guest, so a transaction without a guest object throws here and the
            ' whole load falls into the Catch.
            objHangs(96) = mvarObjectPrint.Guest.FullName
            ' SubTotal is the amount after the deduction. For example, ThanhTien 500000 with
            ' SoTienGiamTru 50000 gives 450000, while ServiceCharge, VATCharge and Total are
            ' copied as stored, not recomputed from it.
            objHangs(97) = mvarObjectPrint.ThanhTien - mvarObjectPrint.SoTienGiamTru
            objHangs(98) = mvarObjectPrint.ServicesCharge
            objHangs(99) = mvarObjectPrint.VATCharge
            objHangs(100) = mvarObjectPrint.TongSoTien

            ' The array is applied to the row by position and each value is converted to its
            ' column's type. A value that cannot be converted, such as a non-numeric quantity,
            ' throws here and is handled by the Catch.
            tbData.Rows.Add(objHangs)
            ' Marks the new row as Unchanged, so the returned table reports no pending changes.
            tbData.AcceptChanges()
            Dim DS As New System.Data.DataSet
            ' The DataSet holds only this table, under the default table name given to a DataTable
            ' created without one.
            DS.Tables.Add(tbData)


            Return DS
        Catch ex As Exception
            ' Failures are reported with an Information icon and the class name as the caption.
            ' Execution then leaves the function without a value, so Nothing reaches the caller.
            MessageBox.Show(ex.Message.ToString, Me.GetType.ToString, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

    End Function

    Public Function GETPARA() As Boolean
    End Function

    ''' <summary>
    ''' Opens the preview modally and returns only after the user closes it, so the caller is
    ''' blocked for the whole time the preview is on screen.
    ''' </summary>
    Public Function PrintReport() As Boolean
        Dim frm As New frmPreview()
        ' Passes this object to the preview form, giving it access to ObjectPrint, SoPhong and the
        ' data-loading methods of this instance.
        frm.mObjPara = Me

        ' ReportFileName is not declared in this class, so it has to hold the report to open
        ' before PrintReport is called.
        frm.NewReport(ReportFileName)
        ' The report is prepared before ShowDialog because ShowDialog does not return until the
        ' window is closed.
        frm.ViewReport()
        frm.ShowDialog()
        ' Close and Dispose run after the dialog ends, which releases the form's resources even
        ' though the user has already closed the window.
        frm.Close()
        frm.Dispose()
        frm = Nothing

    End Function

    Public Sub New()

    End Sub

End Class
