' Holds the licensing and user records, plus table mappings for shopping-cart data. LoginUser
' posts credentials to the licence server and parses the JSON reply into a users object with its
' user_subscriptions list. Depending on the result, it then hands off to UNIFIED_LICENCING, either
' to check registration or to load cached info. LocalRegistration keeps an encrypted offline copy
' of plan, customer and machine details in two stored settings. Each successful read of that copy
' uses up one offline run. The cart classes only name their table and key and expose columns as
' properties for the MYSQL_Table base.
Imports RalleBex.Tables
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

#Region "Unified Tables"
Namespace Unified
''' <summary>
''' Offline licence record split across two encrypted settings, "lcustomer" and "lmachine".
''' getLocalRegistration expects them to join into exactly seven comma-separated fields.
''' </summary>
Public Class LocalRegistration

    ''' <summary>
    ''' Writes both settings from the current fields and resets the offline counter to 30. Values
    ''' must not contain commas, because the reader splits on commas and needs exactly seven parts.
    ''' </summary>
    Public Function setLocalRegistration() As Boolean
        ' Reused for both comma-joined strings; each is encrypted with REGKEY_LOGIN before saving.
        Dim sOut As String
        'set customer
        sOut = _PlanName & "," & _CustomerName & "," & clCommon.MYSQLDate(ExpiryDate.Value)
        ' ExpiryDate must have a value here: calling .Value on an empty Nullable throws
        ' InvalidOperationException.
        clCommon.SaveReg("Registration", "lcustomer", clEncryption.encrypt_string(sOut, REGKEY_LOGIN))
        'set machine
        sOut = _ApplicationID & "," & _MachineName & "," & clCommon.MYSQLDate(Now.ToString) & ",30"
        ' The machine record stores the application ID, machine name, current time and a starting
        ' count of 30 offline runs.
        clCommon.SaveReg("Registration", "lmachine", clEncryption.encrypt_string(sOut, REGKEY_LOGIN))
    End Function

    ''' <summary>
    ''' Loads the offline licence and uses up one run, rewriting the machine record with the lower
    ''' count and a fresh time stamp. It returns False when runs are exhausted or an exception
    ''' occurs.
    ''' </summary>
    Public Function getLocalRegistration() As Boolean
        Try
            ' Clearing first means that a failed or partial read leaves no stale values from an
            ' earlier call.
            Me._PlanName = ""
            Me._CustomerName = ""
            _ExpiryDate = Nothing
            _ApplicationID = ""
            _MachineName = ""
            _TimeStamp = Nothing
            _OfflineRunsLeft = 0

            Dim sInfo As String
            Dim aInfo As String()

            ' Customer part supplies fields 0 to 2: plan, customer name and expiry date.
            sInfo = clEncryption.decrypt_string(clCommon.GetReg("Registration", "lcustomer", ""), REGKEY_LOGIN)
            ' Machine part supplies fields 3 to 6. The comma joins the two strings so a single
            ' split covers both.
            sInfo = sInfo & "," & clEncryption.decrypt_string(clCommon.GetReg("Registration", "lmachine", ""), REGKEY_LOGIN)
            ' Any comma inside a stored value adds an extra part, so the count check below fails.
            aInfo = sInfo.Split(",")
            ' If the split does not give exactly seven parts, the fields stay cleared and
            ' execution falls through to return True.
            If aInfo.Count = 7 Then
                _PlanName = aInfo(0)
                _CustomerName = aInfo(1)
                ' CDate and DateTime.Parse throw on text they cannot read as a date; the Catch
                ' then returns False.
                _ExpiryDate = CDate(aInfo(2))
                _ApplicationID = aInfo(3)
                _MachineName = aInfo(4)
                _TimeStamp = DateTime.Parse(aInfo(5))
                ' Val reads the leading number, so "30" becomes 29 after the decrement.
                ' Non-numeric text gives 0 and then -1, which goes to the reset branch.
                _OfflineRunsLeft = (Val(aInfo(6)) - 1)
                ' Starting from 30, reads that find 30 down to 2 succeed, which is 29 runs. The
                ' read that finds 1 computes 0 and fails.
                If _OfflineRunsLeft > 0 Then
                    ' Saving the decremented count is what makes the next read see one fewer run.
                    sInfo = _ApplicationID & "," & _MachineName & "," & clCommon.MYSQLDate(Now.ToString) & "," & _OfflineRunsLeft
                    ' Only the machine record is rewritten; the customer record stays as
                    ' setLocalRegistration wrote it.
                    clCommon.SaveReg("Registration", "lmachine", clEncryption.encrypt_string(sInfo, REGKEY_LOGIN))
                Else
                    ' Exhausted runs clear every field, so callers see an empty registration
                    ' together with the False result.
                    ResetValues()
                    Return False
                End If
            End If
            ' Reached after a successful decrement and also when the split count was not seven.
            Return True
        Catch ex As Exception
            ' Decryption, parsing or storage failures all end here, leaving whatever fields were
            ' already cleared or assigned.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies the same clearing as the start of getLocalRegistration.
    ''' </summary>
    Protected Function ResetValues() As Boolean
        Me._PlanName = ""
        Me._CustomerName = ""
        _ExpiryDate = Nothing
        _ApplicationID = ""
        _MachineName = ""
        _TimeStamp = Nothing
        _OfflineRunsLeft = 0
    End Function

