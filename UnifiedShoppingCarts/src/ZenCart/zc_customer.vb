' Reads customers from the prefixed customers table and attaches their addresses. getItems turns
' each matching row into a customer entity and hands it to getAddresses, which splits that
' customer's addresses into one billing address and a list of shipping addresses. The country and
' address tables are read in full once, on first need, into the dictionary fields that then serve
' every later customer on the same instance. Countries must be loaded before addresses so each
' address can carry its country name.
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites


Namespace ZenCart
Public Class zc_customer
    Inherits MYSQL_Table
    ''' <summary>
    ''' Caches built by LoadCountryList and LoadAddressList; AddressToCustomer maps an address id to
    ''' its owning customers_id.
    ''' </summary>
    Protected CountryList As Dictionary(Of Integer, String)
    Protected AddressList As Dictionary(Of String, GEAddress)
    Protected AddressToCustomer As Dictionary(Of Integer, Integer)

#Region "    Field Definitions"
    Public Property customers_id As Integer?
    Public Property customers_gender As String
    Public Property customers_firstname As String
    Public Property customers_lastname As String
    Public Property customers_dob As Date?
    Public Property customers_email_address As String
    Public Property customers_default_address_id As Integer?
    Public Property customers_telephone As String
    Public Property customers_fax As String
    Public Property customers_password As String
    Public Property customers_newsletter As String
    Public Property external_id As String
#End Region


    Public Sub New(sTableHeader As String)

        MyBase.New($"{sTableHeader}customers", "customers_id", sTableHeader & "customers", Nothing)

        modZENCART.ZENCART_TABLE_HEADER = sTableHeader

    End Sub

    Public Overloads Function getItems(ByVal oParams As GECustomerParams, ByRef _LogErrors As clsErrorLogging) As Generic.List(Of GenericEntites.GECustomerEntity)
        Try

            Dim oReturn As New Generic.List(Of GenericEntites.GECustomerEntity)
            Dim oDT As DataTable
            Dim oDR As DataRow
            Dim oCustomerRecord As GEOCCustomer

            ' The criteria come from the params object, and each row becomes a GEOCCustomer only
            ' if LoadDataRow accepts it.
            oDT = GetDataRecords(oParams.getSQLCriteria, "", True)

            For Each oDR In oDT.Rows

                oCustomerRecord = New GEOCCustomer
                If oCustomerRecord.LoadDataRow(oDR) Then
                    oCustomerRecord.is_individual = IsNothing(oCustomerRecord.company_name)
                    ' CInt throws on a null default address id, and any exception here discards
                    ' the whole list and returns Nothing.
                    getAddresses(oCustomerRecord, CInt(oDR("customers_default_address_id")))
                    oReturn.Add(oCustomerRecord)
                End If

            Next

            Return oReturn

        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    Protected Overridable Function getAddresses(ByRef clCustomer As GenericEntites.GECustomerEntity, ByVal iDefaultAddressID As Integer) As Boolean

        Try

            ' Country names must be loaded first because LoadAddressList copies them into each
            ' address; each load runs only while its dictionary is still Nothing.
            If IsNothing(CountryList) Then LoadCountryList()
            If IsNothing(AddressList) Then LoadAddressList()
            clCustomer.shipping_addresses = New List(Of GenericEntites.GEAddress)

            For Each tpAddress In AddressList

                ' Every cached address is scanned for each customer; the one matching the default
                ' id becomes billing and the rest become shipping. For example, customer 7 owning
                ' addresses 10 and 11 with default 10 gets billing 10 and shipping [11].
                If AddressToCustomer.Item(tpAddress.Value.internal_id) = clCustomer.internal_id Then

                    If tpAddress.Value.internal_id = iDefaultAddressID Then

                        clCustomer.billing_address = tpAddress.Value

                    Else

                        clCustomer.shipping_addresses.Add(tpAddress.Value)

                    End If

                End If

            Next

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function


    Protected Function LoadCountryList() As Boolean

        Try

            Dim oTBL As New zc_country(ZENCART_TABLE_HEADER)
            oTBL._ConnectedDatabase = _ConnectedDatabase
            ' An empty criteria string reads every country; if no table comes back, CountryList
            ' stays Nothing and the next getAddresses call tries again.
            Dim oDT As DataTable = oTBL.GetDataRecords("", "", True)
            Dim sKey As Integer

            If Not IsNothing(oDT) Then

                CountryList = New Dictionary(Of Integer, String)

                For Each oDR As DataRow In oDT.Rows

                    sKey = CInt(oDR("countries_id"))
                    ' A duplicate countries_id makes Add throw, which returns False and leaves a
                    ' partly filled list that is not reloaded.
                    CountryList.Add(sKey, CStr(oDR("countries_name")))

                Next

            End If

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function


    Protected Function LoadAddressList() As Boolean

        Try
            ' The dictionaries are created before any read, so even a failed load leaves them
            ' non-Nothing and getAddresses will not retry it.
            AddressList = New Dictionary(Of String, GEAddress)
            AddressToCustomer = New Dictionary(Of Integer, Integer)
            Dim oTBL As New zc_address_book(ZENCART_TABLE_HEADER)
            oTBL._ConnectedDatabase = _ConnectedDatabase
            Dim oDT As DataTable = oTBL.GetDataRecords("", "", True)
            Dim oDR As DataRow
            Dim oAddress As GEAddress
            If IsNothing(oDT) Then Return False

            For Each oDR In oDT.Rows

                oAddress = New GEAddress

                With oAddress

                    .internal_id = CInt(oDR("address_book_id"))
                    .address_line_1 = CStr(oDR("entry_street_address"))
                    .address_line_2 = CStr(oDR("entry_suburb"))
                    .city_name = CStr(oDR("entry_city"))
                    .post_code = CStr(oDR("entry_postcode"))
                    ' CStr throws on a null text column and ends the whole load with False; only
                    ' attn_name goes through ToString, which gives empty text for a null.
                    .country_id = CInt(Val(oDR("entry_country_id")))
                    .attn_name = Trim(oDR("entry_firstname").ToString)

                    If Not IsNothing(CountryList) Then
                        ' A country id missing from CountryList throws here and stops the load.
                        .country_name = CountryList(.country_id)
                    End If

                End With

                AddressList.Add(oAddress.internal_id, oAddress)
                AddressToCustomer.Add(oAddress.internal_id, CInt(oDR("customers_id")))

            Next

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function


End Class
End Namespace
