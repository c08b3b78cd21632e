' Reads the prefixed osCommerce customers table into generic customer entities and attaches each
' customer's address-book entries. The first getAddresses call reads the country and address
' tables in full and caches them on the instance in three dictionaries: country id to name,
' address id to address, and address id to owning customer. The country list is loaded before the
' address list so that addresses can carry country names. Each customer with a default address
' then scans the whole address cache.
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace OsCommerce
Public Class os_customer
    Inherits MYSQL_Table
    ''' <summary>
    ''' Filled by LoadCountryList. While it is Nothing, addresses get no country name.
    ''' </summary>
    Protected CountryList As Dictionary(Of Integer, String)
    ''' <summary>
    ''' Keyed by address_book_id and filled in the same loop as AddressToCustomer, so every cached
    ''' address has an owner entry.
    ''' </summary>
    Protected AddressList As Dictionary(Of String, GEAddress)
    ''' <summary>
    ''' Maps address_book_id to customers_id. getAddresses uses it to pick a customer's addresses.
    ''' </summary>
    Protected AddressToCustomer As Dictionary(Of Integer, Integer)
    Private _customers_id As Nullable(Of Integer)
    Private _customers_gender As String
    Private _customers_firstname As String
    Private _customers_lastname As String
    Private _customers_dob As Nullable(Of DateTime)
    Private _customers_email_address As String
    Private _customers_default_address_id As Nullable(Of Integer)
    Private _customers_telephone As String
    Private _customers_fax As String
    Private _customers_password As String
    Private _customers_newsletter As String
    Private _external_id As String

    Public Sub New(sTableHeader As String)
        MyBase.New(sTableHeader & "customers", "customers_id", sTableHeader & "customers")
        OSCOMMERCE_TABLE_HEADER = sTableHeader
    End Sub

    Public Property customers_id As Nullable(Of Integer)
        Get
            Return _customers_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _customers_id = value
        End Set
    End Property

    Public Property customers_gender As String
        Get
            Return _customers_gender
        End Get
        Set(ByVal value As String)
            _customers_gender = value
        End Set
    End Property
    Public Property customers_firstname As String
        Get
            Return _customers_firstname
        End Get
        Set(ByVal value As String)
            _customers_firstname = value
        End Set
    End Property
    Public Property customers_lastname As String
        Get
            Return _customers_lastname
        End Get
        Set(ByVal value As String)
            _customers_lastname = value
        End Set
    End Property
    Public Property customers_dob As Nullable(Of DateTime)
        Get
            Return _customers_dob
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            _customers_dob = value
        End Set
    End Property
    Public Property customers_email_address As String
        Get
            Return _customers_email_address
        End Get
        Set(ByVal value As String)
            _customers_email_address = value
        End Set
    End Property
    Public Property customers_default_address_id As Nullable(Of Integer)
        Get
            Return _customers_default_address_id
        End Get
        Set(ByVal value As Nullable(Of Integer))
            _customers_default_address_id = value
        End Set
    End Property
    Public Property customers_telephone As String
        Get
            Return _customers_telephone
        End Get
        Set(ByVal value As String)
            _customers_telephone = value
        End Set
    End Property
    Public Property customers_fax As String
        Get
            Return _customers_fax
        End Get
        Set(ByVal value As String)
            _customers_fax = value
        End Set
    End Property
    Public Property customers_password As String
        Get
            Return _customers_password
        End Get
        Set(ByVal value As String)
            _customers_password = value
        End Set
    End Property
    Public Property customers_newsletter As String
        Get
            Return _customers_newsletter
        End Get
        Set(ByVal value As String)
            _customers_newsletter = value
        End Set
    End Property

    Public Property external_id As String
        Get
            Return _external_id
        End Get
        Set(ByVal value As String)
            _external_id = value
        End Set
    End Property

    Public Function getItems(ByVal oParams As GECustomerParams, ByRef _LogErrors As clsErrorLogging) As List(Of GECustomerEntity)

        Dim dTable As DataTable
        Dim dRow As DataRow

        Try
            Dim dReturn As New List(Of GECustomerEntity)

            ' Rows are filtered by the SQL criteria built from the parameters.
            dTable = Me.GetDataRecords(oParams.getSQLCriteria)

            For Each dRow In dTable.Rows

                Dim clItem As New GEOCCustomer

                If clItem.LoadDataRow(dRow) Then
                    ' A customer without a company name counts as an individual.
                    clItem.is_individual = IsNothing(clItem.company_name)
                    ' A database NULL here leaves this customer without addresses. Addresses that
                    ' fail to load are reported, and the customer is still added.
                    If Not IsDBNull(dRow("customers_default_address_id")) Then
                        If Not getAddresses(clItem, dRow("customers_default_address_id")) Then
                            _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.Error, "Unable to load addresses for customer", "Customer: " & clItem.internal_id)
                        End If
                    End If

                    dReturn.Add(clItem)
                End If
            Next

            Return dReturn
        Catch ex As Exception
            ' Any exception discards the whole list and returns Nothing.
            Return Nothing
        End Try

    End Function

    Protected Overridable Function getAddresses(ByRef clCustomer As GECustomerEntity, ByVal iDefaultAddressID As Integer) As Boolean


        Dim dTable As DataTable
        Dim dRow As DataRow


        Try

            ' The caches are built once per instance and reused for every later customer. The
            ' result of the country load is not checked; a failed load only leaves country names
            ' unset.
            If IsNothing(CountryList) Then
                Call LoadCountryList()
            End If

            If IsNothing(AddressList) Then
                ' If an earlier address load failed, AddressList is Nothing again, so the load is
                ' retried here.
                Call LoadAddressList()
            End If


            ' The shipping list is replaced rather than appended to, so calling this twice for one
            ' customer adds no duplicates.
            clCustomer.shipping_addresses = New List(Of GEAddress)

            Dim addrLookupEnumerator As Dictionary(Of String, GEAddress).Enumerator

            Try
                addrLookupEnumerator = AddressList.GetEnumerator

                While addrLookupEnumerator.MoveNext

                    Dim curEnumerator As KeyValuePair(Of String, GEAddress) = addrLookupEnumerator.Current

                    ' This lookup does not miss, because both maps are filled together and are
                    ' cleared together on failure.
                    If AddressToCustomer(curEnumerator.Value.internal_id) = clCustomer.internal_id Then

                        ' Example: for customer 7 owning addresses 10 and 11 with default 10,
                        ' address 10 becomes the billing address and the shipping list holds only
                        ' 11.
                        If curEnumerator.Value.internal_id = iDefaultAddressID Then
                            clCustomer.billing_address = curEnumerator.Value
                        Else
                            clCustomer.shipping_addresses.Add(curEnumerator.Value)
                        End If

                    End If


                End While
            Finally
                ' The enumerator is disposed even when a lookup raises.
                addrLookupEnumerator.Dispose()
            End Try


            Return True
        Catch ex As Exception
            ' A missing AddressList makes GetEnumerator raise, and that ends here as False.
            Return False
        End Try

    End Function

    Protected Function LoadCountryList() As Boolean
        Try

            Dim clCountry As New os_country(OSCOMMERCE_TABLE_HEADER)
            clCountry._ConnectedDatabase = _ConnectedDatabase


            Dim dTable As DataTable = clCountry.GetDataRecords()

            Dim dRow As DataRow

            If Not IsNothing(dTable) Then
                ' The map is created only when the query returned a table. A duplicate
                ' countries_id raises, the catch returns False, and the partly filled map stays in
                ' place.
                CountryList = New Dictionary(Of Integer, String)
                For Each dRow In dTable.Rows
                    CountryList.Add(dRow("countries_id"), dRow("countries_name"))
                Next
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function


    Protected Function LoadAddressList() As Boolean

        Try

            ' Both maps are replaced before the query, so a missing result table leaves them empty
            ' rather than Nothing.
            AddressList = New Dictionary(Of String, GEAddress)
            AddressToCustomer = New Dictionary(Of Integer, Integer)


            Dim clAddress As New os_address_book(OSCOMMERCE_TABLE_HEADER)
            clAddress._ConnectedDatabase = _ConnectedDatabase
            Dim dTable As DataTable = clAddress.GetDataRecords()
            Dim dRow As DataRow

            ' Returning here keeps the empty maps, so getAddresses will not try the load again.
            If IsNothing(dTable) Then Return False

            For Each dRow In dTable.Rows

                Dim clItem As New GEAddress

                With clItem
                    .internal_id = dRow("address_book_id")
                    .address_line_1 = dRow("entry_street_address")
                    .address_line_2 = dRow("entry_suburb")
                    .city_name = dRow("entry_city")
                    .post_code = dRow("entry_postcode")
                    ' Val reads the leading number of the stored id, so a non-numeric value gives
                    ' country 0.
                    .country_id = Val(dRow("entry_country_id"))
                    ' ToString turns a database NULL into an empty first name. The street, suburb,
                    ' city and postcode columns are assigned directly, and a NULL in any of them
                    ' raises and ends the load in the catch.
                    .attn_name = Trim(dRow("entry_firstname").ToString)
                    If Not IsNothing(CountryList) Then
                        ' A country id that is not in the map leaves the country name unset.
                        If CountryList.ContainsKey(.country_id) Then
                            .country_name = CountryList(.country_id)
                        End If
                    End If

                End With

                ' A duplicate address id raises here and sends the load to the catch.
                AddressList.Add(clItem.internal_id, clItem)
                AddressToCustomer.Add(clItem.internal_id, dRow("customers_id"))


            Next

        Catch ex As Exception
            ' Clearing both maps lets the next getAddresses call retry the full load.
            AddressList = Nothing
            AddressToCustomer = Nothing
            Return False
        End Try

    End Function

End Class

End Namespace