#Region "Properties"
    Private _PlanName As String
    Property PlanName As String
        Get
            Return Me._PlanName
        End Get
        Set(value As String)
            Me._PlanName = value
        End Set
    End Property

    Private _CustomerName As String
    Property CustomerName As String
        Get
            Return Me._CustomerName
        End Get
        Set(value As String)
            Me._CustomerName = value
        End Set
    End Property

    ''' <summary>
    ''' Written into "lcustomer" through MYSQLDate; it must be set before setLocalRegistration is
    ''' called.
    ''' </summary>
    Private _ExpiryDate As Nullable(Of DateTime)
    Property ExpiryDate As Nullable(Of DateTime)
        Get
            Return Me._ExpiryDate
        End Get
        Set(value As Nullable(Of DateTime))
            Me._ExpiryDate = value
        End Set
    End Property

    Private _ApplicationID As String
    Property ApplicationID As String
        Get
            Return Me._ApplicationID
        End Get
        Set(value As String)
            Me._ApplicationID = value
        End Set
    End Property

    Private _MachineName As String
    Property MachineName As String
        Get
            Return Me._MachineName
        End Get
        Set(value As String)
            Me._MachineName = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by getLocalRegistration, from the time saved at the previous write of the machine
    ''' record.
    ''' </summary>
    Private _TimeStamp As Nullable(Of DateTime)
    Public ReadOnly Property TimeStamp As Nullable(Of DateTime)
        Get
            Return _TimeStamp
        End Get
    End Property

    ''' <summary>
    ''' Set only by getLocalRegistration; this is the count after the current read's decrement.
    ''' </summary>
    Private _OfflineRunsLeft As Integer
    Public ReadOnly Property OfflineRunsLeft As Integer
        Get
            Return _OfflineRunsLeft
        End Get
    End Property

#End Region
End Class

''' <summary>
''' User account row, also filled from the licence server's JSON reply through LoginUser. Property
''' names must match the JSON keys, because values are assigned by name.
''' </summary>
Public Class users : Inherits MYSQL_Table

#Region "Properties"
    ''' <summary>
    ''' Nothing or 0 means no authenticated user: LoginUser skips the registration check and getName
    ''' returns "".
    ''' </summary>
    Protected _id As Nullable(Of Int32)
    Public Property id As Nullable(Of Int32)
        Get
            Return Me._id
        End Get
        Set(ByVal value As Nullable(Of Int32))
            Me._id = value
        End Set
    End Property

    Protected _name As String
    Public Property name As String
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property

    Protected _username As String
    Public Property username As String
        Get
            Return Me._username
        End Get
        Set(ByVal value As String)
            Me._username = value
        End Set
    End Property

    Protected _email As String
    Public Property email As String
        Get
            Return Me._email
        End Get
        Set(ByVal value As String)
            Me._email = value
        End Set
    End Property

    Protected _password As String
    Public Property password As String
        Get
            Return Me._password
        End Get
        Set(ByVal value As String)
            Me._password = value
        End Set
    End Property

    Protected _block As Nullable(Of Int32)
    Public Property block As Nullable(Of Int32)
        Get
            Return Me._block
        End Get
        Set(ByVal value As Nullable(Of Int32))
            Me._block = value
        End Set
    End Property

    Protected _sendEmail As Nullable(Of Int32)
    Public Property sendEmail As Nullable(Of Int32)
        Get
            Return Me._sendEmail
        End Get
        Set(ByVal value As Nullable(Of Int32))
            Me._sendEmail = value
        End Set
    End Property

    Protected _registerDate As Nullable(Of DateTime)
    Public Property registerDate As Nullable(Of DateTime)
        Get
            Return Me._registerDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._registerDate = value
        End Set
    End Property

    Protected _lastvisitDate As Nullable(Of DateTime)
    Public Property lastvisitDate As Nullable(Of DateTime)
        Get
            Return Me._lastvisitDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._lastvisitDate = value
        End Set
    End Property

    Protected _activation As String
    Public Property activation As String
        Get
            Return Me._activation
        End Get
        Set(ByVal value As String)
            Me._activation = value
        End Set
    End Property

    Protected _params As String
    Public Property params As String
        Get
            Return Me._params
        End Get
        Set(ByVal value As String)
            Me._params = value
        End Set
    End Property

    Protected _lastResetTime As String
    Public Property lastResetTime As String
        Get
            Return Me._lastResetTime
        End Get
        Set(ByVal value As String)
            Me._lastResetTime = value
        End Set
    End Property

    Protected _resetCount As Nullable(Of Int32)
    Public Property resetCount As Nullable(Of Int32)
        Get
            Return Me._resetCount
        End Get
        Set(ByVal value As Nullable(Of Int32))
            Me._resetCount = value
        End Set
    End Property

    Protected _otpKey As String
    Public Property otpKey As String
        Get
            Return Me._otpKey
        End Get
        Set(ByVal value As String)
            Me._otpKey = value
        End Set
    End Property

    Protected _otep As String
    Public Property otep As String
        Get
            Return Me._otep
        End Get
        Set(ByVal value As String)
            Me._otep = value
        End Set
    End Property

    Protected _requireReset As Nullable(Of Int32)
    Public Property requireReset As Nullable(Of Int32)
        Get
            Return Me._requireReset
        End Get
        Set(ByVal value As Nullable(Of Int32))
            Me._requireReset = value
        End Set
    End Property

    ''' <summary>
    ''' Not created by the constructor; LoginUser assigns a new list before parsing.
    ''' </summary>
    Protected _subscriptions As List(Of user_subscriptions)
    Public Property subscriptions As List(Of user_subscriptions)
        Get
            Return Me._subscriptions
        End Get
        Set(ByVal value As List(Of user_subscriptions))
            Me._subscriptions = value
        End Set
    End Property

    ''' <summary>
    ''' Never filled by LoginUser, which skips the server's password_clear field.
    ''' </summary>
    Private _Cleartext_Password As String
    Public Property Cleartext_Password As String
        Get
            Return Me._Cleartext_Password
        End Get
        Set(ByVal value As String)
            Me._Cleartext_Password = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Binds the row to the "sh0ao_users" table with "id" as its key.
    ''' </summary>
    Sub New()
        MyBase.New("sh0ao_users", "id", "sh0ao_users", Nothing)
    End Sub

    ''' <summary>
    ''' Authenticates against the licence server and returns a users object built from the JSON
    ''' reply. It returns Nothing on blank input, a short reply or a connection failure.
    ''' </summary>
    Public Function LoginUser(ByVal sUsername As String, ByVal sPassword As String) As users
        Try

            ' The product of the trimmed lengths is zero when either value is blank. For example,
            ' "bob" and "  " give 3 * 0 = 0.
            If sUsername.Trim.Length * sPassword.Trim.Length = 0 Then Return Nothing

            ' POST Body Format =>
            'username=<username>&password=<password>
            ServicePointManager.Expect100Continue = True
            ' Sets the process-wide protocol to TLS 1.2, which affects every later request made
            ' through ServicePointManager.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            ' The AppSetting value is used when it is not Nothing; otherwise the built-in address
            ' is used. The query string selects the authenticate task.
            Dim url As String = If(RalleBex.ModTransfer.AppSetting("LicenceServerUrl"), "https://www.cartvendor.example/") & "index.php?option=com_us_office&task=authenticate&controller=authenticate"
            ' Both values are URL-encoded so characters such as & or = in a password cannot break
            ' the form body.
            Dim postData As [String] = "username=" & System.Web.HttpUtility.UrlEncode(sUsername) & "&password=" + System.Web.HttpUtility.UrlEncode(sPassword)
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)

            Dim oUri As Uri = New Uri(url)

            Dim postContentType As String = "application/json"
            ' The second assignment wins; form encoding matches the key=value&key=value body built
            ' above.
            postContentType = "application/x-www-form-urlencoded"
            Dim sServerReply As String = ""

            Try

                Dim oReturnValue As New Valralia.Unified.users
                oReturnValue.subscriptions = New List(Of user_subscriptions)

                ' Any exception thrown from here on is treated as being offline by the Catch
                ' below.
                sServerReply = SendRequest(oUri, byteArray, postContentType, "POST")
                ' A reply under 10 characters after trimming is taken as no login data and returns
                ' Nothing without using the cached info.
                If sServerReply.Trim.Length < 10 Then Return Nothing
                ' The result is late-bound, so each enumerated item exposes name and value at run
                ' time as a JSON property.
                Dim myPaymentData As Object = JsonConvert.DeserializeObject(sServerReply)
                ' Each property gets its own Try, so an unknown name or a failed conversion skips
                ' only that field.
                For Each tpe As Object In myPaymentData
                    Try
                        Dim type As Object = tpe.name
                        ' The "subscriptions" value is an array. Each element becomes one
                        ' user_subscriptions whose properties are set by name.
                        If type = "subscriptions" Then
                            ' Re-parses the property's text to get an enumerable array.
                            Dim myVal As Object = JsonConvert.DeserializeObject(tpe.value.ToString)
                            For Each jitem As Object In myVal
                                ' Each array element is re-parsed so its own properties can be
                                ' enumerated.
                                Dim jitem2 As Object = JsonConvert.DeserializeObject(jitem.ToString)
                                Dim oSubscription As New Valralia.Unified.user_subscriptions
                                For Each bl As Object In jitem2
                                    ' Every value is passed as text, and CallByName converts it to
                                    ' the property's type. A name with no matching property throws
                                    ' and is swallowed.
                                    CallByName(oSubscription, bl.name, vbSet, bl.value.ToString)
                                Next
                                oReturnValue.subscriptions.Add(oSubscription)
                            Next

                        Else
                            ' These five keys are skipped; every other key is assigned to the
                            ' same-named users property.
                            If Not (type = "password_clear" OrElse type = "groups" OrElse type = "guest" OrElse type = "typeAlias" OrElse type = "authProvider") Then CallByName(oReturnValue, tpe.name, vbSet, tpe.value.ToString)
                        End If
                    Catch ex As Exception
                    End Try
                Next
                'Data Load Complete
                If oReturnValue.id > 0 Then
                    ' Only called when the reply produced a positive id. A missing id compares as
                    ' Nothing, so the check is skipped.
                    UNIFIED_LICENCING.CheckRegistration(oReturnValue)
                End If
                ' Returned even when id is missing, so callers must check id rather than only
                ' testing for Nothing.
                Return oReturnValue
            Catch ex As Exception
                'No internet!
                UNIFIED_LICENCING.LoadCachedInfo()
                MsgBox("Warning, I was unable to connect to Contoso Software's Servers" & vbCrLf & "You will only be able to run Valralia for a few days" & vbCrLf & "For further assistance please contact Contoso Software on sales@cartvendor.example" & vbCrLf & "[" & ex.Message & "]", MsgBoxStyle.Exclamation)
            End Try
            ' Reached after the offline warning; the caller gets Nothing and any cached state is
            ' held by UNIFIED_LICENCING.
            Return Nothing
        Catch ex As Exception
            ' The outer Catch covers failures before the request, such as a null argument or a
            ' malformed URL.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Display name: the first subscription's customer_name if there is one, otherwise the account
    ''' name.
    ''' </summary>
    Public Function getName() As String
        Try
            ' A missing id compares as Nothing here, so the result is "".
            If Me._id > 0 Then
                ' A subscriptions list that was never assigned throws here; the Catch then returns
                ' "".
                If Me.subscriptions.Count > 0 Then
                    Return Me.subscriptions(0).customer_name
                Else
                    Return Me._name
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class

