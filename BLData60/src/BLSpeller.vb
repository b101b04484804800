''' <summary>
''' Spells an amount in Vietnamese words ("Một triệu hai trăm nghìn"); the caller adds the unit.
''' The amount is rounded to a whole number.
''' </summary>
Public Class BLSpeller
    Private Shared ReadOnly mChuSo() As String = {"không", "một", "hai", "ba", "bốn", "năm", "sáu", "bảy", "tám", "chín"}
    Private Shared ReadOnly mDonVi() As String = {"", "nghìn", "triệu", "tỷ", "nghìn tỷ", "triệu tỷ"}

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function ReadNum(ByVal n As Double) As String
        Dim nSo As Decimal = Math.Round(CDec(Math.Abs(n)), 0)
        Dim sKetQua As String = ""
        If nSo = 0 Then Return "Không"
        Dim arrNhom As New System.Collections.Generic.List(Of Integer)
        While nSo > 0
            arrNhom.Add(CInt(nSo Mod 1000))
            nSo = Decimal.Truncate(nSo / 1000)
        End While
        For i As Integer = arrNhom.Count - 1 To 0 Step -1
            If arrNhom(i) <> 0 Then
                sKetQua &= " " & DocNhom(arrNhom(i), i < arrNhom.Count - 1)
                If mDonVi(i) <> "" Then sKetQua &= " " & mDonVi(i)
            End If
        Next
        If n < 0 Then sKetQua = " âm" & sKetQua
        sKetQua = sKetQua.Trim
        Return Char.ToUpper(sKetQua(0)) & sKetQua.Substring(1)
    End Function

    ''' <summary>Reads a group of three digits; bDayDu reads the leading zeros ("không trăm lẻ năm").</summary>
    Private Function DocNhom(ByVal nNhom As Integer, ByVal bDayDu As Boolean) As String
        Dim nTram As Integer = nNhom \ 100, nChuc As Integer = (nNhom \ 10) Mod 10, nDonVi As Integer = nNhom Mod 10
        Dim s As String = ""
        If nTram > 0 Or bDayDu Then s &= " " & mChuSo(nTram) & " trăm"
        If nChuc = 0 Then
            If nDonVi > 0 And s <> "" Then s &= " lẻ"
        ElseIf nChuc = 1 Then
            s &= " mười"
        Else
            s &= " " & mChuSo(nChuc) & " mươi"
        End If
        If nDonVi = 1 And nChuc > 1 Then
            s &= " mốt"
        ElseIf nDonVi = 5 And nChuc > 0 Then
            s &= " lăm"
        ElseIf nDonVi > 0 Then
            s &= " " & mChuSo(nDonVi)
        End If
        Return s.Trim
    End Function
End Class
