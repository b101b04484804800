''' <summary>
''' 010_BLKVatTu60: the goods, legacy material and price commands of Start worked through their real
''' dialogs; the rows are then read back from the stand-in. TestHangHoa holds what the goods tests
''' of 010, 007 and 018 share.
''' </summary>
<TestFixture()> _
Public Class Test_010
    Inherits TestHangHoa

    <Test()> _
    Public Sub J010_1_HangNhapChonLaiCoNhomVaThanhPhan()
        Chay("INSERT INTO DMUC_CHNhomHang (Parent, Ma, Ten, GhiChu) VALUES (0, @p0, @p1, N'')", "N10", "Đồ uống")
        Khi("frmVatTu1", Sub(f) Go(f, "txtMa", "H10", "txtTen", "Nước cam", "txtDonGia", "20000", "cmdOk", "cmdNone"))
        Khi("frmListview", Sub(f) Chon(f, "H10"))
        StringAssert.Contains("H10" & vbTab & "Nước cam" & vbTab & "Đồ uống" & vbTab & "20000", Ra(Sub() Start.Jobs.J010_1(New String() {"them", "N10"})))
        ' a component saved with its item comes back with the item, and in the list of its children
        Dim hang As New BLKVatTu60.BLVatTu1("DMUC_CHVatTu"), con As New BLKVatTu60.BLVatTu1("DMUC_CHVatTu")
        hang.DBWork = Start.Program.DBWork
        hang.ID = Chay("SELECT ID FROM DMUC_CHVatTu WHERE Ma = @p0", "H10")
        hang.Load()
        con.DBWork = hang.DBWork
        con.Ma = "H10.1"
        hang.CacVatTuCauThanh.Add(con)
        Assert.IsTrue(hang.Save())
        Dim lai As New BLKVatTu60.BLVatTu1("DMUC_CHVatTu"), col As New BLKVatTu60.BLColVatTu1
        lai.DBWork = hang.DBWork
        lai.ID = hang.ID
        lai.Load()
        lai.LoadAllCacVatTuCauThanh()
        col.DBWork = hang.DBWork
        col.LoadAllChildrent(hang.ID)
        Assert.AreEqual(Chay("SELECT ID FROM DMUC_CHNhomHang WHERE Ma = @p0", "N10"), lai.NhomHang.ID)
        Assert.AreEqual("Đồ uống", lai.NhomHang.Ten)
        Assert.AreEqual("H10.1", lai.CacVatTuCauThanh(0).Ma)
        Assert.AreEqual("H10.1", col(0).Ma)
    End Sub

    <Test()> _
    Public Sub J010_2_VatTuThemTuDanhSachGhiVaoSQL()
        Chay("INSERT INTO DMUC_CHNhomHang (Parent, Ma, Ten, GhiChu) VALUES (0, @p0, @p1, N'')", "N11", "Kim khí")
        Khi("frmVatTu", Sub(f) Go(f, "txtMa", "V11", "txtTen", "Thép", "cmdOk", "cmdNone"))
        Khi("frmListview", Sub(f)
                               Khi("frmVatTu", Sub(g) Go(g, "txtMa", "V12", "txtTen", "Đồng", "cmdOk"))
                               Go(f, "cmdAdd")
                               Chon(f, "V11")
                           End Sub)
        StringAssert.Contains("V11" & vbTab & "Thép" & vbTab & "Kim khí", Ra(Sub() Start.Jobs.J010_2(New String() {"them", "N11"})))
        Assert.AreEqual("Đồng", Chay("SELECT Ten FROM DMUC_CHVatTu WHERE Ma = @p0", "V12"))
    End Sub

    <Test()> _
    Public Sub J010_3_DonGiaNhapRoiDocLai()
        Chay("INSERT INTO DMUC_CHVatTu (Ma, Ten) VALUES (@p0, @p1)", "V13", "Gạo")
        Khi("frmDonGiaVatTu", Sub(f)
                                  Dim cbo As ComboBox = O(f, "cboVatTu")
                                  cbo.SelectedIndex = cbo.FindStringExact("Gạo")
                                  Go(f, "txtDonGiaNhap", "10000", "txtDonGiaXuat", "12500", "cmdOk", "cmdNone")
                              End Sub)
        StringAssert.Contains("V13" & vbTab & "Gạo", Ra(Sub() Start.Jobs.J010_3(New String() {"them"})))
        Dim col As New BLKVatTu60.BLColDonGiaVatTu
        col.DBWork = Start.Program.DBWork
        Assert.IsTrue(col.LoadAll())
        Dim gia As BLKVatTu60.BLDonGiaVatTu = col.Cast(Of BLKVatTu60.BLDonGiaVatTu)().Single(Function(o) o.VatTu.Ma = "V13")
        Assert.AreEqual(New Double() {10000, 12500}, New Double() {gia.DonGiaNhap, gia.DonGiaXuat})
    End Sub

    <Test()> _
    Public Sub J010_1_GiaGoSaiKhongGhiHang()
        Chay("INSERT INTO DMUC_CHNhomHang (Parent, Ma, Ten, GhiChu) VALUES (0, @p0, @p1, N'')", "N14", "Trà")
        Khi("frmVatTu1", Sub(f) Go(f, "txtMa", "H14", "txtTen", "Trà xanh", "txtDonGia", "2O000", "cmdOk", "cmdNone"))
        Khi("frmListview", Sub(f) Go(f, "cmdCancel"))
        mLoiCho.Add(": OK")
        Start.Jobs.J010_1(New String() {"them", "N14"})
        Assert.AreEqual(0, Chay("SELECT COUNT(*) FROM DMUC_CHVatTu WHERE Ma = @p0", "H14"))
    End Sub

    <Test()> _
    Public Sub J010_1_BoHangRoiThemGiuDungHang()
        Chay("INSERT INTO DMUC_CHNhomHang (Parent, Ma, Ten, GhiChu) VALUES (0, @p0, @p1, N'')", "N15", "Bánh")
        Dim nhom As Object = Chay("SELECT ID FROM DMUC_CHNhomHang WHERE Ma = @p0", "N15")
        For Each sMa As String In New String() {"H15A", "H15B", "H15C"}
            Chay("INSERT INTO DMUC_CHVatTu (Ma, Ten, NhomHang) VALUES (@p0, @p0, @p1)", sMa, nhom)
        Next
        Dim col As New BLKVatTu60.BLColVatTu1
        col.DBWork = Start.Program.DBWork
        col.LoadByNhomHang(CInt(nhom))
        col.Remove(col.Find("H15A"))
        col.Add(New BLKVatTu60.BLVatTu1 With {.Ma = "H15D"})
        Assert.AreEqual(New String() {"H15B", "H15C", "H15D"}, col.Cast(Of BLKVatTu60.BLVatTu1)().Select(Function(o) o.Ma).ToArray())
    End Sub

End Class

''' <summary>
''' The shared part of the goods tests: each test works on the program's connection; a message box
''' is noted in mLoi (caption: buttons) and closed, and the test fails on any it did not expect in
''' mLoiCho.
''' </summary>
Public MustInherit Class TestHangHoa

    Protected mLoi As New List(Of String)
    Protected mLoiCho As New List(Of String)
    Private mCanh As Timer

    <SetUp()> _
    Public Sub MoKetNoi()
        Start.Program.DBWork = StandIn.Open()
        Start.Program.UserLogin = StandIn.User(Start.Program.DBWork)
        mLoi.Clear()
        mLoiCho.Clear()
        mCanh = Khi("MessageBoxForm", Sub(f)
                                            mLoi.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                            f.Close()
                                        End Sub, True)
    End Sub

    <TearDown()> _
    Public Sub DongKetNoi()
        mCanh.Dispose()
        Start.Program.DBWork.Close()
        Assert.AreEqual(mLoiCho.Count, mLoi.Count, String.Join(" / ", mLoi))
        For i As Integer = 0 To mLoiCho.Count - 1
            StringAssert.Contains(mLoiCho(i), mLoi(i))
        Next
    End Sub

    ''' <summary>
    ''' Runs action on the next visible form whose class is named sForm; bLap keeps watching.
    ''' </summary>
    Protected Shared Function Khi(ByVal sForm As String, ByVal action As Action(Of Form), Optional ByVal bLap As Boolean = False) As Timer
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = sForm)
                               If f Is Nothing Then Return
                               If Not bLap Then t.Stop()
                               action(f)
                           End Sub
        t.Start()
        Return t
    End Function

    Protected Shared Function O(ByVal f As Form, ByVal sTen As String) As Control
        Return f.Controls.Find(sTen, True)(0)
    End Function

    ''' <summary>
    ''' Works a dialog: a box's name is followed by the text typed into it; a button's name
    ''' ("cmd...") presses it.
    ''' </summary>
    Protected Shared Sub Go(ByVal f As Form, ByVal ParamArray aGo() As String)
        Dim i As Integer = 0
        Do While i < aGo.Length
            If aGo(i).StartsWith("cmd") Then
                CType(O(f, aGo(i)), Button).PerformClick()
            Else
                O(f, aGo(i)).Text = aGo(i + 1)
                i += 1
            End If
            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' Picks the row whose first cell is sText in the pick list and presses OK.
    ''' </summary>
    Protected Shared Sub Chon(ByVal f As Form, ByVal sText As String)
        Dim lv As ListView = O(f, "lvListview")
        lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = sText).Selected = True
        Go(f, "cmdOK")
    End Sub

    ''' <summary>
    ''' Runs SQL with the values as @p0, @p1, ... and returns the first value it reads.
    ''' </summary>
    Protected Shared Function Chay(ByVal sSQL As String, ByVal ParamArray aGiaTri() As Object) As Object
        Using cn As SqlConnection = StandIn.Open(), cmd As New SqlCommand(sSQL, cn)
            For i As Integer = 0 To aGiaTri.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, aGiaTri(i))
            Next
            Chay = cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' What the command prints.
    ''' </summary>
    Protected Shared Function Ra(ByVal lenh As Action) As String
        Dim cu As TextWriter = Console.Out, sw As New StringWriter()
        Console.SetOut(sw)
        Try
            lenh()
        Finally
            Console.SetOut(cu)
        End Try
        Return sw.ToString()
    End Function

End Class
