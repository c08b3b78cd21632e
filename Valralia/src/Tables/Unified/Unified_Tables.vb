' Maps rows of two membership tables onto objects and uses the subscriber rows to tie a licence to
' one installation of the application. Each class keeps one nullable field per column behind a
' plain property and passes its table name and the key column "id" to the MYSQL_Table base
' constructor. In the subscribers class, LoadSubscription searches a user's subscriptions for one
' already bound to this application ID and machine name. If none is bound, it offers an unbound
' subscription, then any subscription, through Yes/No prompts. The chosen entry's property values
' are copied onto this instance, and AssignSubscription and setNotes report the binding to the
' licence server by form POST, reading a JSON status back.
Imports RalleBex.Tables
Namespace Unified
''' <summary>
''' Row object for a membership plan definition: price, renewal, trial, period, e-mail template and
''' publishing columns. The class only stores values; loading and saving are left to MYSQL_Table.
''' </summary>
Public Class rsmembership_memberships
    Inherits MYSQL_Table
    ''' <summary>
    ''' Key column; the constructor names "id" as the key, so this field identifies the row.
    ''' </summary>
    Protected _id As Integer?
    Protected _category_id As Integer?
    Protected _name As String
    Protected _description As String
    Protected _term_id As Integer?
    Protected _thumb As String
    ''' <summary>
    ''' Stored as Integer?, but its public property is typed String, so values pass through implicit
    ''' conversion in both directions.
    ''' </summary>
    Protected _thumb_w As Integer?
    Protected _sku As String
    ''' <summary>
    ''' Prices are kept as Double?, so an unset price stays Nothing rather than 0.
    ''' </summary>
    Protected _price As Double?
    Protected _use_renewal_price As Integer?
    Protected _renewal_price As Double?
    Protected _recurring As Integer?
    ''' <summary>
    ''' Stored as String, while the recurring_times property is typed Integer?, so reads and writes
    ''' convert implicitly between text and number.
    ''' </summary>
    Protected _recurring_times As String
    Protected _share_redirect As String
    Protected _period As Integer?
    Protected _period_type As String
    ''' <summary>
    ''' Stored as String, but exposed through an Integer? property, which converts on each get and
    ''' set.
    ''' </summary>
    Protected _use_trial_period As String
    Protected _trial_period As Integer?
    Protected _trial_period_type As String
    Protected _trial_price As Double?
    Protected _unique As Integer?
    Protected _no_renew As Integer?
    Protected _stock As Integer?
    Protected _activation As Integer?
    Protected _action As Integer?
    Protected _thankyou As String
    Protected _redirect As String
    Protected _user_email_use_global As String
    Protected _user_email_mode As String
    Protected _user_email_from As String
    Protected _user_email_from_addr As String
    Protected _user_email_new_subject As String
    Protected _user_email_new_text As String
    Protected _user_email_approved_subject As String
    Protected _user_email_approved_text As String
    Protected _user_email_denied_subject As String
    Protected _user_email_denied_text As String
    Protected _user_email_renew_subject As String
    Protected _user_email_renew_text As String
    Protected _user_email_upgrade_subject As String
    Protected _user_email_upgrade_text As String
    Protected _user_email_addextra_subject As String
    Protected _user_email_addextra_text As String
    Protected _user_email_expire_subject As String
    Protected _user_email_expire_text As String
    Protected _expire_notify_interval As String
    Protected _admin_email_mode As String
    Protected _admin_email_from_addr As String
    Protected _admin_email_to_addr As String
    Protected _admin_email_new_subject As String
    Protected _admin_email_new_text As String
    Protected _admin_email_approved_subject As String
    Protected _admin_email_approved_text As String
    Protected _admin_email_denied_subject As String
    Protected _admin_email_denied_text As String
    Protected _admin_email_renew_subject As String
    Protected _admin_email_renew_text As String
    Protected _admin_email_upgrade_subject As String
    Protected _admin_email_upgrade_text As String
    Protected _admin_email_addextra_subject As String
    Protected _admin_email_addextra_text As String
    Protected _admin_email_expire_subject As String
    Protected _admin_email_expire_text As String
    Protected _custom_code_transaction As String
    Protected _custom_code As String
    Protected _gid_enable As String
    Protected _gid_subscribe As String
    Protected _gid_expire As String
    Protected _disable_expired_account As String
    Protected _fixed_expiry As String
    Protected _fixed_day As String
    Protected _fixed_month As String
    Protected _fixed_year As String
    Protected _published As Integer?
    Protected _ordering As Integer?
    '-- Field Accessors 
    Public Property id() As Integer?
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer?)
            _id = Value
        End Set
    End Property
    Public Property category_id() As Integer?
        Get
            Return _category_id
        End Get
        Set(ByVal Value As Integer?)
            _category_id = Value
        End Set
    End Property
    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property
    Public Property description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
        End Set
    End Property
    Public Property term_id() As Integer?
        Get
            Return _term_id
        End Get
        Set(ByVal Value As Integer?)
            _term_id = Value
        End Set
    End Property
    Public Property thumb() As String
        Get
            Return _thumb
        End Get
        Set(ByVal Value As String)
            _thumb = Value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the Integer? field as text. The getter reads .Value, so it needs a stored width; the
    ''' setter converts the incoming string to an integer, which fails on non-numeric text.
    ''' </summary>
    Public Property thumb_w() As String
        Get
            Return _thumb_w.Value
        End Get
        Set(ByVal Value As String)
            _thumb_w = Value
        End Set
    End Property
    Public Property sku() As String
        Get
            Return _sku
        End Get
        Set(ByVal Value As String)
            _sku = Value
        End Set
    End Property
    Public Property price() As Double?
        Get
            Return _price
        End Get
        Set(ByVal Value As Double?)
            _price = Value
        End Set
    End Property
    Public Property use_renewal_price() As Integer?
        Get
            Return _use_renewal_price
        End Get
        Set(ByVal Value As Integer?)
            _use_renewal_price = Value
        End Set
    End Property
    Public Property renewal_price() As Double?
        Get
            Return _renewal_price
        End Get
        Set(ByVal Value As Double?)
            _renewal_price = Value
        End Set
    End Property
    Public Property recurring() As Integer?
        Get
            Return _recurring
        End Get
        Set(ByVal Value As Integer?)
            _recurring = Value
        End Set
    End Property
    ''' <summary>
    ''' Presents the text field as Integer?. The getter converts the stored string to a number, and
    ''' the setter reads Value.Value, so it needs a non-empty Integer?.
    ''' </summary>
    Public Property recurring_times() As Integer?
        Get
            Return _recurring_times
        End Get
        Set(ByVal Value As Integer?)
            _recurring_times = Value.Value
        End Set
    End Property
    Public Property share_redirect() As String
        Get
            Return _share_redirect
        End Get
        Set(ByVal Value As String)
            _share_redirect = Value
        End Set
    End Property
    Public Property period() As Integer?
        Get
            Return _period
        End Get
        Set(ByVal Value As Integer?)
            _period = Value
        End Set
    End Property
    Public Property period_type() As String
        Get
            Return _period_type
        End Get
        Set(ByVal Value As String)
            _period_type = Value
        End Set
    End Property
    ''' <summary>
    ''' Same text-behind-integer pattern as recurring_times: the setter needs a value, and the
    ''' getter converts the stored string to Integer?.
    ''' </summary>
    Public Property use_trial_period() As Integer?
        Get
            Return _use_trial_period
        End Get
        Set(ByVal Value As Integer?)
            _use_trial_period = Value.Value
        End Set
    End Property
    Public Property trial_period() As Integer?
        Get
            Return _trial_period
        End Get
        Set(ByVal Value As Integer?)
            _trial_period = Value
        End Set
    End Property
    Public Property trial_period_type() As String
        Get
            Return _trial_period_type
        End Get
        Set(ByVal Value As String)
            _trial_period_type = Value
        End Set
    End Property
    Public Property trial_price() As Double?
        Get
            Return _trial_price
        End Get
        Set(ByVal Value As Double?)
            _trial_price = Value
        End Set
    End Property
    Public Property unique() As Integer?
        Get
            Return _unique
        End Get
        Set(ByVal Value As Integer?)
            _unique = Value
        End Set
    End Property
    Public Property no_renew() As Integer?
        Get
            Return _no_renew
        End Get
        Set(ByVal Value As Integer?)
            _no_renew = Value
        End Set
    End Property
    Public Property stock() As Integer?
        Get
            Return _stock
        End Get
        Set(ByVal Value As Integer?)
            _stock = Value
        End Set
    End Property
    Public Property activation() As Integer?
        Get
            Return _activation
        End Get
        Set(ByVal Value As Integer?)
            _activation = Value
        End Set
    End Property
    Public Property action() As Integer?
        Get
            Return _action
        End Get
        Set(ByVal Value As Integer?)
            _action = Value
        End Set
    End Property
    Public Property thankyou() As String
        Get
            Return _thankyou
        End Get
        Set(ByVal Value As String)
            _thankyou = Value
        End Set
    End Property
    Public Property redirect() As String
        Get
            Return _redirect
        End Get
        Set(ByVal Value As String)
            _redirect = Value
        End Set
    End Property
    Public Property user_email_use_global() As String
        Get
            Return _user_email_use_global
        End Get
        Set(ByVal Value As String)
            _user_email_use_global = Value
        End Set
    End Property
    Public Property user_email_mode() As String
        Get
            Return _user_email_mode
        End Get
        Set(ByVal Value As String)
            _user_email_mode = Value
        End Set
    End Property
    Public Property user_email_from() As String
        Get
            Return _user_email_from
        End Get
        Set(ByVal Value As String)
            _user_email_from = Value
        End Set
    End Property
    Public Property user_email_from_addr() As String
        Get
            Return _user_email_from_addr
        End Get
        Set(ByVal Value As String)
            _user_email_from_addr = Value
        End Set
    End Property
    Public Property user_email_new_subject() As String
        Get
            Return _user_email_new_subject
        End Get
        Set(ByVal Value As String)
            _user_email_new_subject = Value
        End Set
    End Property
    Public Property user_email_new_text() As String
        Get
            Return _user_email_new_text
        End Get
        Set(ByVal Value As String)
            _user_email_new_text = Value
        End Set
    End Property
    Public Property user_email_approved_subject() As String
        Get
            Return _user_email_approved_subject
        End Get
        Set(ByVal Value As String)
            _user_email_approved_subject = Value
        End Set
    End Property
    Public Property user_email_approved_text() As String
        Get
            Return _user_email_approved_text
        End Get
        Set(ByVal Value As String)
            _user_email_approved_text = Value
        End Set
    End Property
    Public Property user_email_denied_subject() As String
        Get
            Return _user_email_denied_subject
        End Get
        Set(ByVal Value As String)
            _user_email_denied_subject = Value
        End Set
    End Property
    Public Property user_email_denied_text() As String
        Get
            Return _user_email_denied_text
        End Get
        Set(ByVal Value As String)
            _user_email_denied_text = Value
        End Set
    End Property
    Public Property user_email_renew_subject() As String
        Get
            Return _user_email_renew_subject
        End Get
        Set(ByVal Value As String)
            _user_email_renew_subject = Value
        End Set
    End Property
    Public Property user_email_renew_text() As String
        Get
            Return _user_email_renew_text
        End Get
        Set(ByVal Value As String)
            _user_email_renew_text = Value
        End Set
    End Property
    Public Property user_email_upgrade_subject() As String
        Get
            Return _user_email_upgrade_subject
        End Get
        Set(ByVal Value As String)
            _user_email_upgrade_subject = Value
        End Set
    End Property
    Public Property user_email_upgrade_text() As String
        Get
            Return _user_email_upgrade_text
        End Get
        Set(ByVal Value As String)
            _user_email_upgrade_text = Value
        End Set
    End Property
    Public Property user_email_addextra_subject() As String
        Get
            Return _user_email_addextra_subject
        End Get
        Set(ByVal Value As String)
            _user_email_addextra_subject = Value
        End Set
    End Property
    Public Property user_email_addextra_text() As String
        Get
            Return _user_email_addextra_text
        End Get
        Set(ByVal Value As String)
            _user_email_addextra_text = Value
        End Set
    End Property
    Public Property user_email_expire_subject() As String
        Get
            Return _user_email_expire_subject
        End Get
        Set(ByVal Value As String)
            _user_email_expire_subject = Value
        End Set
    End Property
    Public Property user_email_expire_text() As String
        Get
            Return _user_email_expire_text
        End Get
        Set(ByVal Value As String)
            _user_email_expire_text = Value
        End Set
    End Property
    Public Property expire_notify_interval() As String
        Get
            Return _expire_notify_interval
        End Get
        Set(ByVal Value As String)
            _expire_notify_interval = Value
        End Set
    End Property
    Public Property admin_email_mode() As String
        Get
            Return _admin_email_mode
        End Get
        Set(ByVal Value As String)
            _admin_email_mode = Value
        End Set
    End Property
    Public Property admin_email_from_addr() As String
        Get
            Return _admin_email_from_addr
        End Get
        Set(ByVal Value As String)
            _admin_email_from_addr = Value
        End Set
    End Property
    Public Property admin_email_to_addr() As String
        Get
            Return _admin_email_to_addr
        End Get
        Set(ByVal Value As String)
            _admin_email_to_addr = Value
        End Set
    End Property
    Public Property admin_email_new_subject() As String
        Get
            Return _admin_email_new_subject
        End Get
        Set(ByVal Value As String)
            _admin_email_new_subject = Value
        End Set
    End Property
    Public Property admin_email_new_text() As String
        Get
            Return _admin_email_new_text
        End Get
        Set(ByVal Value As String)
            _admin_email_new_text = Value
        End Set
    End Property
    Public Property admin_email_approved_subject() As String
        Get
            Return _admin_email_approved_subject
        End Get
        Set(ByVal Value As String)
            _admin_email_approved_subject = Value
        End Set
    End Property
    Public Property admin_email_approved_text() As String
        Get
            Return _admin_email_approved_text
        End Get
        Set(ByVal Value As String)
            _admin_email_approved_text = Value
        End Set
    End Property
    Public Property admin_email_denied_subject() As String
        Get
            Return _admin_email_denied_subject
        End Get
        Set(ByVal Value As String)
            _admin_email_denied_subject = Value
        End Set
    End Property
    Public Property admin_email_denied_text() As String
        Get
            Return _admin_email_denied_text
        End Get
        Set(ByVal Value As String)
            _admin_email_denied_text = Value
        End Set
    End Property
    Public Property admin_email_renew_subject() As String
        Get
            Return _admin_email_renew_subject
        End Get
        Set(ByVal Value As String)
            _admin_email_renew_subject = Value
        End Set
    End Property
    Public Property admin_email_renew_text() As String
        Get
            Return _admin_email_renew_text
        End Get
        Set(ByVal Value As String)
            _admin_email_renew_text = Value
        End Set
    End Property
    Public Property admin_email_upgrade_subject() As String
        Get
            Return _admin_email_upgrade_subject
        End Get
        Set(ByVal Value As String)
            _admin_email_upgrade_subject = Value
        End Set
    End Property
    Public Property admin_email_upgrade_text() As String
        Get
            Return _admin_email_upgrade_text
        End Get
        Set(ByVal Value As String)
            _admin_email_upgrade_text = Value
        End Set
    End Property
    Public Property admin_email_addextra_subject() As String
        Get
            Return _admin_email_addextra_subject
        End Get
        Set(ByVal Value As String)
            _admin_email_addextra_subject = Value
        End Set
    End Property
    Public Property admin_email_addextra_text() As String
        Get
            Return _admin_email_addextra_text
        End Get
        Set(ByVal Value As String)
            _admin_email_addextra_text = Value
        End Set
    End Property
    Public Property admin_email_expire_subject() As String
        Get
            Return _admin_email_expire_subject
        End Get
        Set(ByVal Value As String)
            _admin_email_expire_subject = Value
        End Set
    End Property
    Public Property admin_email_expire_text() As String
        Get
            Return _admin_email_expire_text
        End Get
        Set(ByVal Value As String)
            _admin_email_expire_text = Value
        End Set
    End Property
    Public Property custom_code_transaction() As String
        Get
            Return _custom_code_transaction
        End Get
        Set(ByVal Value As String)
            _custom_code_transaction = Value
        End Set
    End Property
    Public Property custom_code() As String
        Get
            Return _custom_code
        End Get
        Set(ByVal Value As String)
            _custom_code = Value
        End Set
    End Property
    Public Property gid_enable() As String
        Get
            Return _gid_enable
        End Get
        Set(ByVal Value As String)
            _gid_enable = Value
        End Set
    End Property
    Public Property gid_subscribe() As String
        Get
            Return _gid_subscribe
        End Get
        Set(ByVal Value As String)
            _gid_subscribe = Value
        End Set
    End Property
    Public Property gid_expire() As String
        Get
            Return _gid_expire
        End Get
        Set(ByVal Value As String)
            _gid_expire = Value
        End Set
    End Property
    Public Property disable_expired_account() As String
        Get
            Return _disable_expired_account
        End Get
        Set(ByVal Value As String)
            _disable_expired_account = Value
        End Set
    End Property
    Public Property fixed_expiry() As String
        Get
            Return _fixed_expiry
        End Get
        Set(ByVal Value As String)
            _fixed_expiry = Value
        End Set
    End Property
    Public Property fixed_day() As String
        Get
            Return _fixed_day
        End Get
        Set(ByVal Value As String)
            _fixed_day = Value
        End Set
    End Property
    Public Property fixed_month() As String
        Get
            Return _fixed_month
        End Get
        Set(ByVal Value As String)
            _fixed_month = Value
        End Set
    End Property
    Public Property fixed_year() As String
        Get
            Return _fixed_year
        End Get
        Set(ByVal Value As String)
            _fixed_year = Value
        End Set
    End Property
    Public Property published() As Integer?
        Get
            Return _published
        End Get
        Set(ByVal Value As Integer?)
            _published = Value
        End Set
    End Property
    Public Property ordering() As Integer?
        Get
            Return _ordering
        End Get
        Set(ByVal Value As Integer?)
            _ordering = Value
        End Set
    End Property
    Public Sub New()
        ' Hands the base class the table name, the key column "id", the same table name again and
        ' Nothing.
        MyBase.New("sh0ao_rsmembership_memberships", "id", "sh0ao_rsmembership_memberships", Nothing)
    End Sub
