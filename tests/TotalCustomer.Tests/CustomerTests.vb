Imports System.Xml
Imports Ability.Objects
Imports Xunit

Public Class CustomerTests

    <Fact>
    Public Sub CustomerRetWithCustomFields()
        Dim doc As New XmlDocument
        doc.LoadXml("<CustomerRet><ListID>42</ListID><CustomerID>C-7</CustomerID><FirstName>Ann</FirstName><LastName>Lee</LastName>" &
                    "<CompanyName>Lee Ltd</CompanyName><EMail>a@b.c</EMail><Phone>555</Phone><Notes>n</Notes>" &
                    "<BillAddress><Street>1 Main St</Street><City>Springfield</City><State>IL</State><PostalCode>62704</PostalCode></BillAddress>" &
                    "<DataExtRet><OwnerID>0</OwnerID><DataExtName>BirthDate</DataExtName><DataExtValue>1/15/1990</DataExtValue></DataExtRet>" &
                    "<DataExtRet><OwnerID>0</OwnerID><DataExtName>Eyes</DataExtName><DataExtValue>BLU</DataExtValue></DataExtRet></CustomerRet>")

        Dim customer As New obj_Customer(doc.DocumentElement, "Customer")

        Assert.Equal("42", customer.ListID)
        Assert.Equal("C-7", customer.CustomerID)
        Assert.Equal("Ann Lee", customer.DisplayName)
        Assert.Equal("Springfield", customer.BillingCity)
        Assert.Equal("62704", customer.BillingPostal)
        Assert.Equal(2, customer.CustomFields.Count)
        Dim eyes As obj_CustomFields = customer.CustomFields(2)
        Assert.Equal("Eyes", eyes.FieldName)
        Assert.Equal("BLU", eyes.FieldValue)
    End Sub

End Class
