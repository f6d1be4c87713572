' Builds qbposxml request strings, sends each one through the IPOSService's
' ProcessQBPOSXMLRequest, and reads the XML replies to find, add and modify point-of-sale customer
' records from a scanned identification card. FilteredCustomerList runs a chain of customer
' queries, from strictest to loosest. The add and update functions write the standard fields
' first. Then, depending on a personal-data setting, they store the card's custom fields as data
' extensions through UpdatePersonalDataFields, and GetMembershipExpDate reads one such value back.
' Every value placed in element text goes through EscapeXmlText, and every function except
' GetMembershipExpDate catches and logs its own exceptions.
Imports System.Security
Imports System.Text
Imports System.Xml
Imports Ability.Objects
Imports Intuit.RSG.AddonContracts
Imports Intuit.RSG.AddonContracts.Host
Module APP_CommonQBPOSCalls
    ''' <summary>
    ''' Main Search method for Auto Search when a card is scanned.  Uses CustomerFirstName, LastName keying
    ''' </summary>
    ''' <param name="_service"></param>
    ''' <param name="idcard"></param>
    ''' <param name="SearchDepth"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FilteredCustomerList(ByRef _service As IPOSService, idcard As IdentificationCard, SearchDepth As Integer) As XmlDocument
        Try
            Dim returnList As XmlDocument = Nothing
            ' An empty last name returns Nothing, which differs from the empty XmlDocument the
            ' Catch returns. A null LastName throws and so takes the Catch path.
            If idcard.LastName.Length = 0 Then Return returnList

            Dim FilterIDX As Integer = 0
            Dim fname As String
            ' CBool throws on a setting that is neither a Boolean string nor a number, and the
            ' Catch then handles it.
            If CBool(APP_Config.cfgGet(APP_Globals.configFileFullPath, "AppendMiddleNameToFirst")) Then
                fname = idcard.FirstName & " " & idcard.MiddleName
                ' The combined name is clipped to 31 characters. For example, a 20-character first
                ' name plus a space plus a 15-character middle name makes 36 characters, and only
                ' the first 31 are kept.
                If fname.Length > 31 Then fname = fname.Substring(0, 31)
            Else
                fname = idcard.FirstName
            End If
            ' The filters are tried in index order: card number as CustomerID, then exact first
            ' plus last name, then exact last name alone.
            Dim rawQryFilters As String() = {
            String.Format("<CustomerIDFilter><MatchStringCriterion>Equal</MatchStringCriterion><CustomerID>{0}</CustomerID></CustomerIDFilter>", EscapeXmlText(idcard.CardNumber)),
            String.Format("<FirstNameFilter><MatchStringCriterion>Equal</MatchStringCriterion><FirstName>{0}</FirstName></FirstNameFilter><LastNameFilter><MatchStringCriterion>Equal</MatchStringCriterion><LastName>{1}</LastName></LastNameFilter>", EscapeXmlText(fname), EscapeXmlText(idcard.LastName)),
            String.Format("<LastNameFilter><MatchStringCriterion>Equal</MatchStringCriterion><LastName>{0}</LastName></LastNameFilter>", EscapeXmlText(idcard.LastName))
            }

            ' Any nonzero SearchDepth counts as True here, so the two StartsWith prefix filters
            ' are added after the exact ones.
            If SearchDepth Then
                Dim CustomerFirst As String
                Dim CustomerLast As String

                ' For example, with SearchDepth 3, "Johnson" becomes "Joh", while a first name
                ' "Al" of length 2 is used whole. The first-name prefix is cut from fname, so it
                ' includes the middle name when that was appended.
                If idcard.LastName.Length > SearchDepth Then CustomerLast = idcard.LastName.Substring(0, SearchDepth) Else CustomerLast = idcard.LastName
                If idcard.FirstName.Length > SearchDepth Then CustomerFirst = fname.Substring(0, SearchDepth) Else CustomerFirst = fname

                ' ReDim Preserve grows the array to indices 0 through 4 and keeps the three exact
                ' filters in slots 0 to 2.
                ReDim Preserve rawQryFilters(4)
                rawQryFilters(3) = String.Format("<FirstNameFilter><MatchStringCriterion>StartsWith</MatchStringCriterion><FirstName>{0}</FirstName></FirstNameFilter><LastNameFilter><MatchStringCriterion>StartsWith</MatchStringCriterion><LastName>{1}</LastName></LastNameFilter>", EscapeXmlText(CustomerFirst), EscapeXmlText(CustomerLast))
                rawQryFilters(4) = String.Format("<LastNameFilter><MatchStringCriterion>StartsWith</MatchStringCriterion><LastName>{0}</LastName></LastNameFilter>", EscapeXmlText(CustomerLast))
            End If
            Dim nodelst As XmlNodeList = Nothing
            ' Stops at the first filter that returns at least one CustomerRet, or once every
            ' filter has been tried. The array always has at least three entries, so the body runs
            ' at least once and nodelst is set before it is read below.
            Do Until (nodelst IsNot Nothing AndAlso nodelst.Count > 0) Or FilterIDX > rawQryFilters.Length - 1
                Dim RequestXML As New StringBuilder
                RequestXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?><QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError"">")
                RequestXML.Append("<CustomerQueryRq requestID=""12345"">")
                RequestXML.Append("<OwnerID>0</OwnerID>")
                RequestXML.Append(rawQryFilters(FilterIDX))
                ' These IncludeRetElement entries limit the reply to the listed elements,
                ' including DataExtRet so that custom field names and values come back with each
                ' customer.
                RequestXML.Append("<IncludeRetElement>ListID</IncludeRetElement><IncludeRetElement>EMail</IncludeRetElement><IncludeRetElement>FirstName</IncludeRetElement><IncludeRetElement>FullName</IncludeRetElement><IncludeRetElement>LastName</IncludeRetElement>")
                RequestXML.Append("<IncludeRetElement>Notes</IncludeRetElement><IncludeRetElement>Phone</IncludeRetElement><IncludeRetElement>BillAddress</IncludeRetElement><IncludeRetElement>City</IncludeRetElement>")
                RequestXML.Append("<IncludeRetElement>PostalCode</IncludeRetElement><IncludeRetElement>State</IncludeRetElement><IncludeRetElement>Street</IncludeRetElement><IncludeRetElement>Street2</IncludeRetElement>")
                RequestXML.Append("<IncludeRetElement>DataExtRet</IncludeRetElement><IncludeRetElement>DataExtRetName</IncludeRetElement><IncludeRetElement>DataExtRetValue</IncludeRetElement>")

                RequestXML.Append("</CustomerQueryRq></QBPOSXMLMsgsRq></QBPOSXML>")
                ' A fresh document is loaded on each pass, so returnList always holds only the
                ' reply to the last filter tried.
                returnList = New XmlDocument
                returnList.LoadXml(_service.ProcessQBPOSXMLRequest(RequestXML.ToString))
                nodelst = returnList.SelectNodes("//QBPOSXML/QBPOSXMLMsgsRs/CustomerQueryRs/CustomerRet")
                FilterIDX += 1
            Loop
            ' If no filter matched, the caller receives the reply to a Customer data-extension
            ' definition query instead. That document contains no CustomerRet nodes, so "no match"
            ' can still be detected by the same XPath.
            If nodelst.Count = 0 Then
                Dim RequestXML As New StringBuilder
                RequestXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?><QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError"">")
                RequestXML.Append("<DataExtDefQueryRq requestID=""67890"">")
                RequestXML.Append("<AssignToObject>Customer</AssignToObject>")
                RequestXML.Append("</DataExtDefQueryRq></QBPOSXMLMsgsRq></QBPOSXML>")
                returnList = New XmlDocument
                returnList.LoadXml(_service.ProcessQBPOSXMLRequest(RequestXML.ToString))
            End If
            Return returnList

        Catch ex As Exception
            ' Every failure yields an XmlDocument with no root element, so callers cannot tell an
            ' error from an empty result; the log can.
            WriteLog("QBPOSAddon.ScanHandler.FilteredCustomerList() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return New XmlDocument
        End Try
    End Function

    ''' <summary>
    ''' Updates the Customer Record from a scan.
    ''' </summary>
    ''' <param name="_service"></param>
    ''' <param name="ChosenRecord"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateCutomerRecordFromCardScan(ByRef _service As IPOSService, ChosenRecord As Ability.Objects.obj_Customer) As Boolean
        Try
            ' A ListID of 0 marks a record that is not yet in the point of sale, so there is
            ' nothing to modify.
            If ChosenRecord.ListID = 0 Then Return False
            Dim RequestXML As New StringBuilder
            RequestXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?><QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError""><CustomerModRq requestID=""12345""><CustomerMod>")
            ' ListID is written without escaping, because it is formatted from the record's value
            ' with AppendFormat.
            RequestXML.AppendFormat("<ListID>{0}</ListID>", ChosenRecord.ListID)
            RequestXML.AppendFormat("<EMail>{0}</EMail>", EscapeXmlText(ChosenRecord.EMail))
            RequestXML.AppendFormat("<FirstName>{0}</FirstName>", EscapeXmlText(ChosenRecord.FirstName))
            RequestXML.AppendFormat("<LastName>{0}</LastName>", EscapeXmlText(ChosenRecord.LastName))
            RequestXML.AppendFormat("<Notes>{0}</Notes>", EscapeXmlText(ChosenRecord.Notes))
            RequestXML.AppendFormat("<Phone>{0}</Phone>", EscapeXmlText(ChosenRecord.Phone))
            ' The four address fields are nested inside BillAddress, which mirrors the
            ' IncludeRetElement names used in the search query.
            RequestXML.Append("<BillAddress>")
            RequestXML.AppendFormat("<City>{0}</City>", EscapeXmlText(ChosenRecord.BillingCity))
            RequestXML.AppendFormat("<PostalCode>{0}</PostalCode>", EscapeXmlText(ChosenRecord.BillingPostal))
            RequestXML.AppendFormat("<State>{0}</State>", EscapeXmlText(ChosenRecord.BillingState))
            RequestXML.AppendFormat("<Street>{0}</Street>", EscapeXmlText(ChosenRecord.BillingStreet))
            RequestXML.Append("</BillAddress>")
            RequestXML.Append("</CustomerMod></CustomerModRq></QBPOSXMLMsgsRq></QBPOSXML>")

            ' A change the point of sale refuses (any status but 0) returns False, and no
            ' personal data is written.
            Dim resp As New XmlDocument
            resp.LoadXml(_service.ProcessQBPOSXMLRequest(RequestXML.ToString))
            If IsNullXML(resp.SelectSingleNode("//QBPOSXML/QBPOSXMLMsgsRs/CustomerModRs/@statusCode"), String.Empty) <> "0" Then Return False

            ' The setting is compared in lower case. "never save" skips the data extensions,
            ' "prompt to save" asks the user, and any other value saves them without asking,
            ' because answer starts as Yes.
            If APP_Config.cfgGet(APP_Globals.configFileFullPath, "PersonalData").ToLower <> "never save" Then
                Dim answer As MsgBoxResult = MsgBoxResult.Yes
                If APP_Config.cfgGet(APP_Globals.configFileFullPath, "PersonalData").ToLower = "prompt to save" Then answer = MsgBox("Would you like to record personal data from this scan?", MsgBoxStyle.YesNo, "Northgate Retail Total Customer")
                If answer = MsgBoxResult.Yes Then
                    ' The Boolean from UpdatePersonalDataFields is ignored, so this function
                    ' returns True once the standard fields are accepted, even if writing a custom
                    ' field fails.
                    UpdatePersonalDataFields(_service, ChosenRecord.ListID, ChosenRecord.CustomFields, "Customer")
                End If
            End If
            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.ScanHandler.UpdateCutomerRecordFromCardScan() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Updates the CustomerID in the Customer Record With a Current Transaction Number.
    ''' </summary>
    ''' <param name="_service"></param>
    ''' <param name="CustomerListID"></param>
    ''' <param name="CustomerID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateCutomerID(ByRef _service As IPOSService, CustomerListID As Long, CustomerID As String) As Boolean
        Try
            ' A ListID of 0 cannot identify a customer, so no request is sent.
            If CustomerListID = 0 Then Return False
            Dim RequestXML As New StringBuilder
            RequestXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?><QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError""><CustomerModRq requestID=""12345""><CustomerMod>")
            RequestXML.AppendFormat("<ListID>{0}</ListID>", CustomerListID)
            RequestXML.AppendFormat("<CustomerID>{0}</CustomerID>", EscapeXmlText(CustomerID))
            RequestXML.Append("</CustomerMod></CustomerModRq></QBPOSXMLMsgsRq></QBPOSXML>")

            ' The reply is not parsed. True means only that the request was sent without an
            ' exception, not that the point of sale accepted the new CustomerID.
            _service.ProcessQBPOSXMLRequest(RequestXML.ToString)

            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.ScanHandler.UpdateCutomerID() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Adds a New Customer to QBPOS
    ''' </summary>
    ''' <param name="_service"></param>
    ''' <param name="ChosenRecord"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AddCutomerRecordFromCardScan(ByRef _service As IPOSService, ByRef ChosenRecord As Ability.Objects.obj_Customer, SavePersonalData As String) As Boolean
        Try
            ' NewCustomer is filled only from the add reply, so the record handed back to the
            ' caller carries the ListID assigned by the point of sale.
            Dim NewCustomer As Ability.Objects.obj_Customer = Nothing
            Dim RequestXML As New StringBuilder
            RequestXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?><QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError""><CustomerAddRq requestID=""12345""><CustomerAdd>")
            RequestXML.AppendFormat("<EMail>{0}</EMail>", EscapeXmlText(ChosenRecord.EMail))
            RequestXML.AppendFormat("<FirstName>{0}</FirstName>", EscapeXmlText(ChosenRecord.FirstName))
            RequestXML.AppendFormat("<LastName>{0}</LastName>", EscapeXmlText(ChosenRecord.LastName))
            RequestXML.AppendFormat("<Notes>{0}</Notes>", EscapeXmlText(ChosenRecord.Notes))
            RequestXML.AppendFormat("<Phone>{0}</Phone>", EscapeXmlText(ChosenRecord.Phone))
            RequestXML.Append("<BillAddress>")
            RequestXML.AppendFormat("<City>{0}</City>", EscapeXmlText(ChosenRecord.BillingCity))
            RequestXML.AppendFormat("<PostalCode>{0}</PostalCode>", EscapeXmlText(ChosenRecord.BillingPostal))
            RequestXML.AppendFormat("<State>{0}</State>", EscapeXmlText(ChosenRecord.BillingState))
            RequestXML.AppendFormat("<Street>{0}</Street>", EscapeXmlText(ChosenRecord.BillingStreet))
            RequestXML.Append("</BillAddress>")
            RequestXML.Append("</CustomerAdd></CustomerAddRq></QBPOSXMLMsgsRq></QBPOSXML>")
            Dim resp2 As New XmlDocument
            resp2.LoadXml(_service.ProcessQBPOSXMLRequest(RequestXML.ToString))

            Dim CustomerCardNodes As XmlNodeList = resp2.SelectNodes("//QBPOSXML/QBPOSXMLMsgsRs/CustomerAddRs/CustomerRet")
            ' Exactly one CustomerRet is expected. Otherwise NewCustomer stays Nothing, so the
            ' line that copies CustomFields throws, and the function logs the error and returns
            ' False.
            If CustomerCardNodes.Count = 1 Then
                For Each xndCustomer As XmlNode In CustomerCardNodes
                    NewCustomer = New obj_Customer(xndCustomer, "Customer")
                Next
            Else
                MsgBox("Error Parseing Return Data from QBPOS on customer Add")
            End If
            ' Unlike the update path, the personal-data choice comes from the SavePersonalData
            ' argument rather than the config file. An empty CustomFields collection skips the
            ' prompt entirely.
            If ChosenRecord.CustomFields.Count > 0 AndAlso SavePersonalData.ToLower <> "never save" Then
                Dim answer As MsgBoxResult = MsgBoxResult.Yes
                If SavePersonalData.ToLower = "prompt to save" Then answer = MsgBox("Would you like to record personal data from this scan?", MsgBoxStyle.YesNo, "Northgate Retail Total Customer")
                If answer = MsgBoxResult.Yes Then
                    ' The data extensions are attached to the newly created ListID, so the add
                    ' request above must succeed before they can be written.
                    UpdatePersonalDataFields(_service, NewCustomer.ListID, ChosenRecord.CustomFields, "Customer")
                End If
            End If
            ' The caller's custom fields are copied onto the parsed record before ChosenRecord is
            ' replaced. Because ChosenRecord is ByRef, the caller's variable then refers to the
            ' new record.
            NewCustomer.CustomFields = ChosenRecord.CustomFields
            ChosenRecord = NewCustomer
            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.ScanHandler.AddCutomerRecordFromCardScan() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends one DataExtModRq per custom field, using a template built once with {0} for the
    ''' ListID, {1} for the field name and {2} for the value. An empty collection sends nothing and
    ''' returns True.
    ''' </summary>
    Private Function UpdatePersonalDataFields(ByRef _service As IPOSService, CustomerListID As String, CustomerRecordCustomFields As Microsoft.VisualBasic.Collection, EntityType As String) As Boolean
        Dim GenericAddPersonalDataRqstXML As New StringBuilder
        Try
            ' This header declares qbposxml version 2.0, while the other requests in this module
            ' declare 3.0.
            GenericAddPersonalDataRqstXML.Append("<?xml version=""1.0"" ?><?qbposxml version=""2.0""?><QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError"">")
            GenericAddPersonalDataRqstXML.Append("<DataExtModRq><DataExtMod>")
            GenericAddPersonalDataRqstXML.Append("<OwnerID>0</OwnerID>")
            GenericAddPersonalDataRqstXML.Append("<DataExtName>{1}</DataExtName>")
            ' EntityType is escaped once while the template is built. The three per-field values
            ' are escaped separately when String.Format fills the placeholders.
            GenericAddPersonalDataRqstXML.AppendFormat("<ListDataExtType>{0}</ListDataExtType>", EscapeXmlText(EntityType))
            GenericAddPersonalDataRqstXML.Append("<ListObjRef><ListID>{0}</ListID></ListObjRef>")
            GenericAddPersonalDataRqstXML.Append("<DataExtValue>{2}</DataExtValue>")
            GenericAddPersonalDataRqstXML.Append("</DataExtMod></DataExtModRq>")
            GenericAddPersonalDataRqstXML.Append("</QBPOSXMLMsgsRq></QBPOSXML>")
            For Each CustomField As obj_CustomFields In CustomerRecordCustomFields
                ' Fields whose names contain a space are never sent.
                If Not CustomField.FieldName.Contains(" ") Then
                    ' Replies are not checked. An exception on any field stops the remaining
                    ' fields and makes the function return False.
                    _service.ProcessQBPOSXMLRequest(String.Format(GenericAddPersonalDataRqstXML.ToString, EscapeXmlText(CustomerListID), EscapeXmlText(CustomField.FieldName), EscapeXmlText(CustomField.FieldValue)))
                End If
            Next
            Return True
        Catch ex As Exception
            WriteLog("QBPOSAddon.ScanHandler.UpdatePersonalDataFields() --- " & ex.Message, APP_Common.POSLoggerSeverity.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Looks up one customer by ListID and returns the value of the data extension whose name
    ''' matches ExpDateCustomFieldName. If no extension matches, the result is an empty string.
    ''' There is no Try here, so XML or service exceptions reach the caller.
    ''' </summary>
    Function GetMembershipExpDate(ByRef _service As IPOSService, CustomerListID As String, ExpDateCustomFieldName As String, Optional ByRef CustomerID As String = "") As String
        Dim MembershipExpDate As String = ""
        Dim RequestXML As New StringBuilder
        RequestXML.Append("<?xml version=""1.0"" encoding=""UTF-8""?><?qbposxml version=""3.0""?><QBPOSXML><QBPOSXMLMsgsRq onError=""stopOnError""><CustomerQueryRq requestID=""12345"">")
        RequestXML.Append("<OwnerID>0</OwnerID>")
        RequestXML.Append(String.Format("<ListID>{0}</ListID>", EscapeXmlText(CustomerListID)))
        RequestXML.Append("<IncludeRetElement>DataExtRet</IncludeRetElement>")
        RequestXML.Append("<IncludeRetElement>CustomerID</IncludeRetElement>")
        RequestXML.Append("</CustomerQueryRq></QBPOSXMLMsgsRq></QBPOSXML>")
        Dim resp2 As New XmlDocument
        resp2.LoadXml(_service.ProcessQBPOSXMLRequest(RequestXML.ToString))

        Dim CustomerCardNodes As XmlNodeList = resp2.SelectNodes("//QBPOSXML/QBPOSXMLMsgsRs/CustomerQueryRs/CustomerRet")
        For Each Customer As XmlNode In CustomerCardNodes
            ' CustomerID is ByRef and is overwritten for each CustomerRet, so it ends up holding
            ' the value from the last returned customer.
            CustomerID = IsNullXML(Customer.SelectSingleNode("CustomerID"), String.Empty)
            Dim DataDetailExts As XmlNodeList = Customer.SelectNodes("DataExtRet")
            For Each DataExt In DataDetailExts
                ' Names are compared case-insensitively. If several extensions match, the last one
                ' wins, and a DataExtRet without a DataExtName throws.
                If DataExt.SelectSingleNode("DataExtName").InnerText.ToLower = ExpDateCustomFieldName.ToLower Then
                    MembershipExpDate = IsNullXML(DataExt.SelectSingleNode("DataExtValue"), String.Empty)
                End If
            Next
        Next
        Return MembershipExpDate
    End Function

    ''' <summary>
    ''' Converts any value to text and then lets SecurityElement.Escape replace &amp;, &lt;, &gt;, "
    ''' and ' with entities. For example, "O'Brien &amp; Co" becomes "O&amp;apos;Brien &amp;amp;
    ''' Co", and Nothing becomes an empty string.
    ''' </summary>
    Private Function EscapeXmlText(value As Object) As String
        If value Is Nothing Then Return String.Empty
        Return SecurityElement.Escape(value.ToString())
    End Function

End Module
