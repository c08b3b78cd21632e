' Maps jobs between the local table model and the MYOB AccountRight job service. GetDataObject
' pages through the service 500 records at a time. getJobs copies each returned job onto a new
' instance by matching public property names. Store goes the other way: it copies this instance's
' non-null values onto the existing job found by GetJobByNumber, or onto a new one, then inserts
' or updates it. The Boolean wrapper properties translate between nullable Booleans and the
' single-letter flags held in base fields. Each service call builds a plain JobService for a
' localhost company file and an OAuth-backed one otherwise.
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Contracts
Imports RalleBex.Brivodex
Imports System.Web
Imports MYOB.AccountRight.SDK.Services.GeneralLedger
Imports MYOB.AccountRight.SDK.Services.Contact

Namespace Tables.CYMELIA_Brivodex
Public Class Job
    Inherits RalleBex.Tables.CYMELIA.Job
    Dim __Linked_Customer As CustomerLink


    Sub New()
        MyBase.New("MYOB.Jobs", "JobNumber", "Myob.Import_Jobs")
    End Sub

    ''' <summary>
    ''' Shadows hides any base member of this name, so this class keeps the link typed as
    ''' CustomerLink in its own field, and LinkedCustomer reads and writes through it.
    ''' </summary>
    Protected Shadows Property _Linked_Customer As CustomerLink
        Get
            Return __Linked_Customer
        End Get
        Set(value As CustomerLink)
            __Linked_Customer = value
        End Set
    End Property

    ''' <summary>
    ''' Number and Name expose _JobNumber and _JobName under the property names the copy loops in
    ''' getJobs and Store match by reflection.
    ''' </summary>
    Public Overloads Property Number As String
        Get
            Return _JobNumber
        End Get
        Set(value As String)
            _JobNumber = value
        End Set
    End Property

    Public Overloads Property Name As String
        Get
            Return _JobName
        End Get
        Set(value As String)
            _JobName = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns Nothing when the flag is unset and True only for "N" in either case, so
    ''' any other letter reads as inactive. The setter writes "N" for True, while both False and
    ''' Nothing write "Y", because VB treats a Nothing Boolean? as False in an If.
    ''' </summary>
    Public Overloads Property IsActive As Boolean?
        Get
            If IsNothing(_InactiveJob) Then Return Nothing
            Return _InactiveJob.ToUpper = "N"
        End Get
        Set(value As Boolean?)
            If value Then
                _InactiveJob = "N"
            Else
                _InactiveJob = "Y"
            End If
        End Set
    End Property


    ''' <summary>
    ''' "H" in either case reads as True and anything else as False. The setter writes "D" for both
    ''' False and Nothing.
    ''' </summary>
    Public Overloads Property IsHeader As Boolean?
        Get
            If IsNothing(_Header) Then Return Nothing
            Return _Header.ToUpper = "H"
        End Get
        Set(value As Boolean?)
            If value Then
                _Header = "H"
            Else
                _Header = "D"
            End If
        End Set
    End Property

    ''' <summary>
    ''' This auto-property has its own hidden backing field, so its value lives only on this object.
    ''' </summary>
    Public Overloads Property TrackReimbursables As Boolean?

    ''' <summary>
    ''' A missing or empty _JobID reads as Nothing, and Guid.Parse throws on malformed text. Setting
    ''' Nothing stores "", which reads back as Nothing.
    ''' </summary>
    Public Overloads Property UID As Guid?
        Get
            If String.IsNullOrEmpty(_JobID) Then Return Nothing
            Return Guid.Parse(_JobID)
        End Get
        Set(value As Guid?)
            If Not IsNothing(value) Then
                _JobID = value.ToString
            Else
                _JobID = ""
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter assigns into the CustomerLink-typed property, so a value that is not a
    ''' CustomerLink fails the late-bound conversion at run time.
    ''' </summary>
    Overrides Property LinkedCustomer As Object
        Get
            Return _Linked_Customer
        End Get
        Set(value As Object)
            _Linked_Customer = value
        End Set
    End Property
    Public Overrides Function GetDataObject(Optional sCriteria As String = "", Optional sOrdering As String = "") As Object
        Try
            Dim counter As Integer = 0
            Dim critstring As String = ""
            Dim bjobs As JobService

            ' For a localhost company file, the service is built without the OAuth key service.
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                bjobs = New JobService(_ConnectedDatabase._configuration)
            Else
                bjobs = New JobService(_ConnectedDatabase._configuration, , _ConnectedDatabase._oAuthKeyService)
            End If
            Dim Alljobs As New List(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job)
            bMYOBBrivodexStillRunning = True

            Do While Not IsNothing(bjobs)
                ' Supplied criteria already start the query string, so paging options are joined
                ' with "&". For example, with no criteria and counter 500 the query is
                ' "?$skip=500&$top=500&$orderby=Number".
                If sCriteria = "" Then
                    critstring = "?$skip=" & counter & "&$top=500"
                Else
                    critstring = "&$skip=" & counter & "&$top=500"
                End If
                critstring += "&$orderby=Number"
                ' Results are late-bound as Object, so items and count resolve at run time.
                Dim custs As Object = bjobs.GetRange(_ConnectedDatabase._company_file, sCriteria & critstring, _ConnectedDatabase._credentials, Nothing)
                For Each item In custs.items
                    Alljobs.Add(item)
                Next
                ' Paging continues while the reported count exceeds the records already fetched.
                ' With a count of 1200, counter goes 0, then 500, then 1000, and the loop exits
                ' after the third page. With a count of exactly 500, one page is fetched.
                If counter < custs.count And custs.count > 500 + counter Then
                    ' Lets get the next 500
                    counter = counter + 500
                Else
                    Exit Do
                End If
            Loop
            counter = 0