End Class
''' <summary>
''' Row object for one subscriber's membership (user, plan, start/end dates, price, status,
''' transaction links, custom columns). It also holds the licence-binding logic that matches a
''' subscription to this application ID and machine and reports the binding to the server.
''' </summary>
Public Class rsmembership_membership_subscribers
    Inherits MYSQL_Table
    Protected _id As Integer?
    Protected _user_id As Integer?
    Protected _membership_id As Integer?
    ''' <summary>
    ''' Start and end are nullable dates. LoadSubscription reads the end date of each user
    ''' subscription to get an expiry for the local registration.
    ''' </summary>
    Protected _membership_start As Date?
    Protected _membership_end As Date?
    Protected _price As Double?
    Protected _currency As String
    Protected _status As Integer?
    Protected _extras As String
    Protected _notes As String
    Protected _from_transaction_id As Integer?
    Protected _last_transaction_id As Integer?
    ''' <summary>
    ''' In LoadSubscription, a subscription's custom_1 is compared with the application ID and
    ''' custom_2 with the machine name, so these columns carry the binding.
    ''' </summary>
    Protected _custom_1 As String
    Protected _custom_2 As String
    Protected _custom_3 As String
    Protected _notified As String
    Protected _published As Integer?
    ''' <summary>
    ''' Plan and customer names have no setter. In this class only LoadSubscription fills them, from
    ''' the chosen subscription's name and customer_name.
    ''' </summary>
    Protected _PlanName As String
    Protected _CustomerName As String
    '-- Field Accessors 
    Public Property id() As Integer?
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer?)
            _id = Value
        End Set
    End Property
    Public Property user_id() As Integer?
        Get
            Return _user_id
        End Get
        Set(ByVal Value As Integer?)
            _user_id = Value
        End Set
    End Property
    Public Property membership_id() As Integer?
        Get
            Return _membership_id
        End Get
        Set(ByVal Value As Integer?)
            _membership_id = Value
        End Set
    End Property
    Public Property membership_start() As Date?
        Get
            Return _membership_start
        End Get
        Set(ByVal Value As Date?)
            _membership_start = Value
        End Set
    End Property
    Public Property membership_end() As Date?
        Get
            Return _membership_end
        End Get
        Set(ByVal Value As Date?)
            _membership_end = Value
        End Set
    End Property
    Public Property price() As Double?
        Get
            Return _price
        End Get
        Set(ByVal Value As Double?)
            _price = Value
        End Set
    End Property
    Public Property currency() As String
        Get
            Return _currency
        End Get
        Set(ByVal Value As String)
            _currency = Value
        End Set
    End Property
    Public Property status() As Integer?
        Get
            Return _status
        End Get
        Set(ByVal Value As Integer?)
            _status = Value
        End Set
    End Property
    Public Property extras() As String
        Get
            Return _extras
        End Get
        Set(ByVal Value As String)
            _extras = Value
        End Set
    End Property
    Public Property notes() As String
        Get
            Return _notes
        End Get
        Set(ByVal Value As String)
            _notes = Value
        End Set
    End Property
    Public Property from_transaction_id() As Integer?
        Get
            Return _from_transaction_id
        End Get
        Set(ByVal Value As Integer?)
            _from_transaction_id = Value
        End Set
    End Property
    Public Property last_transaction_id() As Integer?
        Get
            Return _last_transaction_id
        End Get
        Set(ByVal Value As Integer?)
            _last_transaction_id = Value
        End Set
    End Property
    Public Property custom_1() As String
        Get
            Return _custom_1
        End Get
        Set(ByVal Value As String)
            _custom_1 = Value
        End Set
    End Property
    Public Property custom_2() As String
        Get
            Return _custom_2
        End Get
        Set(ByVal Value As String)
            _custom_2 = Value
        End Set
    End Property
    Public Property custom_3() As String
        Get
            Return _custom_3
        End Get
        Set(ByVal Value As String)
            _custom_3 = Value
        End Set
    End Property
    Public Property notified() As String
        Get
            Return _notified
        End Get
        Set(ByVal Value As String)
            _notified = Value
        End Set
    End Property
    Public Property published() As Integer?
        Get
            Return _published
        End Get
        Set(ByVal Value As Integer?)
            _published = Value
        End Set
    End Property
    Public ReadOnly Property PlanName As String
        Get
            Return _PlanName

        End Get
    End Property
    ''' <summary>
    ''' Returns the stored customer name with leading and trailing spaces removed. This needs
    ''' LoadSubscription to have set _CustomerName first.
    ''' </summary>
    Public ReadOnly Property CustomerName As String
        Get
            Return _CustomerName.Trim

        End Get
    End Property
    Public Sub New()
        ' Same base-constructor pattern as the memberships class, pointed at the subscribers
        ' table.
        MyBase.New("sh0ao_rsmembership_membership_subscribers", "id", "sh0ao_rsmembership_membership_subscribers", Nothing)
    End Sub

    ''' <summary>
    ''' Binds this instance to one of clUser's subscriptions for the given application ID and
    ''' machine name, in three passes. First it looks for an exact binding, then for unbound entries
    ''' (empty custom_1), then for any entry, prompting the user in the last two passes. Whichever
    ''' subscription is chosen last is copied onto this object by reflection. Any unhandled
    ''' exception returns False.
    ''' </summary>
    Public Function LoadSubscription(ByVal clUser As users, ByVal sApplicationID As String, ByVal sMachineName As String) As Boolean
        Dim bFound As Boolean
        Dim dExpiry As DateTime
        Dim clSubscription As user_subscriptions


        Try
            bFound = False
            dExpiry = Nothing
            clSubscription = Nothing
            Dim sNotes As String = ""
            With My.Application.Info
                sNotes = .Title & "[" & .Version.Major & "." & .Version.Minor & "." & .Version.Build & "." & .Version.Revision & "]" & " (" & modTransfer.clCommon.MYSQLDateTime(Now()) & ")"
            End With
            ' Pass one: exact match on both the application ID (custom_1) and the machine name
            ' (custom_2). The loop does not stop at a match, so with several matches each one
            ' rewrites the local registration and posts notes, and the last one becomes
            ' clSubscription.
            For Each clSub As Valralia.Unified.user_subscriptions In clUser.subscriptions
                If clSub.custom_1 = sApplicationID And clSub.custom_2 = sMachineName Then
                    Me._PlanName = clSub.name
                    Me._CustomerName = clSub.customer_name
                    ' Reads the end date directly first. If that throws, the nested block retries
                    ' by formatting the value through MYSQLDateTime and parsing it back. If both
                    ' fail, the errors are swallowed and dExpiry keeps whatever it held before.
                    Try
                        dExpiry = clSub.membership_end.Value
                    Catch oex As Exception
                        Try
                            clSub.membership_end.ToString()
                            dExpiry = DateTime.Parse(modTransfer.clCommon.MYSQLDateTime(clSub.membership_end.Value))
                        Catch ex As Exception

                        End Try
                    End Try

                    If IsNothing(dExpiry) Then
                        MsgBox("Error loading subscription, unable to retrieve expiry date", MsgBoxStyle.Critical)
                        Return False
                    End If
                    ' Copies plan, customer, application ID, machine and expiry into a
                    ' LocalRegistration and calls its setLocalRegistration, so the binding is
                    ' recorded apart from the server.
                    Dim clLocal As New LocalRegistration
                    clLocal.PlanName = Me._PlanName
                    clLocal.CustomerName = Me._CustomerName
                    clLocal.ApplicationID = sApplicationID
                    clLocal.MachineName = sMachineName
                    ' dExpiry is already a DateTime. Passing it to DateTime.Parse converts it to
                    ' text and parses it back under the current culture.
                    clLocal.ExpiryDate = DateTime.Parse(dExpiry)
                    clLocal.setLocalRegistration()
                    ' Posts the version/time note for this subscription to the server. Its Boolean
                    ' result is not checked, so a failed post does not stop the binding.
                    clSub.setNotes(sNotes)
                    clSubscription = clSub
                    bFound = True

                    clSubscription = clSub
                    bFound = True
                End If
            Next
            ' Pass two, reached only when no exact binding exists: it looks at subscriptions whose
            ' custom_1 is empty, treating them as unbound.
            If Not bFound Then
                For Each clSub As Valralia.Unified.user_subscriptions In clUser.subscriptions
                    If clSub.custom_1 = "" Then
                        ' Clears the expiry left over from an earlier iteration before reading
                        ' this subscription's end date, so the next read starts fresh.
                        dExpiry = Nothing
                        Try
                            dExpiry = clSub.membership_end.Value
                        Catch oex As Exception
                            Try
                                clSub.membership_end.ToString()
                                dExpiry = DateTime.Parse(modTransfer.clCommon.MYSQLDateTime(clSub.membership_end.Value))
                            Catch ex As Exception

                            End Try
                        End Try
                        If Not IsNothing(dExpiry) Then

                            ' Asks the user whether to attach this subscription, showing its name
                            ' and the expiry formatted by clCommon.AccessDate. A No answer moves
                            ' on to the next unbound entry.
                            If MsgBox("A subscription " & clSub.name & " expiring on " & modTransfer.clCommon.AccessDate(dExpiry) & " Is available, would you Like To attach this To this installation Of Valralia?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                ' On Yes, the machine name and application ID pass through
                                ' clCommon.MYSQLText before the server call. Only a True result
                                ' records the plan and customer names and marks the subscription
                                ' as found. The loop keeps going after a success, so more unbound
                                ' entries can still be offered and a later acceptance replaces
                                ' clSubscription.
                                If (clSub.AssignSubscription(modTransfer.clCommon.MYSQLText(sMachineName), modTransfer.clCommon.MYSQLText(sApplicationID), sNotes)) Then
                                    Me._PlanName = clSub.name.ToString
                                    Me._CustomerName = clSub.customer_name
                                    clSubscription = clSub
                                    bFound = True
                                End If


                            End If
                        End If

                    End If

                Next
            End If
            ' Pass three, used when the first two found nothing: it offers every subscription,
            ' bound or not, with the same prompt and assignment steps.
            If Not bFound Then
                For Each clSub As Valralia.Unified.user_subscriptions In clUser.subscriptions
                    ' Parses the end date straight from membership_end.Value with no fallback. An
                    ' empty or unparsable date throws here and ends the method through the outer
                    ' Catch, which returns False.
                    Dim dTest As Date = DateTime.Parse(clSub.membership_end.Value)
                    If MsgBox("A subscription " & clSub.name & " expiring on " & modTransfer.clCommon.AccessDate(dTest) & " is available, would you like to attach this to this installation of Valralia?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        If (clSub.AssignSubscription(modTransfer.clCommon.MYSQLText(sMachineName), modTransfer.clCommon.MYSQLText(sApplicationID), sNotes)) Then
                            Me._PlanName = clSub.name.ToString
                            Me._CustomerName = clSub.customer_name
                            clSubscription = clSub
                            bFound = True
                        End If

                    End If

                Next
            End If

            ' Copies every readable property of the chosen subscription onto this instance, by
            ' name, through late binding.
            If bFound Then
                ' GetType returns the runtime type of this object even when called through MyBase,
                ' so properties added by a derived class are included.
                For Each oProp As System.Reflection.PropertyInfo In MyBase.GetType.GetProperties()
                    Try
                        Select Case oProp.Name
                            ' Skips the two read-only name properties, which have no setter and
                            ' were already filled from the chosen subscription.
                            Case "PlanName", "CustomerName"
                            Case Else
                                ' Skips properties whose names start with an underscore.
                                If Left(oProp.Name, 1) = "_" Then

                                Else

                                    ' Reads the same-named property from clSubscription and writes
                                    ' it here. If either side lacks the property or the value does
                                    ' not convert, the per-property Catch skips it and the copy
                                    ' goes on.
                                    CallByName(Me, oProp.Name, CallType.Set, CallByName(clSubscription, oProp.Name, CallType.Get))

                                End If

                        End Select

                    Catch ex As Exception

                    End Try
                Next
            End If

        Catch ex As Exception
            ' Any error that the inner handlers do not catch, such as a failed date parse in pass
            ' three, ends here with False.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns a LocalRegistration only when its getLocalRegistration reports success. A False
    ''' result or any exception gives Nothing, so callers must check for Nothing.
    ''' </summary>
    Public Function getLocalRegistration() As LocalRegistration
        Try
            Dim clReg As New LocalRegistration
            If clReg.getLocalRegistration Then Return clReg Else Return Nothing
        Catch ex As Exception
            Return Nothing

        End Try

    End Function
    ''' <summary>
    ''' Asks the licence server to bind this subscription (user_id and id) to a machine and
    ''' application, with an optional note. It returns True only when the JSON reply has status
    ''' "OK". Other replies, short replies and network errors return False, and a rejection or an
    ''' error also shows a message box.
    ''' </summary>
    Protected Function AssignSubscription(ByVal sMachineName As String, sApplicationID As String, Optional sNotes As String = "") As Boolean
        Dim sURL As String
        Dim sFields As String
        Dim aPostData() As Byte
        Dim sContentType As String


        Try

            ' These ServicePointManager settings are process-wide, so they also affect every other
            ' web request the application makes after this call.
            Net.ServicePointManager.Expect100Continue = True
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            ' The base address comes from the "LicenceServerUrl" app setting and falls back to a
            ' built-in address only when the setting is Nothing. The setting must end with a
            ' slash, because "index.php?..." is appended directly.
            sURL = If(RalleBex.ModTransfer.AppSetting("LicenceServerUrl"), "https://www.contoso-software.example/") & "index.php?option=com_us_office&task=assignsubscription&controller=authenticate"
            ' Builds the form body from the machine, application, user and row IDs, each
            ' URL-encoded. user_id and id are read through .Value, so both must be set before this
            ' call.
            sFields = "machine=" & System.Web.HttpUtility.UrlEncode(sMachineName) & "&application=" & System.Web.HttpUtility.UrlEncode(sApplicationID) & "&userid=" & System.Web.HttpUtility.UrlEncode(Me.user_id.Value) & "&id=" & System.Web.HttpUtility.UrlEncode(Me.id.Value)
            ' The notes field is added only when the text has something besides spaces. An
            ' all-blank note sends no notes field at all.
            If sNotes.Trim.Length > 0 Then
                sFields = sFields & "&notes=" & System.Web.HttpUtility.UrlEncode(sNotes)
            End If
            aPostData = System.Text.Encoding.UTF8.GetBytes(sFields)

            Dim uriFeedServer As New Uri(sURL)
            sContentType = "application/json"
            ' Form-encoding is the content type actually passed to SendRequest, to match the
            ' key=value&... body built above.
            sContentType = "application/x-www-form-urlencoded"

            Dim sLines As String = ""


            ' Puts the form body on the clipboard. Clipboard access needs an STA thread; if it
            ' throws, the outer Catch returns False before any request is sent.
            Clipboard.SetText(sFields)
            Try
                ' Sends the UTF-8 body as a POST through modJSON.SendRequest and keeps the raw
                ' reply text.
                sLines = modJSON.SendRequest(uriFeedServer, aPostData, sContentType, "POST")
                ' A reply shorter than 10 characters after trimming counts as failure and is not
                ' parsed.
                If sLines.Trim.Length < 10 Then
                    Return False
                End If

                ' Newtonsoft.Json parses the reply into a late-bound object, so fields are read by
                ' name below. A missing "status" or "message" is handled at run time, not at
                ' compile time.
                Dim oJSON As Object = Newtonsoft.Json.JsonConvert.DeserializeObject(sLines)

                If oJSON("status") = "OK" Then
                    Return True
                Else
                    ' A parsed reply without status "OK" shows the server's message and returns
                    ' False.
                    MsgBox("Failed To assign license, " & oJSON("message"))
                    Return False
                End If
            Catch ex As Exception
                ' Transport or parse errors show a warning with the exception text. Execution then
                ' falls through to the Return False below.
                MsgBox("Warning, I was unable to update the subscription on Contoso Software's Servers" & vbNewLine & "For further assistance please contact Contoso Software on sales@contoso-software.example" & vbNewLine & "[" & ex.Message & "]", MsgBoxStyle.Exclamation)
            End Try
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Posts a note for this subscription (user_id and id) to the server's setnotes task. It
    ''' follows the same request and reply pattern as AssignSubscription and returns True only for
    ''' status "OK".
    ''' </summary>
    Protected Function setNotes(ByVal sNotes As String) As Boolean
        Dim sURL As String
        Dim sFields As String
        Dim aPostData() As Byte
        Dim sContentType As String


        Try

            Net.ServicePointManager.Expect100Continue = True
            Net.ServicePointManager.SecurityProtocol = Net.SecurityProtocolType.Tls12
            sURL = If(RalleBex.ModTransfer.AppSetting("LicenceServerUrl"), "https://www.contoso-software.example/") & "index.php?option=com_us_office&task=setnotes&controller=authenticate"
            ' Unlike AssignSubscription, the notes field is always sent here, even when sNotes is
            ' blank. user_id and id must both hold values.
            sFields = "userid=" & System.Web.HttpUtility.UrlEncode(Me.user_id.Value) & "&id=" & System.Web.HttpUtility.UrlEncode(Me.id.Value) & "&notes=" & System.Web.HttpUtility.UrlEncode(sNotes)
            aPostData = System.Text.Encoding.UTF8.GetBytes(sFields)

            Dim uriFeedServer As New Uri(sURL)
            sContentType = "application/json"
            sContentType = "application/x-www-form-urlencoded"

            Dim sLines As String = ""
            Try
                sLines = modJSON.SendRequest(uriFeedServer, aPostData, sContentType, "POST")
                ' Replies under 10 characters after trimming return False without parsing, as in
                ' AssignSubscription.
                If sLines.Trim.Length < 10 Then
                    Return False
                End If

                Dim oJSON As Object = Newtonsoft.Json.JsonConvert.DeserializeObject(sLines)

                ' Only status "OK" returns True. Any other status falls through to Return False
                ' silently, with no message box, unlike AssignSubscription.
                If oJSON("status") = "OK" Then
                    Return True
                End If
            Catch ex As Exception
                ' Network or parse failures show a warning with the exception text, then return
                ' False through the line after the inner Try.
                MsgBox("Warning, I was unable To update the subscription machine On Contoso Software's Servers" & vbNewLine & "For further assistance please contact Contoso Software on sales@contoso-software.example" & vbNewLine & "[" & ex.Message & "]", MsgBoxStyle.Exclamation)
            End Try
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
End Namespace
