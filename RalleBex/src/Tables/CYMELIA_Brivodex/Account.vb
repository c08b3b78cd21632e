' Maps ledger accounts read through the AccountRight SDK onto the inherited CYMELIA account
' fields. The properties convert between the SDK's types (nullable booleans, Guid, decimals, a
' tax-code link) and the base class's string flags and fields such as _IsInactive, _AccountTypeID
' and _AccountID. GetDataObject makes one GetRange call against the connected company file.
' GetDataRecords, getAccounts and GetAccountID each build on that result: a DataTable, a list of
' these objects filled by reflection, or a cached lookup from display ID to UID. Each fetch goes
' through the bMYOBBrivodexStillRunning flag and the oMYOBBrivodexObject result, which
' ProcessMYOBBrivodexOutput gates.
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports MYOB.AccountRight.SDK.Services.GeneralLedger

Namespace Tables.CYMELIA_Brivodex
    Public Class Account : Inherits Tables.CYMELIA.Account

        ''' <summary>
        ''' Backs both TaxCode and the read-only TaxCodeID, so setting the link is the only way to
        ''' change TaxCodeID.
        ''' </summary>
        Protected _taxcode As TaxCodeLink
        ''' <summary>
        ''' Cache for GetAccountID, filled on its first successful lookup and reused by later
        ''' lookups on the same instance.
        ''' </summary>
        Protected _account_list As List(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account)
        Public Sub New()
            MyBase.New("MYOB.Accounts", "AccountNumber", "MYOB.Import_Accounts")
        End Sub

        Public Property DisplayID() As String
            Get
                Return _AccountNumber  'Output
            End Get
            Set(value As String)
                _AccountNumber = value 'Input 
            End Set
        End Property

        Public Property Name() As String
            Get
                Return _AccountName  'Output
            End Get
            Set(value As String)
                _AccountName = value 'Input 
            End Set
        End Property
        Public Property IsActive() As Boolean?
            Get
                ' Inverts the stored flag, so "N" or "n" reads as active and any other value reads
                ' as inactive.
                Return _IsInactive.ToUpper = "N"  'Output
            End Get
            Set(value As Boolean?)
                ' A Nothing value counts as False here, so it marks the account inactive ("Y").
                If value Then
                    _IsInactive = "N" 'Input 
                Else
                    _IsInactive = "Y" 'Input 
                End If

            End Set
        End Property

        Public Property Level() As Integer?
            Get
                Return _AccountLevel  'Output
            End Get
            Set(value As Integer?)
                ' Nothing leaves the previous level in place, whereas CurrentBalance and
                ' OpeningBalance accept Nothing and store it.
                If value.HasValue Then
                    _AccountLevel = value 'Input 
                End If
            End Set
        End Property

        Public Property CurrentBalance() As Decimal?
            Get
                Return _CurrentAccountBalance  'Output
            End Get
            Set(value As Decimal?)
                _CurrentAccountBalance = value 'Input 
            End Set
        End Property

        Public Property OpeningBalance() As Decimal?
            Get
                Return _OpeningAccountBalance  'Output
            End Get
            Set(value As Decimal?)
                _OpeningAccountBalance = value 'Input 
            End Set
        End Property

        Public Property uid() As Guid?
            Get
                ' VB string comparison treats an unset (Nothing) ID the same as "", so both give
                ' Nothing instead of a parse error.
                If _AccountID <> "" Then
                    Return Guid.Parse(_AccountID)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As Guid?)
                ' Nullable Guid's ToString gives "" when it has no value, so assigning Nothing
                ' reads back as Nothing through the getter.
                _AccountID = value.ToString 'Input 
            End Set
        End Property


        Public Property TaxCode As TaxCodeLink
            Get
                Return _taxcode
            End Get
            Set(value As TaxCodeLink)
                _taxcode = value
            End Set
        End Property

        Public Overrides ReadOnly Property TaxCodeID() As String
            Get
                If Not IsNothing(_taxcode) Then
                    Return CType(_taxcode, TaxCodeLink).Code
                End If

                Return Nothing
            End Get
        End Property

        Public Property IsHeader() As Boolean?
            Get
                Return AccountTypeID.ToUpper = "H"
            End Get
            Set(value As Boolean?)
                ' Header and total flags are set together: True gives type "H" with total "Y",
                ' while False or Nothing gives "D" with "N".
                If value Then
                    _AccountTypeID = "H"
                    _IsTotal = "Y"
                Else
                    _AccountTypeID = "D"
                    _IsTotal = "N"
                End If
            End Set
        End Property

        Public Overrides Function Load(strIndex As String, Optional ExtraParams() As String = Nothing) As Boolean
        End Function

        Public Overrides Function GetDataObject(Optional sCriteria As String = "", Optional sOrdering As String = "") As Object
            Try


                Dim oAccountService As AccountService
                ' A company file on localhost is reached without the OAuth key service; any other
                ' host passes _oAuthKeyService to the service.
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    oAccountService = New AccountService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    oAccountService = New AccountService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If

                ' Raised before the request is issued; the cast result is returned only if
                ' ProcessMYOBBrivodexOutput reports success.
                bMYOBBrivodexStillRunning = True

                ' No query string is passed, so this is a single request with no $skip/$top
                ' paging.
                oAccountService.GetRange(_ConnectedDatabase._company_file, Nothing, _ConnectedDatabase._credentials, Sub(code, y) MYOBHuxleyonGetComplete(code, y), AddressOf MYOBBrivodexOnError)

                If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "", LogErrors.LogEntries) Then
                    Return Nothing
                End If

                Return CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account))
            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        Public Overrides Function GetDataRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As DataTable
            Try
                Dim oList As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account) = CType(Me.GetDataObject(strCriteria, Ordering), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account))

                Dim oTable As New DataTable("Accounts")
                ' Exit immediately if we have no data, otherwise we get an exception below.
                If oList.Items.Count = 0 Then
                    Return oTable
                End If
                For Each oPropInfo In oList.Items(0).GetType().GetProperties
                    Try
                        ' A Nullable(Of T) property has a type name like "Nullable`1". DataColumn
                        ' cannot take that type, so such properties (for example a Decimal?
                        ' balance) become untyped string columns.
                        If oPropInfo.PropertyType.Name.ToUpper.Contains("NULLABLE") Then
                            oTable.Columns.Add(oPropInfo.Name)
                        Else
                            oTable.Columns.Add(oPropInfo.Name, oPropInfo.PropertyType)
                        End If
                    Catch ex As Exception
                        ' Any other type the column rejects also falls back to an untyped column,
                        ' so every property still gets a column of the same name.
                        oTable.Columns.Add(oPropInfo.Name)
                    End Try

                Next
                For Each oItem As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account In oList.Items

                    Dim oNewrow As DataRow = oTable.NewRow
                    Try
                        For Each oPropInfo In oList.Items(0).GetType().GetProperties

                            Try
                                ' Values are read late-bound by name. A failing property shows a
                                ' message and leaves that cell unset, and the row is still added.
                                oNewrow(oPropInfo.Name) = CallByName(oItem, oPropInfo.Name, CallType.Get)
                            Catch ex As Exception
                                MsgBox("PropError," & ex.Message)
                            End Try

                        Next
                        oTable.Rows.Add(oNewrow)

                    Catch ex As Exception
                        MsgBox("RowError," & ex.Message)
                    End Try

                Next
                Return oTable
            Catch ex As Exception
                ' A failed fetch leaves oList as Nothing, and the resulting exception ends here
                ' with Nothing.
                Return Nothing
            End Try

        End Function

        Public Overrides Function getAccounts(Optional sCriteria As String = "", Optional sOrdering As String = "") As List(Of Tables.CYMELIA.Account)
            Try
                Dim oList As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account) = CType(Me.GetDataObject(sCriteria, sOrdering), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account))
                Dim oCompanyList As New List(Of Tables.CYMELIA.Account)

                'copy over all the properties that are here AND IN COMPANY


                For Each oItem As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account In oList.Items

                    ' Each SDK item becomes a new instance of this class and is returned through
                    ' its base type.
                    Dim oCompany As New Account
                    For Each oPropInfo In oItem.GetType().GetProperties

                        ' Only names that match a public, writable instance property here,
                        ' ignoring case, are copied. For example, the SDK's UID fills uid, and
                        ' DisplayID fills the base _AccountNumber.
                        If Not IsNothing(oCompany.GetType().GetProperty(oPropInfo.Name, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.IgnoreCase)) AndAlso oCompany.GetType().GetProperty(oPropInfo.Name, System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.IgnoreCase).CanWrite Then
                            CallByName(oCompany, oPropInfo.Name, CallType.Set, CallByName(oItem, oPropInfo.Name, CallType.Get))
                        End If

                    Next
                    oCompanyList.Add(oCompany)

                Next
                Return oCompanyList

            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        Public Overridable Function GetAccountID(ByVal sDisplayID As String) As Guid?
            Dim Account As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account = Nothing
            Try

                ' Only five-character IDs are looked up, reformatted to the dashed form, so
                ' "12000" becomes "1-2000". Any other length gives Nothing, and a Nothing ID is
                ' caught below as Nothing.
                If sDisplayID.Length = 5 Then
                    sDisplayID = Microsoft.VisualBasic.Left(sDisplayID, 1) & "-" & Right(sDisplayID, 4)
                    If IsNothing(_account_list) Then
                        Dim oaccounts As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account) = CType(Me.GetDataObject("", ""), MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Account))


                        If Not IsNothing(oaccounts) Then

                            ' Stored only when the fetch succeeds, so a failed fetch is retried on
                            ' the next call.
                            _account_list = oaccounts.Items.ToList

                        Else
                            Return Nothing
                        End If
                    End If


                    ' Find returns the first account whose DisplayID equals the dashed form
                    ' exactly, and its UID is the result.
                    Account = _account_list.Find(Function(clAccountItem) clAccountItem.DisplayID = sDisplayID)
                    If IsNothing(Account) Then
                        Return Nothing
                    Else
                        Return Account.UID
                    End If
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                Return Nothing
            End Try

        End Function

    End Class
End Namespace