oh:
            Return Alljobs
        Catch ex As Exception
            ' Any failure, including one on a later page, discards the rows already gathered and
            ' returns Nothing.
            Return Nothing
        End Try
    End Function

    Public Overrides Function getJobs(oJobParams As GEJobParams) As List(Of CYMELIA.Job)
        Try
            ' If GetDataObject returns Nothing, the loop below throws and the outer Catch returns
            ' Nothing.
            Dim myobJobs As List(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job) = GetDataObject(oJobParams.GetBrivodexCriteria, oJobParams.Ordering)
            Dim DBJobList As New List(Of Tables.CYMELIA.Job)
            Dim JobInstance As Job
            Dim pList As System.Reflection.PropertyInfo()

            For Each myobJob In myobJobs
                JobInstance = New Job
                pList = myobJob.GetType.GetProperties()
                For Each eMember In pList
                    ' A contract property is copied only when Job has a writable public property
                    ' of the same name, ignoring case.
                    If Not IsNothing(JobInstance.GetType.GetProperty(eMember.Name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase)) _
                        AndAlso JobInstance.GetType.GetProperty(eMember.Name, Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.IgnoreCase).CanWrite Then
                        Try


                            Select Case eMember.Name
                                Case "LinkedCustomer"
                                    ' Only the customer UID is carried over. If the job has no
                                    ' linked customer, the null access is swallowed and the link
                                    ' stays unset.
                                    JobInstance.LinkedCustomer = New CustomerLink With {.UID = myobJob.LinkedCustomer.UID}
                                Case Else

                                    ' Conversion or access errors are swallowed one property at a
                                    ' time, so one bad field does not drop the job from the list.
                                    CallByName(JobInstance, eMember.Name, CallType.Set, CallByName(myobJob, eMember.Name, CallType.Get))

                            End Select
                        Catch ex As Exception
                        End Try
                    End If
                Next
                DBJobList.Add(JobInstance)
            Next
            Return DBJobList
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Overloads Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
        Try
            Dim bjobs As JobService
            Dim bJob As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job
            Dim bIsNew As Boolean


            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                bjobs = New JobService(_ConnectedDatabase._configuration)
            Else
                bjobs = New JobService(_ConnectedDatabase._configuration, , _ConnectedDatabase._oAuthKeyService)
            End If
            bJob = New MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job
            ' Looking up the existing job first means an update starts from the stored record,
            ' including its UID. If no single match is found, a fresh contract object is used.
            If Not IsNothing(JobNumber) Then
                bJob = GetJobByNumber(JobNumber)
                If IsNothing(bJob) Then
                    bJob = New MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job
                End If
            End If
            Dim pList As System.Reflection.PropertyInfo()
            pList = bJob.GetType.GetProperties()
            ' Only non-null values from this instance overwrite the target, so fields left as
            ' Nothing keep their fetched values. Properties this class lacks throw inside
            ' CallByName and are skipped.
            For Each eMember In pList
                If eMember.CanRead Then
                    Try

                        If Not IsNothing(CallByName(Me, eMember.Name, CallType.Get)) Then
                            CallByName(bJob, eMember.Name, CallType.Set, CallByName(Me, eMember.Name, CallType.Get))
                        End If
                    Catch ex As Exception

                    End Try
                End If
            Next
            bIsNew = False
            ' The job counts as new when neither the lookup nor this instance supplied a non-empty
            ' UID.
            If IsNothing(bJob.UID) Or bJob.UID.Equals(Guid.Empty) Then
                bIsNew = True
            End If
            bMYOBBrivodexStillRunning = True
            If bIsNew Then
                bjobs.Insert(_ConnectedDatabase._company_file, bJob, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, ErrorLevel.IgnoreWarnings)
            Else
                bjobs.Update(_ConnectedDatabase._company_file, bJob, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, ErrorLevel.IgnoreWarnings)
            End If
            ' The outcome reported through the save and error callbacks is evaluated here, and
            ' that result becomes the return value.
            Return ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "DisplayID: " & JobNumber, __LogErrors.LogEntries)
        Catch ex As Exception
            ' Unexpected exceptions are logged as minor errors and reported as a failed store.
            __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return False
        End Try
    End Function

    Public Function GetJobByNumber(sNumber As String) As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job
        Try
            Dim bjobs As JobService
            Dim Critstring As String
            Dim bJob As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job)
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                bjobs = New JobService(_ConnectedDatabase._configuration)
            Else
                bjobs = New JobService(_ConnectedDatabase._configuration, , _ConnectedDatabase._oAuthKeyService)
            End If
            ' iCounter is shared by all three retry paths below, so at most three attempts are
            ' made in total.
            Dim iCounter As Integer = 0
