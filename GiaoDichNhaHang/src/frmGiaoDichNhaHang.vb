''' <summary>
''' Entry dialog of one restaurant bill: date, restaurant, price, amount; OK or Cancel.
''' </summary>
Friend Class frmGiaoDichNhaHang
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend so that BFOGiaoDichNhaHang.Show can fill these boxes before ShowDialog and read them
    ''' back after OK.
    ''' </summary>
    Friend WithEvents txtNgayThang As New TextBox
    Friend WithEvents cboNhaHang As New ComboBox
    Friend WithEvents txtDonGia As New TextBox
    Friend WithEvents txtTongSoTien As New TextBox
    Friend WithEvents cmdOk As New Button
    Friend WithEvents cmdCancel As New Button

    Public Sub New()
        MyBase.New()
        Dim aNhan() As String = {"Ngày tháng", "Nhà hàng", "Đơn giá", "Thành tiền"}
        ' Paired with aNhan by index: label i names box i, so the two arrays and the loop bound of
        ' 3 must stay four long.
        Dim aBoxes() As Control = {txtNgayThang, cboNhaHang, txtDonGia, txtTongSoTien}
        For i As Integer = 0 To 3
            Controls.Add(New Label With {.Text = aNhan(i), .Location = New Point(8, 12 + 28 * i), .Width = 80})
            aBoxes(i).Name = New String() {"txtNgayThang", "cboNhaHang", "txtDonGia", "txtTongSoTien"}(i)
            ' Rows are 28 pixels apart, so box 3 spans y 92 to 114 and the buttons at y 124 sit
            ' below it.
            aBoxes(i).SetBounds(92, 8 + 28 * i, 200, 22)
            Controls.Add(aBoxes(i))
        Next
        ' DropDownList allows only the restaurants Show added; with none picked, Show keeps the
        ' bill's old restaurant.
        cboNhaHang.DropDownStyle = ComboBoxStyle.DropDownList
        cmdOk.Name = "cmdOk" : cmdOk.Text = "Đồng ý" : cmdOk.SetBounds(136, 124, 75, 25) : cmdOk.DialogResult = DialogResult.OK
        cmdCancel.Name = "cmdCancel" : cmdCancel.Text = "Bỏ qua" : cmdCancel.SetBounds(217, 124, 75, 25) : cmdCancel.DialogResult = DialogResult.Cancel
        Controls.Add(cmdOk)
        Controls.Add(cmdCancel)
        AcceptButton = cmdOk
        CancelButton = cmdCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(304, 160)
        Text = "Giao dịch nhà hàng"
    End Sub

    ''' <summary>
    ''' OK is refused while the date does not parse.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        ' Show runs CDate on this text after OK, so a date that does not parse would throw there.
        If Not IsDate(txtNgayThang.Text.Trim) Then
            MessageBox.Show("Ngày tháng sai", Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' None cancels the OK that cmdOk.DialogResult set, so the dialog stays open.
            DialogResult = DialogResult.None
        End If
    End Sub
End Class
