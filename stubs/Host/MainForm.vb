' The example host's window (a stand-in for the point-of-sale program's screens): the add-on's
' buttons, a scan box, the open receipt and a customer edit area.
Imports System.Reflection
Imports System.Xml.Linq
Imports Intuit.RSG.AddonContracts

Public Class MainForm
    Inherits Form

    Private ReadOnly _service As PosService
    Private ReadOnly _addons As AddonHost
    Private _receipt As Receipt
    Private _nextDocSID As Long = 7001
    Private _customer As CustomerDocument

    Private ReadOnly txtScan As New TextBox With {.Width = 300}
    Private ReadOnly rbItem As New RadioButton With {.Text = "Item", .Checked = True, .AutoSize = True}
    Private ReadOnly rbContact As New RadioButton With {.Text = "Contact", .AutoSize = True}
    Private ReadOnly lblReceipt As New Label With {.AutoSize = True}
    Private ReadOnly lvLines As New ListView With {.View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False, .Width = 560, .Height = 180}
    Private ReadOnly txtComments As New TextBox With {.Multiline = True, .ReadOnly = True, .Width = 560, .Height = 50}
    Private ReadOnly cbItems As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 220}
    Private ReadOnly nudQty As New NumericUpDown With {.Minimum = 1, .Maximum = 99, .Value = 1, .Width = 50}
    Private ReadOnly cbCustomers As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 220}
    Private ReadOnly cbEditCustomer As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 220}
    Private ReadOnly txtZip As New TextBox With {.Width = 100}
    Private ReadOnly lblAddress As New Label With {.AutoSize = True}

    Public Sub New(ByVal service As PosService, ByVal addons As AddonHost)
        _service = service
        _addons = addons
        Text = "Point of Sale (example host)"
        Size = New Size(620, 720)
        Dim page As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}
        Controls.Add(page)

        Dim buttons As New FlowLayoutPanel With {.AutoSize = True}
        For Each point As IAccessPoint In _addons.AccessPoints
            Dim b As New Button With {.Text = point.Caption, .AutoSize = True, .Enabled = point.CanExecute(Nothing)}
            AddHandler b.Click, Sub() point.Execute(Nothing)
            buttons.Controls.Add(b)
        Next
        page.Controls.Add(buttons)

        page.Controls.Add(Row(New Label With {.Text = "Scan:", .AutoSize = True}, txtScan, rbItem, rbContact))
        AddHandler txtScan.KeyDown, AddressOf txtScan_KeyDown

        lvLines.Columns.Add("Item", 200)
        lvLines.Columns.Add("Qty", 60)
        lvLines.Columns.Add("Desc2", 280)
        AddHandler lvLines.SelectedIndexChanged, AddressOf lvLines_SelectedIndexChanged
        page.Controls.Add(lblReceipt)
        page.Controls.Add(lvLines)
        page.Controls.Add(txtComments)

        cbItems.DisplayMember = "Text"
        cbCustomers.DisplayMember = "Text"
        cbEditCustomer.DisplayMember = "Text"
        page.Controls.Add(Row(cbItems, nudQty, MakeButton("Add item", AddressOf AddItem), MakeButton("Delete line", AddressOf DeleteLine)))
        page.Controls.Add(Row(cbCustomers, MakeButton("Set customer", AddressOf SetCustomer), MakeButton("New receipt", AddressOf NewReceipt)))

        page.Controls.Add(New Label With {.Text = "Customer edit:", .AutoSize = True, .Font = New Font(Font, FontStyle.Bold)})
        page.Controls.Add(Row(cbEditCustomer, New Label With {.Text = "ZIP:", .AutoSize = True}, txtZip))
        page.Controls.Add(lblAddress)
        AddHandler cbEditCustomer.SelectedIndexChanged, AddressOf cbEditCustomer_SelectedIndexChanged
        AddHandler txtZip.TextChanged, Sub() _customer?.SetFieldString("ZIP", txtZip.Text)

        NewReceipt()
        AddHandler Application.Idle, AddressOf EnableAfterDisposedDialogs
    End Sub

    ' Under Mono, an add-on dialog that ends by disposing itself inside ShowDialog leaves this window
    ' disabled, and the setup interview's modal loop goes on running (its quit message goes to the
    ' destroyed window). On Windows the loop ends and the window is enabled again; the host does the
    ' same: it quits such a loop through a live form (reading its Handle creates the window the
    ' message goes to), and enables itself once no modal dialog is open.
    Private ReadOnly _loopEnder As New Form
    Private Sub EnableAfterDisposedDialogs(sender As Object, e As EventArgs)
        Const Members As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance
        Dim thread As Object = GetType(Application).GetNestedType("MWFThread", Members).GetProperty("Current", Members).GetValue(Nothing)
        Dim context As ApplicationContext = CType(thread.GetType().GetProperty("Context", Members).GetValue(thread), ApplicationContext)
        If context?.MainForm IsNot Nothing AndAlso context.MainForm.IsDisposed AndAlso _loopEnder.Handle <> IntPtr.Zero Then
            context.MainForm = _loopEnder
            context.ExitThread()
        ElseIf Not Enabled AndAlso Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal) Then
            Enabled = True
        End If
    End Sub

    Private Shared Function Row(ParamArray controls As Control()) As FlowLayoutPanel
        Dim panel As New FlowLayoutPanel With {.AutoSize = True, .WrapContents = False}
        panel.Controls.AddRange(controls)
        Return panel
    End Function

    Private Shared Function MakeButton(ByVal text As String, ByVal click As Action) As Button
        Dim b As New Button With {.Text = text, .AutoSize = True}
        AddHandler b.Click, Sub() click()
        Return b
    End Function

    Private Class Choice
        Public Property Text As String
        Public Property ListID As Long
    End Class

    Private Sub FillLists()
        cbItems.Items.Clear()
        For Each item As XElement In _service.Store.Items
            cbItems.Items.Add(New Choice With {.Text = CStr(item.Element("Desc1")) & " (" & CStr(item.Element("Desc2")) & ")", .ListID = CLng(item.Element("ListID"))})
        Next
        cbCustomers.Items.Clear()
        cbEditCustomer.Items.Clear()
        cbCustomers.Items.Add(New Choice With {.Text = "(no customer)"})
        For Each c As XElement In _service.Store.Customers
            Dim text As String = CStr(c.Element("FirstName")) & " " & CStr(c.Element("LastName")) & " [" & CStr(c.Element("CustomerID")) & "]"
            cbCustomers.Items.Add(New Choice With {.Text = text, .ListID = CLng(c.Element("ListID"))})
            cbEditCustomer.Items.Add(New Choice With {.Text = text, .ListID = CLng(c.Element("ListID"))})
        Next
    End Sub

    Private Sub NewReceipt()
        If _receipt IsNot Nothing Then _receipt.Save()
        FillLists()
        _receipt = New Receipt(_service.Store, _nextDocSID) With {.Invoker = Me}
        _nextDocSID += 1
        AddHandler _receipt.Changed, Sub() ShowReceipt()
        ShowReceipt()
        _service.Track(_receipt)
    End Sub

    Private Sub ShowReceipt()
        Dim customer As XElement = _service.Store.Customer(_receipt.GetFieldValue(Of Long)("BillToCustSID"))
        lblReceipt.Text = String.Format("Receipt DocSID {0}    Customer: {1}    Price level: {2}", _receipt.GetFieldValue(Of Long)("DocSID"),
            If(customer Is Nothing, "(none)", CStr(customer.Element("FirstName")) & " " & CStr(customer.Element("LastName"))), _receipt.GetFieldString("PrcLvlFormOnly"))
        lvLines.Items.Clear()
        For Each line As ReceiptLine In _receipt.Items
            Dim row As New ListViewItem({line.GetFieldString("Desc1"), line.GetFieldValue(Of Double)("Qty").ToString(), line.GetFieldString("Desc2")}) With {.Tag = line}
            lvLines.Items.Add(row)
            row.Selected = line Is _receipt.SelectedItem
        Next
        txtComments.Text = _receipt.GetFieldString("Comments")
    End Sub

    Private Sub lvLines_SelectedIndexChanged(sender As Object, e As EventArgs)
        If lvLines.SelectedItems.Count > 0 Then _receipt.SelectedItem = CType(lvLines.SelectedItems(0).Tag, ReceiptLine)
    End Sub

    Private Sub AddItem()
        If cbItems.SelectedItem IsNot Nothing Then _receipt.AddItem(CType(cbItems.SelectedItem, Choice).ListID, CDbl(nudQty.Value))
    End Sub

    Private Sub DeleteLine()
        If _receipt.SelectedItem IsNot Nothing Then _receipt.DeleteItem(_receipt.SelectedItem)
    End Sub

    Private Sub SetCustomer()
        If cbCustomers.SelectedItem Is Nothing Then Return
        Dim listID As Long = CType(cbCustomers.SelectedItem, Choice).ListID
        _receipt.SetFieldValue(Of String)("BillToLookup", If(listID = 0, String.Empty, listID.ToString()))
    End Sub

    Private Sub txtScan_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode <> Keys.Enter Then Return
        e.SuppressKeyPress = True
        Dim message As String = _addons.Scan(txtScan.Text, If(rbItem.Checked, POSScanType.Item, POSScanType.Contact), _receipt, _service.Store)
        txtScan.Clear()
        If message <> String.Empty Then _service.ShowMessage(message)
    End Sub

    Private Sub cbEditCustomer_SelectedIndexChanged(sender As Object, e As EventArgs)
        _customer = New CustomerDocument(_service.Store.Customer(CType(cbEditCustomer.SelectedItem, Choice).ListID))
        AddHandler _customer.Changed, Sub() ShowAddress()
        txtZip.Text = _customer.GetFieldString("ZIP")
        ShowAddress()
        _service.Track(_customer)
    End Sub

    Private Sub ShowAddress()
        If InvokeRequired Then
            Invoke(New Action(AddressOf ShowAddress))
            Return
        End If
        lblAddress.Text = String.Format("Addr2 (city): {0}    Addr3 (state): {1}", _customer.GetFieldString("Addr2"), _customer.GetFieldString("Addr3"))
    End Sub
End Class