''' <summary>
''' Subscription row extended with the two extra keys that the licence reply carries for each
''' subscription.
''' </summary>
Public Class user_subscriptions : Inherits rsmembership_membership_subscribers

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigned by name from the subscription JSON in LoginUser.
    ''' </summary>
    Private _name As String
    Public Property name As String
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property


    ''' <summary>
    ''' Read by users.getName as the preferred display name.
    ''' </summary>
    Private _customer_name As String
    Public Property customer_name As String
        Get
            Return Me._customer_name
        End Get
        Set(ByVal value As String)
            Me._customer_name = value
        End Set
    End Property

End Class


End Namespace
#End Region

#Region "3rd Party Cart Tables"

''' <summary>
''' Row of the cart's taxonomy index, with every column held as text.
''' </summary>
Public Class uc_taxonomy_index : Inherits RalleBex.Tables.MYSQL_Table

#Region "Properties"

#Region "Data"
    Private _nid As String
    Public Property nid As String
        Get
            Return Me._nid
        End Get
        Set(ByVal value As String)
            Me._nid = value
        End Set
    End Property

    Private _tid As String
    Public Property tid As String
        Get
            Return Me._tid
        End Get
        Set(ByVal value As String)
            Me._tid = value
        End Set
    End Property

    Private _sticky As String
    Public Property sticky As String
        Get
            Return Me._sticky
        End Get
        Set(ByVal value As String)
            Me._sticky = value
        End Set
    End Property

    Private _created As String
    Public Property created As String
        Get
            Return Me._created
        End Get
        Set(ByVal value As String)
            Me._created = value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Binds the row to the "taxonomy_index" table with "nid" as its key.
    ''' </summary>
    Sub New()
        MyBase.New("taxonomy_index", "nid", "taxonomy_index", Nothing)
    End Sub

