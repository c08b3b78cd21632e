' Resolves a customer's invoice delivery status, ship-via text and salesperson for export. An
' integer record ID takes the classic-database path, where a registry setting either supplies one
' fixed value for everyone or, when it is "U", asks for a per-customer lookup. Each lookup table
' is read once into a module-level NameValueCollection keyed "C" plus CardRecordID and reused on
' later calls. Some failure paths set a cache back to Nothing, which makes the next call reload
' it. A non-integer record ID goes to the API-side variants, which return blanks.
Imports RalleBex.Tables
Module modMYOBFunctions


    ''' <summary>
    ''' Nothing means "not loaded yet"; the caches stay alive between calls until an error resets
    ''' them.
    ''' </summary>
    Public nvcExistingMYOBCustomers As System.Collections.Specialized.NameValueCollection
    Public nvcExistingMYOBCustomerTerms As System.Collections.Specialized.NameValueCollection
    Public nvcExistingMYOBCustomerShipping As System.Collections.Specialized.NameValueCollection
    Public nvcExistingMYOBCustomerSalesperson As System.Collections.Specialized.NameValueCollection
    ''' <summary>
    ''' Shipping method names keyed "SM" plus ShippingMethodID, filled on first use by
    ''' getShipViaMYOB19.
    ''' </summary>
    Public nvcShippingMethods As System.Collections.Specialized.NameValueCollection
    Public _PriceLevelMap As Dictionary(Of String, String)

    Public Function getDeliveryStatus(ByVal sRecordID As String, ByRef MYOB_DATABASE As clsMYOBClassic) As String

        ' For example, "12" goes to the classic lookup, while "abc" returns an empty string.
        If IsInteger(sRecordID) = True Then
            Return getDeliveryStatusMYOB19(sRecordID, MYOB_DATABASE)
        Else
            Return ""
        End If
    End Function

    Public Function getDeliveryStatusMYOB19(ByVal iRecordID As Integer, ByRef MYOB_DATABASE As clsMYOBClassic) As String
        Dim hmKey() As String = {PROFILE, "Accounting", "MYOB19", "Sales"}
        ' A value of "U" means each customer's own InvoiceDeliveryID is used; any other value is
        ' returned unchanged as the status.
        Dim sText As Object = clCommon.GetRegValue(hmKey, "invoice_invoice_delivery", "")

        Try

            If sText = "U" Then

                If nvcExistingMYOBCustomers Is Nothing Then

                    Dim rs As ADODB.Recordset

                    rs = MYOB_DATABASE.GetRecordset("SELECT CardRecordID, InvoiceDeliveryID FROM MYOB.Customers ORDER BY CardRecordID", "")

                    nvcExistingMYOBCustomers = New System.Collections.Specialized.NameValueCollection

                    Do While rs.EOF = False

                        ' NameValueCollection.Add appends to an existing key instead of replacing
                        ' it, and the lookup below reads only the first value.
                        nvcExistingMYOBCustomers.Add("C" & rs.Fields("CardRecordID").Value.ToString, rs.Fields("InvoiceDeliveryID").Value.ToString)
                        ' DoEvents keeps the UI responsive while a large customer table loads.
                        Application.DoEvents()
                        rs.MoveNext()

                    Loop
                    rs.Close()

                End If

                If nvcExistingMYOBCustomers.GetValues("C" & iRecordID) Is Nothing Then

                    Return ""
                Else
                    Return nvcExistingMYOBCustomers.GetValues("C" & iRecordID)(0)
                End If

            Else

                Return sText

            End If
        Catch ex As Exception


            ' Dropping the cache forces a full reload on the next call, and the raw registry value
            ' is returned instead of a lookup result.
            nvcExistingMYOBCustomers = Nothing
            Return sText
        End Try
    End Function

    Public Function getShipVia(ByVal sRecordID As String, ByRef MYOB_Database As clsMYOBClassic) As String

        If IsInteger(sRecordID) = True Then
            Return getShipViaMYOB19(sRecordID, MYOB_Database)
        Else
            ' Non-integer IDs go to the API variant, which always returns an empty string.
            Return getShipViaMYOBBrivodex(sRecordID)
        End If

    End Function
    ''' <summary>
    ''' With the setting "U", the customer's ShippingMethodID is mapped to a method name, "*None"
    ''' gives an empty string, and any other setting text is returned as the ship-via.
    ''' </summary>
    Private Function getShipViaMYOB19(ByVal iRecordID As Integer, ByRef MYOB_Database As clsMYOBClassic) As String

        Dim hmKey() As String = {PROFILE, "Accounting", "MYOB19", "Sales"}
        Dim sText As Object = clCommon.GetRegValue(hmKey, "ship_via", "")
        Dim iShippingMethodID As Integer = iRecordID

        Try

            If sText = "U" Then
                If nvcExistingMYOBCustomerShipping Is Nothing Then

                    Dim rs As ADODB.Recordset

                    rs = MYOB_Database.GetRecordset("SELECT CardRecordID, ShippingMethodID FROM MYOB.Customers ORDER BY CardRecordID", "")

                    ' Built in a local collection and assigned only after the loop completes, so a
                    ' failed load leaves the cache Nothing and the next call retries.
                    Dim nvcLoaded As New System.Collections.Specialized.NameValueCollection

                    Do While rs.EOF = False

                        nvcLoaded.Add("C" & rs.Fields("CardRecordID").Value.ToString, rs.Fields("ShippingMethodID").Value.ToString)
                        Application.DoEvents()
                        rs.MoveNext()

                    Loop
                    rs.Close()
                    nvcExistingMYOBCustomerShipping = nvcLoaded

                End If

                If nvcExistingMYOBCustomerShipping.GetValues("C" & iRecordID) Is Nothing Then
                    Return ""
                Else
                    ' The collection value is converted implicitly to Integer, and a non-numeric
                    ' value throws into the catch, which returns an empty string.
                    iShippingMethodID = nvcExistingMYOBCustomerShipping.GetValues("C" & iRecordID)(0)
                End If


            ElseIf sText = "*None" Then
                Return ""
            Else
                Return sText
            End If


            ' This point is reached only from the "U" branch, and a method ID of zero or less
            ' means no shipping method.
            If iShippingMethodID > 0 Then


                If nvcShippingMethods Is Nothing Then


                    Dim rs As ADODB.Recordset

                    rs = MYOB_Database.GetRecordset("SELECT * FROM MYOB.ShippingMethods ORDER BY ShippingMethodID", "")

                    Dim nvcLoaded As New System.Collections.Specialized.NameValueCollection

                    Do While rs.EOF = False

                        nvcLoaded.Add("SM" & rs.Fields("ShippingMethodID").Value.ToString, rs.Fields("ShippingMethod").Value.ToString)
                        Application.DoEvents()
                        rs.MoveNext()

                    Loop
                    rs.Close()
                    nvcShippingMethods = nvcLoaded

                End If

                ' For example, method ID 3 is looked up under the key "SM3".
                If nvcShippingMethods.GetValues("SM" & iShippingMethodID) Is Nothing Then
                    Return ""
                Else
                    Return nvcShippingMethods.GetValues("SM" & iShippingMethodID)(0)
                End If


            Else
                Return ""
            End If


        Catch ex As Exception
            ' Any failure yields an empty string and, unlike the other lookups, leaves the caches
            ' as they are.
            Return ""

        End Try


    End Function
    Public Function getShipViaMYOBBrivodex(ByVal sRecordID As String) As String
        ' MYOB API does not link shipper to shipping method


        Return ""


    End Function
    ''' <summary>
    ''' Both checks must pass: "12.5" is numeric but fails Int32.TryParse, and "3000000000" fails
    ''' because it overflows Int32.
    ''' </summary>
    Public Function IsInteger(ByVal sNumber As String) As Boolean

        Dim iTemp As Integer

        Try

            If IsNumeric(sNumber) = True Then

                If Int32.TryParse(sNumber, iTemp) = True Then
                    Return True
                Else
                    Return False
                End If

            Else
                Return False
            End If

        Catch ex As Exception

            Return False
        End Try


    End Function

    ''' <summary>
    ''' Plain holder whose fields stay Nothing when no salesperson is found.
    ''' </summary>
    Public Class GESalesPerson
        Public LastName As String
        Public FirstName As String
    End Class

    Public Function getSalesperson(ByVal sRecordID As String, ByRef MYOB_DATABASE As clsMYOBClassic) As GESalesPerson

        If IsInteger(sRecordID) = True Then
            Return getSalesPersonMYOB19(sRecordID, MYOB_DATABASE)
        Else
            Return getSalespersonMYOBBrivodex(sRecordID)
        End If


    End Function
    ''' <summary>
    ''' A numeric setting selects one employee by that CardRecordID and replaces iRecordID with it,
    ''' "U" joins customers to their salesperson, and any other setting returns an empty
    ''' GESalesPerson.
    ''' </summary>
    Private Function getSalesPersonMYOB19(ByVal iRecordID As String, ByRef MYOB_DATABASE As clsMYOBClassic) As GESalesPerson

        Dim hmKey() As String = {PROFILE, "Accounting", "MYOB19", "Sales"}
        Dim sText As Object = clCommon.GetRegValue(hmKey, "salesperson", "")
        Dim sSQL As String = ""
        Dim oReturn As New GESalesPerson

        Try

            Dim bByID As Boolean = True

            ' bByID is always True, so these tests read as "IsNumeric(sText)" and "sText = "U"".
            If IsNumeric(sText) = bByID Then
                sSQL = "SELECT CardRecordID, E.Lastname, E.Firstname FROM MYOB.Employees AS E WHERE CardRecordID = " & sText & " "
                iRecordID = Val(sText)

            ElseIf bByID = (sText = "U") Then

                sSQL = "SELECT C.CardRecordID, C.SalespersonID, E.Lastname, E.Firstname FROM MYOB.Customers AS C JOIN MYOB.Employees AS E ON C.SalespersonID = E.EmployeeID ORDER BY C.CardRecordID"

            Else
                Return oReturn

            End If

            ' The cache is filled by whichever query runs while it is Nothing and is then reused
            ' whatever the setting is later.
            If nvcExistingMYOBCustomerSalesperson Is Nothing Then

                Dim rs As ADODB.Recordset

                rs = MYOB_DATABASE.GetRecordset(sSQL, "")

                nvcExistingMYOBCustomerSalesperson = New System.Collections.Specialized.NameValueCollection

                Do While rs.EOF = False

                    ' Each value is stored as "Last:First" and split back on the colon below, so
                    ' "Last:First" yields LastName "Last" and FirstName "First".
                    nvcExistingMYOBCustomerSalesperson.Add("C" & rs.Fields("CardRecordID").Value.ToString, rs.Fields("Lastname").Value.ToString & ":" & rs.Fields("Firstname").Value)
                    Application.DoEvents()
                    rs.MoveNext()

                Loop
                rs.Close()

            End If

            ' An unknown card leaves both names Nothing.
            If nvcExistingMYOBCustomerSalesperson.GetValues("C" & iRecordID) Is Nothing Then

            Else


                oReturn.LastName = nvcExistingMYOBCustomerSalesperson.GetValues("C" & iRecordID)(0).Split(":")(0)
                oReturn.FirstName = nvcExistingMYOBCustomerSalesperson.GetValues("C" & iRecordID)(0).Split(":")(1)

            End If

            Return oReturn
        Catch ex As Exception

            ' Resetting the cache makes the next call rerun the query, and any fields already
            ' filled are still returned.
            nvcExistingMYOBCustomerSalesperson = Nothing
            Return oReturn
        End Try

    End Function

    Private Function getSalespersonMYOBBrivodex(ByVal sRecordID As String) As GESalesPerson

        ' ******** MYOB API DOES NOT SUPPORT LINK Customer->Salesperson
        ' Therefore, when using MYOB API, this function always returns blanks. So, no salesperson link for customers will be available to this API.

        Return New GESalesPerson


    End Function

End Module
