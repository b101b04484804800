''' <summary>
''' 024_MiniBar05: the minibar catalogue command of Start worked as a user works frmMiniBar and its
''' goods-line dialog; the record is then read back through the part's own loaders. The helpers
''' below are shared with Test_026.
''' </summary>
<TestFixture()> _
Public Class Test_024

    Private Shared mLoi As New List(Of String)
    Private Shared mCanh As Timer
    ''' <summary>
    ''' A part of each message box a test expects, in order; any other fails the test.
    ''' </summary>
    Friend Shared mLoiCho As New List(Of String)

    <SetUp()> _
    Public Shared Sub MoKetNoi()
        Start.Program.DBWork = StandIn.Open()
        Start.Program.UserLogin = StandIn.User(Start.Program.DBWork)
        mLoi.Clear()
        mLoiCho.Clear()
        ' A message box would wait for a user: it is noted and closed, and fails the test.
        mCanh = Khi("MessageBoxForm", Sub(f)
                                            mLoi.Add(f.Text & ": " & String.Join(" | ", f.GetType().GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Where(Function(x) x.FieldType Is GetType(String)).Select(Function(x) CStr(x.GetValue(f)))))
                                            f.Close()
                                        End Sub, True)
    End Sub

    <TearDown()> _
    Public Shared Sub DongKetNoi()
        mCanh.Dispose()
        Start.Program.DBWork.Close()
        Assert.AreEqual(mLoiCho.Count, mLoi.Count, String.Join(" / ", mLoi))
        For i As Integer = 0 To mLoiCho.Count - 1
            StringAssert.Contains(mLoiCho(i), mLoi(i))
        Next
    End Sub

    <Test()> _
    Public Sub J024_1_MiniBarMoiGiuCacDongHangHoa()
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia) VALUES (N'CK', N'Coca', 15000)")
        Khi("frmMiniBar", Sub(f)
                              Khi("frmGiaoDichSLGiaVatTu1", Sub(g) Go(g, "cboHangHoa", "Coca", "txtSoLuong", "2", "cmdOk", "cmdNone"))
                              KichDup(O(f, "lvChiTietDinhMucHangHoa"), 0)
                              Go(f, "txtGhiChu", "Tủ lạnh nhỏ", "cmdOk", "cmdNone")
                          End Sub)
        Start.Jobs.J024_1(New String() {"new", "305"})
        Dim mCol As New MiniBar05.BFOColMiniBar With {.DBWork = Start.Program.DBWork}
        mCol.LoadBySo("305")
        Assert.AreEqual(1, mCol.Count)
        Assert.AreEqual("Tủ lạnh nhỏ", mCol(0).GhiChu)
        Dim aDong = mCol(0).ChiTietDinhMucHangHoa.Cast(Of BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1)().Select(Function(d) d.HangHoa.Ten & " x " & d.SoLuong)
        CollectionAssert.AreEqual(New String() {"Coca x 2"}, aDong)
        ' The record opened again keeps its line in the list, and its edit is saved.
        Dim nDong As Integer
        Khi("frmMiniBar", Sub(f)
                              nDong = CType(O(f, "lvChiTietDinhMucHangHoa"), ListView).Items.Count
                              Go(f, "txtGhiChu", "Tủ lớn", "cmdOk")
                          End Sub)
        Start.Jobs.J024_1(New String() {mCol(0).ID.ToString()})
        Assert.AreEqual(2, nDong)
        mCol(0).Load()
        Assert.AreEqual("Tủ lớn", mCol(0).GhiChu)
    End Sub

#Region " Helpers "
    ''' <summary>
    ''' Runs action on the next visible form of class sForm (every such form while bLap).
    ''' </summary>
    Friend Shared Function Khi(ByVal sForm As String, ByVal action As Action(Of Form), Optional ByVal bLap As Boolean = False) As Timer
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

    Friend Shared Function O(ByVal f As Form, ByVal sTen As String) As Control
        Return f.Controls.Find(sTen, True)(0)
    End Function

    ''' <summary>
    ''' Works a dialog: a box's name is followed by the text typed into it (a combo picks the item
    ''' of that text); a button's name ("cmd...") presses it.
    ''' </summary>
    Friend Shared Sub Go(ByVal f As Form, ByVal ParamArray aGo() As String)
        Dim i As Integer = 0
        Do While i < aGo.Length
            Dim c As Control = O(f, aGo(i))
            If TypeOf c Is Button Then
                CType(c, Button).PerformClick()
            ElseIf TypeOf c Is ComboBox Then
                i += 1
                CType(c, ComboBox).SelectedIndex = CType(c, ComboBox).FindStringExact(aGo(i))
            Else
                i += 1
                c.Text = aGo(i)
            End If
            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' Selects row nRow of a list and double-clicks it.
    ''' </summary>
    Friend Shared Sub KichDup(ByVal lv As ListView, ByVal nRow As Integer)
        lv.Items(nRow).Selected = True
        SuKien(lv, "OnDoubleClick")
    End Sub

    ''' <summary>
    ''' Raises an event of a control as the user's action would, through its On... method.
    ''' </summary>
    Friend Shared Sub SuKien(ByVal c As Control, ByVal sOn As String)
        GetType(Control).GetMethod(sOn, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Friend Shared Function Chay(ByVal sSQL As String) As Object
        Using cmd As New SqlCommand(sSQL, Start.Program.DBWork)
            Return cmd.ExecuteScalar()
        End Using
    End Function
#End Region

End Class