WhereWasI:
            Try


                ' Single quotes are doubled for the filter literal before URL encoding, so O'Neil
                ' becomes O''Neil.
                Critstring = "$filter=Number eq '" & HttpUtility.UrlEncode(Replace(sNumber, "'", "''")) & "'"
                bMYOBBrivodexStillRunning = True
                bjobs.GetRange(_ConnectedDatabase._company_file, Critstring, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
                ' A failed call counts as an attempt. After the third one, the failure is logged
                ' and Nothing is returned.
                If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, "Number: " & sNumber, __LogErrors.LogEntries) Then
                    iCounter += 1
                    If iCounter < 3 Then
                        GoTo WhereWasI
                    Else
                        __LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Caught: " & "Unable to search for job", "Number: " & sNumber)
                        Return Nothing
                    End If
                End If
                ' oMYOBBrivodexObject is filled by the get callback.
                bJob = oMYOBBrivodexObject
                ' An empty callback result also triggers a retry, but it is not logged.
                If IsNothing(oMYOBBrivodexObject) Then
                    iCounter += 1
                    If iCounter < 3 Then
                        GoTo WhereWasI
                    Else
                        Return Nothing
                    End If
                End If
            Catch ex As Exception
                ' Exceptions from the call retry as well, and give Nothing after the third
                ' attempt.
                iCounter += 1
                If iCounter < 3 Then
                    GoTo WhereWasI
                Else
                    Return Nothing
                End If

            End Try

            ' Only an exact single match is returned. Zero or several matches give Nothing, which
            ' makes Store insert a new job.
            If bJob.Items.Count = 1 Then Return bJob.Items(0)

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

End Class
End Namespace
