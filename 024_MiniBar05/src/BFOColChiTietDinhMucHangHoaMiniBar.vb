''' <summary>
''' The goods quantity lines of a minibar record. A line is 017's goods line (BFOGiaoDichSLGiaVatTu1,
''' named BFOChiTietDinhMucHangHoaMiniBar here through the project's imports); this collection is 017's
''' line collection kept in the minibar's own line table, with the goods read from DMUC_CHHangHoaDichVu.
''' </summary>
Public Class BFOColChiTietDinhMucHangHoaMiniBar
    Inherits BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1

    Public Sub New()
        MyBase.New("DMUC_FOChiTietDinhMucHangHoaMiniBar")
        Me.TableNameHangHoa = "DMUC_CHHangHoaDichVu"
    End Sub

End Class
