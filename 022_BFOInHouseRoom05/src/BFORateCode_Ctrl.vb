' Puts rate code objects into ListView rows and opens the rate code form to view one or enter new
' ones. The single-object ShowToListView overloads write Ma, Ten and GhiChu into as many columns
' as the list has. The collection overload can first add a bold "Add New..." row, then appends
' each item through the first overload. Show and InputData fill the form with its data, then call
' CreateHeaderListview, PrepareControls, ShowObject, SetStatusControls and ShowDialog in that
' order.
Option Compare Text
Imports BLData60
Imports BNH_SECURYTY05
Public Class BFORateCode_Ctrl
    Inherits BLData60.BNHBaseDataClass
    Private Shared mvarCount As Integer
    Private mvarCountMe As Integer
    Public ReadOnly Property Count() As Integer
        Get
            Count = mvarCountMe
        End Get
    End Property
    ''' <summary>
    ''' Lv may be a ListView, which gets a new row, or an existing ListViewItem, whose row is
    ''' rewritten. Anything else fails the cast, shows the error and returns False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFORateCode, _
            ByRef Lv As Object) As Boolean
        Dim obj As ListViewItem, Lv2 As ListView
        Try
            Dim ic As Integer, i As Integer
            If TypeOf Lv Is ListView Then

                Lv2 = Lv
                ' One blank subitem is added per column, and the item text counts as subitem 0.
                ' With 3 columns the row holds 4 subitems, so indexes 1 and 2 below are valid.
                obj = Lv2.Items.Add("")
                For ic = 1 To Lv2.Columns.Count
                    obj.SubItems.Add("")
                Next ic
            Else
                obj = Lv
                Lv2 = obj.ListView
            End If
            With obj

                .Tag = mObj
                ' Lists with one or more columns get text; a list with no columns leaves the row
                ' blank but still tagged.
                Select Case Lv2.Columns.Count
                    Case 1
                        .Text = mObj.Ma

                    Case 2
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.Ten

                    Case Is >= 3
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.Ten
                        .SubItems(2).Text = mObj.GhiChu

                End Select

            End With
            obj = Nothing
            Lv2 = Nothing
            ' True is reached only when no exception occurs; after a caught error the function
            ' returns its default False.
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show to Listview", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Rewrites the row at index nPos without adding subitems, so that row must already have enough
    ''' of them, as rows built by the first overload do. An nPos out of range is caught and returns
    ''' False.
    ''' </summary>
    Public Shared Function ShowToListView(ByRef mObj As BFORateCode, _
            ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Dim obj As ListViewItem, Lv2 As ListView
        Try

            If TypeOf Lv Is ListView Then
                Lv2 = Lv
                obj = Lv2.Items(nPos)
            Else
                obj = Lv
                Lv2 = obj.ListView
            End If
            With obj
                .Tag = mObj
                Select Case Lv2.Columns.Count
                    Case 1
                        .Text = mObj.Ma

                    Case 2
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.Ten
                    Case Is >= 3
                        .Text = mObj.Ma
                        .SubItems(1).Text = mObj.Ten
                        .SubItems(2).Text = mObj.GhiChu

                End Select

            End With
            obj = Nothing
            Lv2 = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show to Listview", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function ShowToListView(ByRef mCol As BFOColRateCode, _
           ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        '*Chen dong AddNew...
        If Lv IsNot Nothing Then Lv.ListViewItemSorter = Nothing
        Dim lvFO As ListViewItem, ic As Integer
        If AddItem = True Then
            lvFO = New ListViewItem
            lvFO.Text = "Add New..."
            lvFO.Tag = ADD_NEW_ITEM
            Lv.Items.Add(lvFO)
            ' The subitems are added after the row joins the list, giving it Columns.Count blank
            ' cells like the data rows.
            For ic = 1 To Lv.Columns.Count
                lvFO.SubItems.Add("")
            Next ic
            lvFO.Font = New Font(lvFO.Font, lvFO.Font.Style Or FontStyle.Bold)
        End If
        For Each mFO As BFORateCode In mCol
            ' Each rate code goes through the first overload as a new row. Its result is ignored,
            ' so this method returns True even if a row fails.
            ShowToListView(mFO, Lv)
            mFO = Nothing
        Next
        Return True
    End Function
    ''' <summary>
    ''' Shows an existing object in the form and returns True only when the dialog closes with OK.
    ''' Any exception shows a message and returns False.
    ''' </summary>
    Public Shared Function Show(ByRef mObj As BFORateCode, ByRef mColMarket As BLData60.BLColMaTenParent, Optional ByRef frmCaption As String = "", Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim frm As frmRateCode
        frm = New frmRateCode
        Try
            With frm
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .mObject = mObj
                .ColMarket = mColMarket
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                ' The header, controls, object display and control states are set up before the
                ' dialog opens, so the user sees a filled form.
                .CreateHeaderListview()
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    Show = True
                End If
                .Dispose()
            End With
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Show Obejct", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Shared Function InputData(ByRef SQLOpen As SqlClient.SqlConnection, ByRef mCol As BFOColRateCode, ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung, ByRef mColMarket As BLData60.BLColMaTenParent, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim bResult As Boolean
        Dim frm As frmRateCode = New frmRateCode
        Try
            With frm
                ' Set True before the dialog opens. The method's result stays True unless the form
                ' itself clears the flag.
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = mCol
                .ColMarket = mColMarket
                If mObjLogin IsNot Nothing Then .UserLogin = mObjLogin
                ' The form starts with a new empty object holding the caller's connection, so
                ' whatever the form does with it uses that connection.
                .mObject = New BFORateCode
                .mObject.DBWork = SQLOpen
                If mObjLogin IsNot Nothing Then
                    .UserLogin = mObjLogin
                End If


                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .CreateHeaderListview()
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then
                    .InputData = True
                End If
            End With
            ' The flag is read before Dispose, because the form's state is not used after it is
            ' disposed.
            bResult = frm.InputData
            frm.Dispose()
            frm = Nothing
            InputData = bResult
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Input Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    
End Class
