Imports System.Xml
Imports Ability.Objects
Imports Xunit

Public Class CustomerTests

    <Fact>
    Public Sub CustomerRetWithCustomFields()
        Dim doc As New XmlDocument
        ' Two DataExtRet entries follow the standard fields, and the constructor collects each as
        ' a custom field in document order.
        doc.LoadXml("<CustomerRet><ListID>42</ListID><CustomerID>C-7</CustomerID><FirstName>Ann</FirstName><LastName>Lee</LastName>" &
                    "<CompanyName>Lee Ltd</CompanyName><EMail>a@b.c</EMail><Phone>555</Phone><Notes>n</Notes>" &
                    "<BillAddress><Street>1 Main St</Street><City>Springfield</City><State>IL</State><PostalCode>62704</PostalCode></BillAddress>" &
                    "<DataExtRet><OwnerID>0</OwnerID><DataExtName>BirthDate</DataExtName><DataExtValue>1/15/1990</DataExtValue></DataExtRet>" &
                    "<DataExtRet><OwnerID>0</OwnerID><DataExtName>Eyes</DataExtName><DataExtValue>BLU</DataExtValue></DataExtRet></CustomerRet>")

        Dim customer As New obj_Customer(doc.DocumentElement, "Customer")

        Assert.Equal("42", customer.ListID)
        Assert.Equal("C-7", customer.CustomerID)
        ' DisplayName here is built from the first and last names, not from CompanyName.
        Assert.Equal("Ann Lee", customer.DisplayName)
        Assert.Equal("Springfield", customer.BillingCity)
        Assert.Equal("62704", customer.BillingPostal)
        Assert.Equal(2, customer.CustomFields.Count)
        ' CustomFields is indexed from 1: Count is 2, and index 2 is the second entry, Eyes.
        Dim eyes As obj_CustomFields = customer.CustomFields(2)
        Assert.Equal("Eyes", eyes.FieldName)
        Assert.Equal("BLU", eyes.FieldValue)
    End Sub

    <Fact>
    Public Sub EditKeepsFieldsPastTheSeventhAndARefusedChangeIsNoSuccess()
        ResetSettings("PersonalData", "Always Save")
        Dim customer As New obj_Customer("3001")
        ' Eight fields are added so that the eighth lies past the box edited here, and saving must
        ' keep it.
        For i As Integer = 1 To 8
            customer.CustomFields.Add(New obj_CustomFields("Field" & i, "Value" & i))
        Next
        ' The form is shown first so that the text typed below replaces what the form loaded.
        Using edit As New frmEditCustomer(customer)
            edit.Show()
            edit.txtUDF7.Text = "Changed"
            edit.cmdSave.PerformClick()
            ' txtUDF7 maps to custom field 7 in the 1-based collection, while field 8 keeps its
            ' value.
            Assert.Equal(8, edit.Output.CustomFields.Count)
            Assert.Equal("Changed", CType(edit.Output.CustomFields(7), obj_CustomFields).FieldValue)
            Assert.Equal("Value8", CType(edit.Output.CustomFields(8), obj_CustomFields).FieldValue)
        End Using

        ' The point of sale refuses to change a customer it does not have.
        Assert.False(APP_CommonQBPOSCalls.UpdateCutomerRecordFromCardScan(New QuietService, New obj_Customer("3999")))
    End Sub

End Class
