' Moves MYOB AccountRight general journals both ways. getJournals asks GetDataObject for the
' matching journals, which pages through the service 500 at a time and merges the pages, then
' copies each journal into a BrivodexGeneralJournalLine by property name. Store takes the header
' fields from AttachedLines(1), resolves every attached line's account, job and tax code against
' cached lists, and sends one Insert. The account, job, category and tax code caches are public
' and are filled by Store only while they are Nothing, so a caller can preset them to skip those
' lookups. Each service call raises bMYOBBrivodexStillRunning, passes the shared completion and
' error callbacks, then hands the outcome to ProcessMYOBBrivodexOutput.
Imports System.Data.SqlClient
Imports MYOB.AccountRight.SDK.Contracts
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports MYOB.AccountRight.SDK.Services.GeneralLedger
Imports MYOB.AccountRight.SDK.Services.Inventory
Imports MYOB.AccountRight.SDK.Services.Contact
Imports RalleBex.Tables.GenericEntites
Imports GL = MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger

Namespace Tables.CYMELIA_Brivodex

    ''' <summary>
    ''' Brivodex variant of the MYOB general journal table. It reads journals from the company file in
    ''' pages and posts one journal built from all attached lines.
    ''' </summary>
    Public Class GeneralJournal
        Inherits RalleBex.Tables.CYMELIA.GeneralJournal

        ''' <summary>
        ''' Account cache used by Store to turn an account number into a UID. It is filled by
        ''' LoadAccountList only when it is still Nothing.
        ''' </summary>
        Public Property _AccountList() As List(Of GL.Account)
        ''' <summary>
        ''' Tax code cache searched by tax_code in Store. When it is Nothing, Store fills it through
        ''' GEBrivodexAccountingSystem.GetTaxCodes.
        ''' </summary>
        Public Property _TaxCodeList() As List(Of GETax)
        Public Property _CategoryList() As List(Of GL.Category)
        ''' <summary>
        ''' Job cache searched by job_number. If LoadJobList fails and leaves it Nothing, Store
        ''' skips the job check and attaches no job to any line.
        ''' </summary>
        Public Property _JobList() As List(Of GEJob)

        Public Sub New()
            MyBase.New("MYOB.GeneralJournalLines", "GeneralJournalLineID", "Myob.Import_General_Journals")
        End Sub

        ''' <summary>
        ''' Each journal becomes one BrivodexGeneralJournalLine. A failure on a single property is
        ''' written to the console and skipped, so the line is still added. Any outer failure,
        ''' including GetDataObject returning Nothing, makes the whole result Nothing.
        ''' </summary>
        Public Overrides Function getJournals(oParams As GEParams) As List(Of CYMELIA.GeneralJournalLine)
            Try
                ' The criteria come from GetBrivodexCriteria on the parameters and are passed to
                ' GetDataObject unchanged, along with the ordering.
                Dim x As PagedCollection(Of GL.GeneralJournal) = GetDataObject(oParams.GetBrivodexCriteria, oParams.Ordering)
                Dim tmpList As New List(Of CYMELIA.GeneralJournalLine)
                For Each res In x.Items
                    Dim oLine As New BrivodexGeneralJournalLine
                    ' The loop walks every public property of the service journal, so each
                    ' property of the target line is filled only if the two types share a name for
                    ' it.
                    For Each pInfo In res.GetType().GetProperties()
                        Try
                            Select Case pInfo.Name.ToUpper
                                Case "DISPLAYID"
                                    oLine.JournalNumber = res.DisplayID
                                Case "DATEOCCURRED"
                                    oLine.JournalDate = res.DateOccurred
                                ' Category is a link object on the journal but a plain value on
                                ' the line, so only its DisplayID is copied. A journal without a
                                ' category leaves the line's Category unset.
                                Case "CATEGORY"
                                    If IsNothing(res.Category) Then
                                    Else
                                        oLine.Category = res.Category.DisplayID
                                    End If
                                Case Else
                                    ' The name match ignores case, so a source property named
                                    ' "Memo" also fills a target named "memo". Target properties
                                    ' without a setter are skipped rather than raising an error.
                                    If Not IsNothing(oLine.GetType.GetProperty(pInfo.Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase)) Then
                                        If oLine.GetType.GetProperty(pInfo.Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.IgnoreCase).CanWrite Then
                                            ' The value is read from the source and written to the
                                            ' target late-bound by name, so a type mismatch throws
                                            ' here and is caught per property.
                                            CallByName(oLine, pInfo.Name,
                                                       CallType.Set, CallByName(res, pInfo.Name, CallType.Get))
                                        End If
                                    End If
                            End Select
                        Catch ex As Exception
                            Console.Write(ex.Message)
                        End Try
                    Next
                    tmpList.Add(oLine)
                Next
                Return tmpList
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Overrides Function GetDataObject(Optional sCriteria As String = "",
                                                Optional sOrdering As String = "") As Object
            Try
                Dim bCollection As PagedCollection(Of GL.GeneralJournal) = Nothing
                Dim oService As GeneralJournalService
                ' A company file served from localhost is reached without the OAuth key service.
                ' Any other host gets the key service, and no web factory is passed here.
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    oService = New GeneralJournalService(
                    _ConnectedDatabase._configuration)
                Else
                    oService = New GeneralJournalService(
                    _ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If

                ' This is the zero-based offset of the next page. It advances by the same 500 that
                ' $top requests.
                Dim l_start As Integer = 0

                Do
                    ' With no criteria the query starts its own "?", e.g. "?$skip=0&$top=500".
                    ' Non-empty criteria must already carry the "?", e.g. "?$filter=X" becomes
                    ' "?$filter=X&$skip=0&$top=500". sOrdering is appended as is, so it must
                    ' supply its own leading "&".
                    Dim strFilter As String = If(sCriteria = "", "?", sCriteria & "&") & "$skip=" &
                        CStr(l_start) & "&$top=500" & sOrdering

                    ' The flag is raised before every request. oMYOBBrivodexObject is read only
                    ' after ProcessMYOBBrivodexOutput returns True, and a False ends the whole read
                    ' with Nothing.
                    bMYOBBrivodexStillRunning = True
                    oService.GetRange(_ConnectedDatabase._company_file,
                                      strFilter, _ConnectedDatabase._credentials,
                                      AddressOf MYOBHuxleyonGetComplete,
                                      AddressOf MYOBBrivodexOnError)
                    If Not ProcessMYOBBrivodexOutput(Me.GetType.Name,
                                System.Reflection.MethodInfo.GetCurrentMethod.Name, "", __LogErrors.LogEntries) Then Return Nothing

                    ' The first page becomes the result collection itself. Items from later pages
                    ' are appended to its Items array one at a time.
                    If IsNothing(bCollection) Then
                        bCollection = oMYOBBrivodexObject
                    Else
                        For Each ix As GL.GeneralJournal In oMYOBBrivodexObject.items
                            clCommon.AddToArray(bCollection.Items, ix)
                        Next
                    End If

                    ' The offset is compared with the collection's Count before it is advanced.
                    ' With a Count of 1200, requests go out at skip 0, 500, 1000 and 1500, and the
                    ' loop stops after the fourth.
                    If l_start >= oMYOBBrivodexObject.Count Then Exit Do
                    l_start += 500
                Loop

                Return bCollection
            Catch ex As Exception
                Return Nothing
            End Try

        End Function

        Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False,
                               Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
            Try
                ' An empty set of lines is rejected before any cache is loaded or any service is
                ' contacted.
                If Me.AttachedLines.Count = 0 Then
                    __LogErrors.AddGenericError(Nothing, Me.GetType.Name,
                            System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                            "No journal lines detected", "")
                    Return False
                End If

                Dim bRet As Boolean = True

                If IsNothing(_JobList) Then
                    Dim oParam As New GEJobParams
                    ' Jobs are limited to active ones or those starting within the last 40 days. A
                    ' line whose job falls outside that set is therefore reported as not found.
                    oParam.Criteria.Add("IsActive eq true or StartDate ge datetime'" &
                        clCommon.MYSQLDate(DateAdd("d", -40, Now)) & "'")
                    LoadJobList(oParam)
                End If

                If IsNothing(_CategoryList) Then
                    LoadCategoryList()
                End If

                If IsNothing(_AccountList) Then
                    LoadAccountList()
                End If

                Dim oBrivodex As New GenericEntites.MYOBBrivodex.GEBrivodexAccountingSystem With {
                        ._ConnectedDatabase = Me._ConnectedDatabase
                    }
                If IsNothing(_TaxCodeList) Then
                    _TaxCodeList = oBrivodex.GetTaxCodes(New GETaxParams)
                End If

                Try
                    Dim oJobService As JobService
                    If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                        oJobService = New JobService(
                        _ConnectedDatabase._configuration)
                    Else
                        oJobService = New JobService(
                        _ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                    End If
                    Dim oTaxCodeLink As New TaxCodeLink
                    Dim oAccountLink As New AccountLink

                    ' Only this line supplies the journal number, date and memo. Those fields on
                    ' the other attached lines are ignored.
                    Dim JournalHeader As CYMELIA.GeneralJournalLine = AttachedLines(1)

                    Dim oService As GeneralJournalService
                    If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                        oService = New GeneralJournalService(
                        _ConnectedDatabase._configuration)
                    Else
                        oService = New GeneralJournalService(
                        _ConnectedDatabase._configuration, _ConnectedDatabase._web_factory, _ConnectedDatabase._oAuthKeyService)
                    End If

                    ' A missing journal number passes through to the service as Nothing. Only a
                    ' number longer than 8 characters is rejected, and the log records its length.
                    If Not IsNothing(JournalHeader.JournalNumber) Then
                        If JournalHeader.JournalNumber.Length > 8 Then
                            __LogErrors.AddGenericError(Nothing, Me.GetType.Name,
                                    System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                                    "Journal number is too long, cannot add Journal",
                                    "Journal: " & CStr(JournalHeader.JournalNumber.Length))
                            Return False
                        End If
                    End If

                    Dim newJournal As New GL.GeneralJournal With {
                            .DisplayID = JournalHeader.JournalNumber,
                            .DateOccurred = CDate(JournalHeader.JournalDate),
                            .Memo = JournalHeader.Memo,
                            .Lines = New List(Of GL.GeneralJournalLine)
                        }

                    Dim lines() As GL.GeneralJournalLine = Nothing
                    ' Every line is checked before the single Insert, so a missing account, job or
                    ' tax code returns False with nothing posted.
                    For Each J As CYMELIA.GeneralJournalLine In AttachedLines
                        Dim line As New GL.GeneralJournalLine

                        'Locate the account UID
                        Dim Account As GL.Account = _AccountList.Find(Function(x) x.DisplayID.Replace("-", "") = J.AccountNumber)
                        If Not IsNothing(Account) Then
                            ' The same link object is reused for every line. That is why the
                            ' journal below gets a fresh AccountLink that copies only the UID.
                            oAccountLink.UID = Account.UID
                            line.Account = oAccountLink
                        Else
                            __LogErrors.AddGenericError(Nothing, Me.GetType.Name,
                                    System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                                    "Unable to find the account " & J.AccountNumber & " in MYOB, cannot add invoice", "")
                            Return False
                        End If

                        'Just have the one job, but we have to pass debit/credit to the MYOB 
                        'system when using it.. prob a way around this
                        'by using negative values, but I don't see why?:
                        If CDbl(J.CreditExTaxAmount) > 0 Then
                            line.Amount = J.CreditExTaxAmount
                            line.IsCredit = True
                        Else
                            line.Amount = J.DebitExTaxAmount
                            line.IsCredit = False
                        End If
                        'Locate the job UID
                        If Not IsNothing(J.Job) And Not IsNothing(_JobList) Then
                            ' A blank or whitespace-only job code means no job. A non-blank code
                            ' must match job_number exactly, without trimming.
                            If J.Job.Trim.Length > 0 Then
                                Dim j_ As GEJob = _JobList.Find(Function(x) x.job_number = J.Job)
                                If Not IsNothing(j_) Then
                                    line.Job = New JobLink With {
                                        .UID = Guid.Parse(j_.internalIdField)
                                    }
                                Else
                                    __LogErrors.AddGenericError(Nothing, Me.GetType.Name,
                                            System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                                            "Unable to find the job " & J.Job & " in MYOB, cannot add invoice", "")
                                    Return False
                                End If
                            End If
                        End If
                        line.Memo = J.Memo

                        'Locate the TaxCodeUID:
                        Dim oTax As GETax = _TaxCodeList.Find(Function(x) x.tax_code = J.TaxCode)
                        If Not IsNothing(oTax) Then
                            oTaxCodeLink.UID = Guid.Parse(oTax.internalIdField)
                            line.TaxCode = oTaxCodeLink
                        Else
                            __LogErrors.AddGenericError(Nothing, Me.GetType.Name,
                                    System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                                    "Unable to find the tax item " & J.TaxCode & " in MYOB, cannot add invoice", "")
                            Return False
                        End If

                        clCommon.AddToArray(lines, line)
                        ' The journal gets its own copies of the account and tax links rather than
                        ' the shared oAccountLink and oTaxCodeLink, whose UIDs change on each
                        ' pass.
                        newJournal.Lines.Add(
                            New GL.GeneralJournalLine With {
                                .Account = New AccountLink With {
                                    .UID = line.Account.UID
                                },
                                .Memo = line.Memo,
                                .Job = line.Job,
                                .Amount = line.Amount,
                                .IsCredit = line.IsCredit,
                                .TaxCode = New TaxCodeLink With {
                                    .UID = line.TaxCode.UID
                                }
                            }
                            )
                    Next

                    bMYOBBrivodexStillRunning = True
                    ' Only this call writes to the company file. A False from
                    ' ProcessMYOBBrivodexOutput makes Store return False.
                    oService.Insert(_ConnectedDatabase._company_file, newJournal,
                                      _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete,
                                      AddressOf MYOBBrivodexOnError)
                    If Not ProcessMYOBBrivodexOutput(Me.GetType.Name,
                                    System.Reflection.MethodInfo.GetCurrentMethod.Name, "", __LogErrors.LogEntries) Then Return False
                    Return bRet
                Catch ex As Exception
                    ' After logging, control reaches the end of the function without a Return, so
                    ' Store returns the Boolean default, False.
                    If Not IsNothing(AttachedLines(1).DisplayID) Then
                        __LogErrors.AddGenericError(ex, Me.GetType.Name,
                                System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                                "Error saving Journal", "Display ID:" & AttachedLines(1).DisplayID)
                    Else
                        __LogErrors.AddGenericError(ex, Me.GetType.Name,
                                System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                                "Error saving Journal", "")
                    End If
                End Try
            Catch ex As Exception
                ' The log key falls back from DisplayNumber to CustomersNumber to empty. As above,
                ' the function then returns False.
                If Not IsNothing(AttachedLines(1).DisplayNumber) Then
                    __LogErrors.AddGenericError(ex, Me.GetType.Name,
                            System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                            "Unhandled Error", "Display ID:" & AttachedLines(1).DisplayNumber)
                ElseIf Not IsNothing(AttachedLines(1).CustomersNumber) Then
                    __LogErrors.AddGenericError(ex, Me.GetType.Name,
                            System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                            "Unhandled Error", "Display ID:" & AttachedLines(1).CustomersNumber)
                Else
                    __LogErrors.AddGenericError(ex, Me.GetType.Name,
                            System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError,
                            "Unhandled Error", "")
                End If
            End Try
        End Function

        ''' <summary>
        ''' Reports success with True. On failure it returns False, and _JobList keeps whatever
        ''' value it had before the call.
        ''' </summary>
        Protected Function LoadJobList(oParams As GEJobParams) As Boolean
            Try

                Dim oTable As New Job With {
                        ._ConnectedDatabase = _ConnectedDatabase
                    }
                _JobList = oTable.getGenericJobs(oParams)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Public Function LoadCategoryList() As Boolean
            Try
                ' The three strings go to the Category constructor. The read itself uses empty
                ' criteria and ordering, so every category is fetched.
                Dim tmp = New Category("MYOB.Category", "AccountNumber", "MYOB.Import_Categories") With {
                        ._ConnectedDatabase = _ConnectedDatabase
                    }
                ' GetDataObject returns Object, so Items is resolved late-bound. A Nothing result
                ' throws here and makes this method return False.
                Dim items As GL.Category() = tmp.GetDataObject("", "").Items
                _CategoryList = items.ToList
                Return True
            Catch ex As Exception
                Return False
            End Try

        End Function

        Public Function LoadAccountList() As Boolean
            Try
                Dim tmp = New Account With {
                    ._ConnectedDatabase = _ConnectedDatabase
                }
                ' An empty criteria string reads all accounts through Account's own GetDataObject.
                ' Store needs this list to resolve every line's account.
                Dim items As GL.Account() = tmp.GetDataObject("", "").Items
                _AccountList = items.ToList
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

End Namespace