#End Region
End Class
''' <summary>
''' User row for the shopping cart's own user table. Several of its numeric columns are held as
''' strings.
''' </summary>
Public Class JoomlaUser : Inherits RalleBex.Tables.MYSQL_Table
#Region "Properties"
    Protected _id As Nullable(Of Int32)
    Public Property id As Nullable(Of Int32)
        Get
            Return Me._id
        End Get
        Set(ByVal value As Nullable(Of Int32))
            Me._id = value
        End Set
    End Property

    Protected _name As String
    Public Property name As String
        Get
            Return Me._name
        End Get
        Set(ByVal value As String)
            Me._name = value
        End Set
    End Property

    Protected _username As String
    Public Property username As String
        Get
            Return Me._username
        End Get
        Set(ByVal value As String)
            Me._username = value
        End Set
    End Property

    Protected _email As String
    Public Property email As String
        Get
            Return Me._email
        End Get
        Set(ByVal value As String)
            Me._email = value
        End Set
    End Property

    Protected _password As String
    Public Property password As String
        Get
            Return Me._password
        End Get
        Set(ByVal value As String)
            Me._password = value
        End Set
    End Property

    ''' <summary>
    ''' Text here, where users.block is Nullable(Of Int32).
    ''' </summary>
    Protected _block As String
    Public Property block As String
        Get
            Return Me._block
        End Get
        Set(ByVal value As String)
            Me._block = value
        End Set
    End Property

    Protected _sendEmail As String
    Public Property sendEmail As String
        Get
            Return Me._sendEmail
        End Get
        Set(ByVal value As String)
            Me._sendEmail = value
        End Set
    End Property

    Protected _registerDate As Nullable(Of DateTime)
    Public Property registerDate As Nullable(Of DateTime)
        Get
            Return Me._registerDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._registerDate = value
        End Set
    End Property

    Protected _lastvisitDate As Nullable(Of DateTime)
    Public Property lastvisitDate As Nullable(Of DateTime)
        Get
            Return Me._lastvisitDate
        End Get
        Set(ByVal value As Nullable(Of DateTime))
            Me._lastvisitDate = value
        End Set
    End Property

    Protected _activation As String
    Public Property activation As String
        Get
            Return Me._activation
        End Get
        Set(ByVal value As String)
            Me._activation = value
        End Set
    End Property

    Protected _params As String
    Public Property params As String
        Get
            Return Me._params
        End Get
        Set(ByVal value As String)
            Me._params = value
        End Set
    End Property

    Protected _lastResetTime As String
    Public Property lastResetTime As String
        Get
            Return Me._lastResetTime
        End Get
        Set(ByVal value As String)
            Me._lastResetTime = value
        End Set
    End Property

    Protected _resetCount As String
    Public Property resetCount As String
        Get
            Return Me._resetCount
        End Get
        Set(ByVal value As String)
            Me._resetCount = value
        End Set
    End Property

    Protected _otpKey As String
    Public Property otpKey As String
        Get
            Return Me._otpKey
        End Get
        Set(ByVal value As String)
            Me._otpKey = value
        End Set
    End Property

    Protected _otep As String
    Public Property otep As String
        Get
            Return Me._otep
        End Get
        Set(ByVal value As String)
            Me._otep = value
        End Set
    End Property

    Protected _requireReset As String
    Public Property requireReset As String
        Get
            Return Me._requireReset
        End Get
        Set(ByVal value As String)
            Me._requireReset = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as Nullable(Of UInteger) but exposed as Nullable(Of Int32), so each get and set
    ''' converts between the two.
    ''' </summary>
    Protected _external_id As Nullable(Of UInteger)
    Public Property old_external_id As Nullable(Of Int32)
        Get
            Return Me._external_id
        End Get
        Set(value As Nullable(Of Int32))
            Me._external_id = value
        End Set
    End Property

    Protected _ns_cust_external_id As Nullable(Of UInteger)
    Public Property ns_cust_external_id As Nullable(Of Int32)
        Get
            Return Me._ns_cust_external_id
        End Get
        Set(value As Nullable(Of Int32))
            Me._ns_cust_external_id = value
        End Set
    End Property

    Protected _ns_contact_external_id As Nullable(Of UInteger)
    Public Property ns_contact_external_id As Nullable(Of Int32)
        Get
            Return Me._ns_contact_external_id
        End Get
        Set(value As Nullable(Of Int32))
            Me._ns_contact_external_id = value
        End Set
    End Property

    Protected _ns_gaps_cid As Nullable(Of UInteger)
    Public Property ns_gaps_cid As Nullable(Of Int32)
        Get
            Return Me._ns_gaps_cid
        End Get
        Set(value As Nullable(Of Int32))
            Me._ns_gaps_cid = value
        End Set
    End Property

#End Region
    ''' <summary>
    ''' The name passed to the base is replaced below by the prefixed table name from the cart's
    ''' connection options.
    ''' </summary>
    Sub New()
        MyBase.New("jos_users", "id", "jos_users", Nothing)
        ' The prefix comes from the cart connection settings, so the table name follows the
        ' configured installation.
        _INPUT_TABLE = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "users"
        _OUTPUT_TABLE = _INPUT_TABLE
        _INDEX_FIELD = "id"
        _TRANSLATION_FIELDS = ""

        ' Each mapping list holds a single empty entry.
        _SRC_MAPPING_FIELDS = New ArrayList
        _SRC_MAPPING_FIELDS.Add("")

        _DEST_MAPPING_FIELDS = New ArrayList
        _DEST_MAPPING_FIELDS.Add("")
    End Sub

    ''' <summary>
    ''' Only RecordID is passed to the base, converted to text; the default of 0 becomes "0".
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(CStr(RecordID), Nothing)
    End Sub

End Class
#End Region
