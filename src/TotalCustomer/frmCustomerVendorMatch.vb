' A form that shows a scanned ID card next to the customer records found in an XML query response,
' and lets the user use, update, add or discard a record. PreLoadMatchingCustomerList must run
' before the form loads, because Load reads the document, the card and the mode it stores. Load
' first fills the card labels (FillForm), then the record list (FillRecords). FillRecords depends
' on lblRecordType, which FillForm sets from configuration. Each list selection redraws the detail
' labels. The Use, Save and Cancel buttons write an action string and the chosen record into
' APP_Globals and then dispose the form.
Imports System.Xml
Imports System.Text
Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports DeployLX.Licensing
Imports Ability.Objects
Imports Ability.Resources

Public Class frmCustomerVendorMatch

#Region " Properties & Enumerations "

    ''' <summary>
    ''' Chosen in Load: CustomerList hides btnUse and relabels the other buttons for saving. Any
    ''' other value gets the labels for using or discarding a scan.
    ''' </summary>
    Public Enum FormType
        CustomerList
        SalesReceipt
    End Enum

    ''' <summary>
    ''' Created only when the UseTimersToForceFocus setting is true. Every 300 ms it pulls focus
    ''' back to the form. The Disposed handler releases it.
    ''' </summary>
    Private WithEvents _FocusTimer As System.Windows.Forms.Timer

    ''' <summary>
    ''' The query response set by PreLoadMatchingCustomerList. FillRecords reads its CustomerRet
    ''' nodes and, when there are none, its DataExtDefRet nodes.
    ''' </summary>
    Private _XmlCustomerDoc As XmlDocument

    Dim _idcard As IdentificationCard
    Dim _FormType As FormType
    ''' <summary>
    ''' The set of custom field names used by btnAdd and btnUpdate. FillRecords takes it from the
    ''' first loaded customer. When no customer matches, it builds it instead from field definitions
    ''' whose OwnerID is "0", each with an empty value.
    ''' </summary>
    Dim CustomField As Collection
    ''' <summary>
    ''' Allows one new record per form load. Load resets it to False and btnAdd sets it after
    ''' adding.
    ''' </summary>
    Dim AddAlreadyPressed As Boolean
#End Region

    ' Create Gradient for background
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim bg As Drawing2D.LinearGradientBrush
        Dim borderPen As Pen

        'Border Pen
        borderPen = New Pen(Color.LightGray, 2F)

        ' background gradient
        Dim point1 As New Point(0, lblHeader.Height)
        ' The gradient runs from the bottom of the header down to the form's height, while the
        ' fill still covers the whole client area.
        Dim point2 As New Point(0, Me.Height)
        bg = New Drawing2D.LinearGradientBrush(point1, point2, Color.Gray, Color.LightGray)
        e.Graphics.FillRectangle(bg, Me.ClientRectangle)

        ' gradient border
        e.Graphics.DrawRectangle(borderPen, New Rectangle(Me.ClientRectangle.Location.X + 1, Me.ClientRectangle.Location.Y, Me.ClientRectangle.Width - 2, Me.ClientRectangle.Height - 1))
        ' The pen and brush are created on every paint, so both are disposed here each time.
        borderPen.Dispose()
        bg.Dispose()
        bg = Nothing
    End Sub

    ''' <summary>
    ''' Must be called before the form is shown. Load disposes the form at once if the card passed
    ''' here is Nothing.
    ''' </summary>
    Public Sub PreLoadMatchingCustomerList(ByVal XmlCustomerDoc As XmlDocument, ByVal idcard As IdentificationCard, ByVal instFormType As FormType)
        _XmlCustomerDoc = XmlCustomerDoc
        _idcard = idcard
        _FormType = instFormType
    End Sub

    ''' <summary>
    ''' Stops the optional focus timer so it cannot tick against a disposed form.
    ''' </summary>
    Private Sub frmCustomerVendorMatch_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If Not _FocusTimer Is Nothing Then
            _FocusTimer.Enabled = False
            _FocusTimer.Dispose()
            _FocusTimer = Nothing
        End If
    End Sub

    Private Sub frmCustomerVendorMatch_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            btnCancel.Image = AddResizedImageToButton(Extract.png("iX"), 20, 20)
            btnAdd.Image = AddResizedImageToButton(Extract.png("iPersonAdd"), 24, 24)
            btnUse.Image = AddResizedImageToButton(Extract.png("iPersonUse"), 24, 24)
            btnUpdate.Image = AddResizedImageToButton(Extract.png("iPersonEdit"), 24, 24)
            btnUseAndSave.Image = AddResizedImageToButton(Extract.png("iPersonUse"), 24, 24)

            ' With no card there is nothing to compare, so the form disposes itself after only the
            ' button images are set.
            If _idcard Is Nothing Then
                Me.Dispose()
                Exit Sub
            End If
            ' FillForm must run first: it sets lblRecordType from the DefaultSearchList setting,
            ' and FillRecords compares that text with "Customers".
            FillForm(_idcard)
            FillRecords()
            ' If the setting cannot be converted by CBool, the exception is logged and the
            ' remaining Load steps, including the button labels, are skipped.
            If CBool(cfgGet(configFileFullPath, "UseTimersToForceFocus")) Then
                _FocusTimer = New System.Windows.Forms.Timer()
                _FocusTimer.Interval = 300
                _FocusTimer.Enabled = True
                _FocusTimer.Start()
            End If
            If _FormType = FormType.CustomerList Then
                btnUse.Text = "Close"
                btnUse.Visible = False
                btnUseAndSave.Text = "Save Selected Record"
                btnCancel.Text = "Close"
            Else
                btnUse.Text = "Use Record As-Is"
                btnUseAndSave.Text = "Save && Close"
                btnCancel.Text = "Discard Scan"
            End If

            AddAlreadyPressed = False
        Catch ex As Exception
            WriteLog("TotalCustomer.frmCustomerVendorMatch.Load() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Refocuses only when the form has lost focus, so repeated ticks do nothing while it is
    ''' focused.
    ''' </summary>
    Private Sub FocusTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles _FocusTimer.Tick
        If Me.Focused = False Then
            Me.Focus()
        End If
    End Sub


    Private Sub frmCustomerVendorMatch_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus
        Me.Focus()
    End Sub

    '***************************************************************************
    ' btnUpdate_Click - Updates the selected record.  Will not allow for a blank
    ' record to be updated. (Validation in FillRecords())
    '***************************************************************************
    Private Sub btnUpdate_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' Overwrites the selected record in place with the card's name, address and mapped custom
        ' fields. FillRecords enables this button only after at least one customer is loaded.
        Dim customer As obj_Customer = CType(lbRecords.SelectedItem, obj_Customer)

        ' Example: a 20-character first name, a space and a 15-character middle name make 36
        ' characters, which are cut to the first 31.
        If CBool(cfgGet(configFileFullPath, "AppendMiddleNameToFirst")) Then
            customer.FirstName = _idcard.FirstName & " " & _idcard.MiddleName
            'make sure combined firstname and middlename is less than 31 else you get an invalid firstname error from POS
            If customer.FirstName.Length > 31 Then customer.FirstName = customer.FirstName.Substring(0, 31)
        Else
            customer.FirstName = _idcard.FirstName
        End If
        customer.LastName = _idcard.LastName
        ' FullName always joins first, middle and last names with single spaces, whatever the
        ' AppendMiddleNameToFirst setting.
        customer.FullName = _idcard.FirstName & " " & _idcard.MiddleName & " " & _idcard.LastName
        customer.DisplayName = customer.FullName
        customer.BillingStreet = _idcard.Addr1
        customer.BillingCity = _idcard.City
        customer.BillingState = _idcard.State
        customer.BillingPostal = _idcard.Zip

        ' Only fields already on the customer whose names also appear in CustomField are changed.
        ' Each Case rereads its field name from configuration, and the first matching name sets
        ' the value. Fields matching no configured name keep their current value.
        If Not CustomField Is Nothing Then
            For Each cf As obj_CustomFields In customer.CustomFields
                For Each cf2 As obj_CustomFields In CustomField
                    If cf2.FieldName = cf.FieldName Then
                        Select Case cf2.FieldName
                            Case cfgGet(configFileFullPath, "CalculatedAgeFieldName") : cf.FieldValue = _idcard.CalculatedAge.ToString
                            Case cfgGet(configFileFullPath, "ExpirationDateFieldName") : cf.FieldValue = _idcard.ExpirationDate.ToShortDateString
                            Case cfgGet(configFileFullPath, "CardNumberFieldName") : cf.FieldValue = _idcard.CardNumber
                            Case cfgGet(configFileFullPath, "BirthDateFieldName") : cf.FieldValue = _idcard.BirthDate.ToShortDateString
                            Case cfgGet(configFileFullPath, "EyesFieldName") : cf.FieldValue = _idcard.Eyes
                            Case cfgGet(configFileFullPath, "GenderFieldName") : cf.FieldValue = _idcard.Gender
                            Case cfgGet(configFileFullPath, "HairFieldName") : cf.FieldValue = _idcard.Hair
                            Case cfgGet(configFileFullPath, "HeightFieldName") : cf.FieldValue = _idcard.Height
                            Case cfgGet(configFileFullPath, "WeightFieldName") : cf.FieldValue = _idcard.Weight
                        End Select
                    End If
                Next
            Next
        End If

        ' Setting the same item again leaves the index unchanged, so the handler is called
        ' directly to redraw the details.
        lbRecords.SelectedItem = customer      'need to re-select record in list box because Customer properties changed.
        lbRecords_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim customer As obj_Customer

        If AddAlreadyPressed Then
            MsgBox("The Entry has already been added to the list box.")
            Exit Sub
        End If

        ' A ListID of "0" marks a record not yet saved. The selection handler disables btnUse for
        ' it, so it can only be returned through btnUseAndSave.
        customer = New obj_Customer("0")

        If CBool(cfgGet(configFileFullPath, "AppendMiddleNameToFirst")) Then
            customer.FirstName = _idcard.FirstName & " " & _idcard.MiddleName
            'make sure combined firstname and middlename is less than 31 else you get an invalid firstname error from POS
            If customer.FirstName.Length > 31 Then customer.FirstName = customer.FirstName.Substring(0, 31)
        Else
            customer.FirstName = _idcard.FirstName
        End If
        customer.LastName = _idcard.LastName
        customer.FullName = _idcard.FirstName & " " & _idcard.MiddleName & " " & _idcard.LastName
        customer.DisplayName = customer.FullName
        customer.BillingStreet = _idcard.Addr1
        customer.BillingCity = _idcard.City
        customer.BillingState = _idcard.State
        customer.BillingPostal = _idcard.Zip

        ' Unlike btnUpdate, this adds one entry for every name in CustomField. Names that match no
        ' configured field get an empty value.
        If Not CustomField Is Nothing Then
            For Each od As obj_CustomFields In CustomField
                Select Case od.FieldName
                    Case cfgGet(configFileFullPath, "CalculatedAgeFieldName") : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, _idcard.CalculatedAge.ToString))
                    Case cfgGet(configFileFullPath, "ExpirationDateFieldName") : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, _idcard.ExpirationDate.ToShortDateString))
                    Case cfgGet(configFileFullPath, "CardNumberFieldName") : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, _idcard.CardNumber))
                    Case cfgGet(configFileFullPath, "BirthDateFieldName") : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, _idcard.BirthDate.ToShortDateString))
                    Case cfgGet(configFileFullPath, "EyesFieldName") : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, _idcard.Eyes))
                    Case cfgGet(configFileFullPath, "GenderFieldName") : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, _idcard.Gender))
                    Case cfgGet(configFileFullPath, "HairFieldName") : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, _idcard.Hair))
                    Case cfgGet(configFileFullPath, "HeightFieldName") : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, _idcard.Height))
                    Case cfgGet(configFileFullPath, "WeightFieldName") : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, _idcard.Weight))
                    Case Else : customer.CustomFields.Add(New obj_CustomFields(od.FieldName, String.Empty))
                End Select
            Next
        End If

        ' Selecting the new item raises SelectedIndexChanged, which shows its details. When
        ' FillRecords loaded customers, the list is sorted, so the item is placed by display name.
        lbRecords.Items.Add(customer)
        lbRecords.SelectedItem = customer
        AddAlreadyPressed = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnCancel.Click
        'User chose to discard the scan.  Close this form.
        APP_Globals.g_UserChosenAction = "Discard"
        APP_Globals.g_ChosenRecord = Nothing
        Me.Dispose()
    End Sub

    Private Sub btnUse_Click(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles btnUse.Click
        'User choose an exising customer, and or gave information to create a new customer.  Return.
        If lblRecordType.Text.Equals("Customers") Then
            APP_Globals.g_UserChosenAction = "UseCustomer"
        Else
            APP_Globals.g_UserChosenAction = "UseVendor"
        End If
        ' btnUse is enabled only when the selection has a ListID other than "0", so a record added
        ' with btnAdd is never returned here.
        APP_Globals.g_ChosenRecord = CType(lbRecords.SelectedItem, obj_Customer)
        Me.Dispose()
    End Sub

    Private Sub btnUseAndSave_Click(ByVal sender As Object, _
                                    ByVal e As System.EventArgs) Handles btnUseAndSave.Click
        'User choose an exising customer, and or gave information to create a new customer.  Return.
        If lblRecordType.Text.Equals("Customers") Then
            ' Returns the "Update" actions, including for a new record (ListID "0") created with
            ' btnAdd.
            APP_Globals.g_UserChosenAction = "UpdateCustomer"
        Else
            APP_Globals.g_UserChosenAction = "UpdateVendor"
        End If
        APP_Globals.g_ChosenRecord = CType(lbRecords.SelectedItem, obj_Customer)
        Me.Dispose()
    End Sub

    '***************************************************************************
    ' FillForm - Accepts the IdentificationCard object and places it onto the
    ' form.
    '***************************************************************************
    Private Sub FillForm(ByRef idcard As IdentificationCard)
        Try
            ' Builds "Last, First Middle". Example: Last "Doe", First "Jane", Middle "Q" gives
            ' "Doe, Jane Q". With an empty last name the first name is omitted, and only " Q"
            ' would appear.
            lblCardName.Text = idcard.LastName
            If idcard.LastName.Length > 0 Then lblCardName.Text &= ", " & idcard.FirstName
            If idcard.MiddleName.Length > 0 Then lblCardName.Text &= " " & idcard.MiddleName
            lblCardAddress.Text = idcard.Addr1

            ' Example: Addr1 "A1", City "C", State "S", Zip "Z" gives "A1", a line break, then "C,
            ' S Z". The zip is added only when a city or state is present.
            If lblCardAddress.Text.Length > 0 Then lblCardAddress.Text &= vbCrLf

            lblCardAddress.Text &= idcard.City

            If idcard.City.Length > 0 AndAlso idcard.State.Length > 0 Then lblCardAddress.Text &= ", " & idcard.State

            If (idcard.City.Length > 0 OrElse idcard.State.Length > 0) AndAlso idcard.Zip.Length > 0 Then
                lblCardAddress.Text &= " " & idcard.Zip
            End If
            ' Age is argument 6 but is printed first. Argument 5 is the line break between items.
            lblPersonal.Text = String.Format("Age: {6}{5}Gender: {0}{5}Hair: {1}{5}Eyes: {2}{5}Height: {3}{5}Weight: {4}", idcard.Gender, idcard.Hair, idcard.Eyes, idcard.Height, idcard.Weight, vbCrLf, idcard.CalculatedAge)
            ' This label text also acts as the list mode read by FillRecords, btnUse and
            ' btnUseAndSave.
            lblRecordType.Text = cfgGet(configFileFullPath, "DefaultSearchList")
        Catch ex As Exception
            WriteLog("TotalCustomer.frmCustomerVendorMatch.FillForm() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    '***************************************************************************
    ' FillRecords - Fills the List Box with customers whose names are similar
    ' to the information on the ID.  If there are no customers whose names are
    ' similar add a blank record.
    '***************************************************************************
    Private Sub FillRecords()
        Try
            Dim nl As System.Xml.XmlNodeList
            ' The list is unsorted while filling and shows each record's DisplayName. Use and
            ' Update stay disabled until a customer is loaded.
            lbRecords.Items.Clear()
            lbRecords.Sorted = False
            lbRecords.DisplayMember = "DisplayName"
            btnUse.Enabled = False
            btnUpdate.Enabled = False

            ' Only the "Customers" mode reads records from the XML. In any other mode the list
            ' stays empty and the card's personal details are hidden.
            If lblRecordType.Text.Equals("Customers") Then
                nl = _XmlCustomerDoc.SelectNodes("//QBPOSXML/QBPOSXMLMsgsRs/CustomerQueryRs/CustomerRet")
                For Each n As XmlNode In nl
                    Dim customer As New obj_Customer(n, "Customer")
                    If CustomField Is Nothing Then
                        CustomField = customer.CustomFields
                    End If
                    lbRecords.Items.Add(customer)
                    If btnUse.Enabled = False Then btnUse.Enabled = True
                    If btnUpdate.Enabled = False Then btnUpdate.Enabled = True
                Next

                ' Sorting is switched on after filling, so items are ordered by their display
                ' text.
                lbRecords.Sorted = True
                lblPersonal.Visible = True
                ' With no matching customers, the custom field names come from the extension
                ' definitions instead, so btnAdd can still create every field.
                If nl.Count = 0 Then
                    nl = _XmlCustomerDoc.SelectNodes("//QBPOSXML/QBPOSXMLMsgsRs/DataExtDefQueryRs/DataExtDefRet")
                    For Each n As XmlNode In nl
                        If IsNullXML(n.SelectSingleNode("OwnerID"), String.Empty) = "0" Then
                            If CustomField Is Nothing Then CustomField = New Collection
                            CustomField.Add(New obj_CustomFields(CStr(IsNullXML(n.SelectSingleNode("DataExtName"), String.Empty)), String.Empty))
                        End If
                    Next
                End If
            Else
                lblPersonal.Visible = False
            End If

            'Select first item in list
            If lbRecords.Items.Count > 0 Then lbRecords.SelectedIndex = 0

        Catch ex As Exception
            WriteLog("TotalCustomer.frmCustomerVendorMatch.FillRecords() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    '***************************************************************************
    ' lbRecords_SelectedIndexChanged - builds the text for the 
    ' customer/vendor record selected on the screen.
    '***************************************************************************
    Private Sub lbRecords_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbRecords.SelectedIndexChanged
        Dim customer As obj_Customer
        Dim personal As StringBuilder
        Try
            customer = CType(lbRecords.SelectedItem, obj_Customer)

            ' A ListID of "0" is the unsaved record from btnAdd. Use stays disabled for it, while
            ' Update and Save keep their state.
            If customer.ListID = "0" Then
                btnUse.Enabled = False
            Else
                btnUse.Enabled = True
            End If

            lblExName.Text = String.Format("Name: {0} {1}", customer.CompanyName, customer.FullName)
            ' Example: street "A1", city "C", state "S", postal "Z" gives "Address: A1", a line
            ' break, then "C, S Z".
            lblExAddress.Text = String.Format("Address: {1}{0}{2}, {3} {4}", vbCrLf, customer.BillingStreet, customer.BillingCity, customer.BillingState, customer.BillingPostal)

            personal = New StringBuilder
            ' Lists only fields with both a name and a value, each starting with a line break.
            ' Example: Age 30 gives "Personal: ", a break, then "Age: 30".
            For Each cf As obj_CustomFields In customer.CustomFields
                If cf.FieldName <> String.Empty And cf.FieldValue <> String.Empty Then personal.AppendFormat("{2}{0}: {1}", cf.FieldName, cf.FieldValue, vbCrLf)
            Next

            If personal.ToString <> String.Empty Then personal.Insert(0, "Personal: ")
            ' Notes go on their own line, even when no custom field was listed.
            If Trim(customer.Notes) <> String.Empty Then personal.AppendFormat("{0}{1}", vbCrLf, customer.Notes)

            lblExPersonal.Text = personal.ToString
        Catch ex As Exception
            WriteLog("TotalCustomer.frmCustomerVendorMatch.lbRecords_SelectedIndexChanged() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    '***************************************************************************
    ' ShowCustomerEditScreen - Opens the frmCustomerEdit Screen for editing.
    ' The idea is to allow the user to change the user profile information if
    ' it is incorrect based on the information that is in the system.
    '***************************************************************************
    Private Sub ShowCustomerEditScreen(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            With lbRecords
                Dim customer As obj_Customer = CType(.SelectedItem, obj_Customer)
                ' Opens the editor modally. If it returns an Output record, that record is
                ' selected and the details are redrawn directly, because the index may not change.
                Dim cust As New frmEditCustomer(customer)
                .SelectedItem = customer
                cust.ShowDialog()
                If Not cust.Output Is Nothing Then
                    lbRecords.SelectedItem = cust.Output
                    lbRecords_SelectedIndexChanged(sender, e)
                End If
                ' The dialog is disposed only after its Output has been read.
                cust.Dispose()
            End With
        Catch ex As Exception
            WriteLog("TotalCustomer.frmCustomerVendorMatch.ShowCustomerEditScreen() " & ex.Message, POSLoggerSeverity.Error)
        End Try
    End Sub

    'These subs allow for editing by clicking on the labels
    Private Sub GroupBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Click
        ' Clicking the group box or any of the three detail labels opens the editor for the
        ' selected record.
        ShowCustomerEditScreen(sender, e)
    End Sub

    Private Sub lblExName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExName.Click
        ShowCustomerEditScreen(sender, e)
    End Sub

    Private Sub lblExAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExAddress.Click
        ShowCustomerEditScreen(sender, e)
    End Sub

    Private Sub lblExPersonal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblExPersonal.Click
        ShowCustomerEditScreen(sender, e)
    End Sub

End Class
