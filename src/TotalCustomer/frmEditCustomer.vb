''' <summary>
''' Lets a user edit one customer record and hands the result back through Output. The constructor
''' keeps the customer; Load copies its contact fields into text boxes and lays its first seven
''' custom fields into seven numbered label/box slots. Save writes the boxes back into that same
''' customer, rebuilds the custom-field collection from the filled slots plus any stored fields
''' beyond the seventh, and publishes it as Output. Cancel sets Output to Nothing. Both buttons hide
''' the form rather than close it, so the caller can check Output afterwards to see which button
''' ended the edit.
''' </summary>
Public Class frmEditCustomer
    ''' <summary>
    ''' The record being edited: Load reads from it and Save writes the edits back into it.
    ''' </summary>
    Private Customer As Ability.Objects.obj_Customer
    ''' <summary>
    ''' Nothing after Cancel and the edited customer after Save; callers tell the outcome apart by
    ''' testing it.
    ''' </summary>
    Public Output As Ability.Objects.obj_Customer

    Public Sub New(ByRef _Customer As Ability.Objects.obj_Customer)
        Me.InitializeComponent()
        Try
            ' Only the reference is kept here; the controls are not filled until Load runs.
            Me.Customer = _Customer
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmEditCustomer.New" & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub frmEditCustomer_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Each box maps to one customer property, and Save writes the same properties back in
            ' the same pairing.
            Me.txtFirstName.Text = Me.Customer.FirstName
            Me.txtLastName.Text = Me.Customer.LastName
            Me.txtAddress.Text = Me.Customer.BillingStreet
            Me.txtCity.Text = Me.Customer.BillingCity
            Me.txtState.Text = Me.Customer.BillingState
            Me.txtZip.Text = Me.Customer.BillingPostal
            Me.txtPhone.Text = Me.Customer.Phone
            Me.txtEmail.Text = Me.Customer.EMail
            Me.txtNote.Text = Me.Customer.Notes

            ' Zero-based slot index: the first custom field goes to slot 1 (case 0), the seventh
            ' to slot 7 (case 6).
            Dim _Count As Integer = 0
            For Each _udf As Ability.Objects.obj_CustomFields In Me.Customer.CustomFields
                Select Case _Count
                    Case 0
                        Me.lblUDF1.Text = _udf.FieldName
                        Me.txtUDF1.Text = _udf.FieldValue
                        Me.lblUDF1.Visible = True
                        Me.txtUDF1.Visible = True
                        ' A field name containing a space leaves its box disabled, so its value is
                        ' shown but cannot be typed over. For example, "Member Since" is locked
                        ' and "Tier" is editable. Save still writes the locked value back
                        ' unchanged.
                        If Me.lblUDF1.Text.Contains(" ") = True Then
                            Me.txtUDF1.Enabled = False
                        End If
                    Case 1
                        Me.lblUDF2.Text = _udf.FieldName
                        Me.txtUDF2.Text = _udf.FieldValue
                        Me.lblUDF2.Visible = True
                        Me.txtUDF2.Visible = True
                        If Me.lblUDF2.Text.Contains(" ") = True Then
                            Me.txtUDF2.Enabled = False
                        End If
                    Case 2
                        Me.lblUDF3.Text = _udf.FieldName
                        Me.txtUDF3.Text = _udf.FieldValue
                        Me.lblUDF3.Visible = True
                        Me.txtUDF3.Visible = True
                        If Me.lblUDF3.Text.Contains(" ") = True Then
                            Me.txtUDF3.Enabled = False
                        End If
                    Case 3
                        Me.lblUDF4.Text = _udf.FieldName
                        Me.txtUDF4.Text = _udf.FieldValue
                        Me.lblUDF4.Visible = True
                        Me.txtUDF4.Visible = True
                        If Me.lblUDF4.Text.Contains(" ") = True Then
                            Me.txtUDF4.Enabled = False
                        End If
                    Case 4
                        Me.lblUDF5.Text = _udf.FieldName
                        Me.txtUDF5.Text = _udf.FieldValue
                        Me.lblUDF5.Visible = True
                        Me.txtUDF5.Visible = True
                        If Me.lblUDF5.Text.Contains(" ") = True Then
                            Me.txtUDF5.Enabled = False
                        End If
                    Case 5
                        Me.lblUDF6.Text = _udf.FieldName
                        Me.txtUDF6.Text = _udf.FieldValue
                        Me.lblUDF6.Visible = True
                        Me.txtUDF6.Visible = True
                        If Me.lblUDF6.Text.Contains(" ") = True Then
                            Me.txtUDF6.Enabled = False
                        End If
                    Case 6
                        Me.lblUDF7.Text = _udf.FieldName
                        Me.txtUDF7.Text = _udf.FieldValue
                        Me.lblUDF7.Visible = True
                        Me.txtUDF7.Visible = True
                        If Me.lblUDF7.Text.Contains(" ") = True Then
                            Me.txtUDF7.Enabled = False
                        End If
                End Select
                ' The counter advances for every field, including those past the seventh. Those
                ' fall through the Select without a slot, so they are not shown; Save keeps them.
                _Count = _Count + 1
            Next
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmEditCustomer.Load() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub cmdSave_Click(sender As System.Object, e As System.EventArgs) Handles cmdSave.Click
        Try
            ' Output refers to the same customer the form was given, and every edit below is
            ' written into it.
            Me.Output = Me.Customer
            ' The collection is rebuilt from the visible slots, in slot order. Any field past the
            ' seventh was never given a slot in Load, so it is carried over as stored.
            Dim _Stored As Collection = Me.Output.CustomFields
            Me.Output.CustomFields = New Collection
            ' A visible label marks a slot that Load filled, so the rebuilt collection holds one
            ' entry per loaded field, in the original order, with the current box text as each
            ' value.
            If Me.lblUDF1.Visible = True Then
                Me.Output.CustomFields.Add(New Ability.Objects.obj_CustomFields(Me.lblUDF1.Text, Me.txtUDF1.Text))
            End If
            If Me.lblUDF2.Visible = True Then
                Me.Output.CustomFields.Add(New Ability.Objects.obj_CustomFields(Me.lblUDF2.Text, Me.txtUDF2.Text))
            End If
            If Me.lblUDF3.Visible = True Then
                Me.Output.CustomFields.Add(New Ability.Objects.obj_CustomFields(Me.lblUDF3.Text, Me.txtUDF3.Text))
            End If
            If Me.lblUDF4.Visible = True Then
                Me.Output.CustomFields.Add(New Ability.Objects.obj_CustomFields(Me.lblUDF4.Text, Me.txtUDF4.Text))
            End If
            If Me.lblUDF5.Visible = True Then
                Me.Output.CustomFields.Add(New Ability.Objects.obj_CustomFields(Me.lblUDF5.Text, Me.txtUDF5.Text))
            End If
            If Me.lblUDF6.Visible = True Then
                Me.Output.CustomFields.Add(New Ability.Objects.obj_CustomFields(Me.lblUDF6.Text, Me.txtUDF6.Text))
            End If
            If Me.lblUDF7.Visible = True Then
                Me.Output.CustomFields.Add(New Ability.Objects.obj_CustomFields(Me.lblUDF7.Text, Me.txtUDF7.Text))
            End If
            ' Collection is one-based, so starting at 8 picks exactly the stored items that had no
            ' slot. With 9 stored fields, items 8 and 9 are appended after the seven slots. With 7
            ' or fewer, the loop does not run.
            For _Count As Integer = 8 To _Stored.Count
                Me.Output.CustomFields.Add(_Stored(_Count))
            Next
            ' The contact fields are copied back with the same mapping that Load used.
            Me.Output.FirstName = Me.txtFirstName.Text
            Me.Output.LastName = Me.txtLastName.Text
            Me.Output.BillingStreet = Me.txtAddress.Text
            Me.Output.BillingCity = Me.txtCity.Text
            Me.Output.BillingState = Me.txtState.Text
            Me.Output.BillingPostal = Me.txtZip.Text
            Me.Output.Phone = Me.txtPhone.Text
            Me.Output.EMail = Me.txtEmail.Text
            Me.Output.Notes = Me.txtNote.Text
            ' Hiding keeps the form instance alive, so the caller can still read Output.
            Me.Hide()
        Catch ex As Exception
            ' The error is logged and the form stays shown. Output may already refer to the
            ' customer with only part of the edits applied.
            APP_Common.WriteLog("TotalCustomer.frmEditCustomer.cmdSave.Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub

    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click
        Try
            ' Cancel writes nothing into the customer; a Nothing Output is what tells the caller
            ' the edit was dropped.
            Me.Output = Nothing
            Me.Hide()
        Catch ex As Exception
            APP_Common.WriteLog("TotalCustomer.frmEditCustomer.cmdCancel.Click() " & ex.Message, APP_Common.POSLoggerSeverity.Error)
        End Try
    End Sub
End Class
