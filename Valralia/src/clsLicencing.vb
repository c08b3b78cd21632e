' Decides whether this machine may run under a subscription and exposes the outcome through
' read-only properties. CheckRegistration builds a machine fingerprint from an MD5 of the first
' network adapter's MAC plus the processor ID, sends it with the host name to load a matching
' subscription, and copies its expiry, name, plan and membership ID into the protected fields.
' When online checking is not possible, LoadCachedInfo fills the same fields from a locally stored
' registration and marks the instance offline. The properties reflect whichever of those two calls
' ran last, and report expired until one of them sets the flag.
Imports System
Imports System.Text

Imports System.IO
Imports System.Security.Cryptography
Imports System.Management
Imports System.Security.Principal
Imports Microsoft.Win32.TaskScheduler
Imports System.Net.NetworkInformation
Imports System.Net
Imports System.Web
Imports System.Data

Public Class clsLicencing
    ''' <summary>
    ''' Cached fingerprint from getUniqueID; stays Nothing until the first call, after which the
    ''' hardware is not queried again for this instance.
    ''' </summary>
    Protected _CurrentHash As String = Nothing
    ''' <summary>
    ''' Nullable so that "not yet checked" can be told apart from a real result.
    ''' </summary>
    Protected _IsExpired As Nullable(Of Boolean)
    Protected _IsOffline As Boolean
    Protected _PlanName As String
    Protected _MembershipID As Integer
    Protected _SubscribedName As String
    Protected _SubscriptionExpiry As DateTime

    'MEMEBER VARIABLES

    Public ReadOnly Property IsExpired() As Boolean
        Get
            ' Before CheckRegistration or LoadCachedInfo has set the flag, callers see an expired
            ' licence.
            Return If(_IsExpired, True)
        End Get
    End Property

    Public ReadOnly Property IsOffline() As Boolean
        Get
            Return _IsOffline
        End Get
    End Property

    Public ReadOnly Property MembershipID() As String
        Get
            Return CStr(_MembershipID)
        End Get

    End Property

    Public ReadOnly Property PlanName() As String
        Get
            Return _PlanName
        End Get

    End Property


    Public ReadOnly Property SubscribedName() As Object
        Get
            Return _SubscribedName
        End Get

    End Property

    Public ReadOnly Property SubscriptionExpiry() As DateTime
        Get
            Return _SubscriptionExpiry
        End Get
    End Property

    Public ReadOnly Property GetExpirationDaysLeftCount() As Integer
        Get
            ' Counts whole days from now to the expiry and clamps at zero, so an expiry three days
            ' ago gives -3, reported as 0.
            Return Math.Max(0, DateDiff(DateInterval.Day, Now(), _SubscriptionExpiry))
        End Get

    End Property

    Public ReadOnly Property GetRenewalPurchaseLink() As String
        Get
            ' Members who are expired or already have a subscribed name get the page for their own
            ' membership, built from _MembershipID; everyone else gets the general membership
            ' page.
            If _IsExpired Or SubscribedName.trim <> "" Then
                Return "https://www.vendor.example/index.php?option=com_rsmembership&cid=" & _MembershipID & "&lang=en&view=mymembership"

            Else
                Return "https://www.vendor.example/index.php?option=com_rsmembership"

            End If

        End Get

    End Property

    'METHODS

    Public Function CheckRegistration(clUser As Unified.users) As Boolean
        ' Any failure, including an unparsable membership_end, returns False; fields assigned
        ' before the failure keep their new values.
        Try

            Dim sMachineName As String = GetMachineName()
            Dim sUniqueID As String = getUniqueID()

            Dim clsSub As New Unified.rsmembership_membership_subscribers
            ' The subscriber record is looked up by the user together with this machine's
            ' fingerprint and host name; its Boolean result becomes the return value, while the
            ' fields below are filled regardless of it.
            Dim bRes As Boolean = clsSub.LoadSubscription(clUser, sUniqueID, sMachineName)

            ' Expired when DateDiff reports the end date a negative number of whole days away,
            ' that is, already past.
            _IsExpired = DateDiff(DateInterval.Day, Now(), DateTime.Parse(clsSub.membership_end.Value)) < 0
            _IsOffline = False
            _SubscriptionExpiry = DateTime.Parse(clsSub.membership_end.Value)

            _SubscribedName = clsSub.CustomerName
            _MembershipID = clsSub.id.Value
            _PlanName = clsSub.PlanName
            Return bRes

        Catch ex As Exception
            Return False


        End Try


    End Function


    Public Function ConnectToUnified() As Boolean
        Try

            Return True

        Catch ex As Exception
            Return False


        End Try

    End Function

    Public Function GetCPU() As String
        Try
            Dim mos As System.Management.ManagementObjectSearcher
            Dim moc As System.Management.ManagementObjectCollection
            Dim mo As System.Management.ManagementObject = Nothing
            Dim str As String = ""

            ' Queries WMI for every processor; the loop keeps only the ProcessorID of the last one
            ' enumerated, so a multi-processor machine yields a single ID.
            mos = New System.Management.ManagementObjectSearcher("Select * From Win32_Processor")
            moc = mos.Get()

            For Each mo In moc
                str = mo.Item("ProcessorID")
            Next

            mos.Dispose()
            mos = Nothing
            mo.Dispose()
            mo = Nothing

            Return str
        Catch ex As Exception
            ' Any WMI failure yields an empty string, so the fingerprint then rests on the MAC
            ' address alone.
            Return ""
        End Try

    End Function



    ' Hash an input string and return the hash as
    ' a 32 character hexadecimal string.
    Protected Shared Function GetHash(ByVal theInput As String) As String

        Using hash As MD5 = MD5.Create()
            ' Hashes the UTF-8 bytes of the input; each digest byte is written as two uppercase
            ' hex digits via "X2", so a byte of 10 becomes "0A".
            Dim data As Byte() = hash.ComputeHash(Encoding.UTF8.GetBytes(theInput))
            Dim sBuilder As New StringBuilder()
            Dim i As Integer
            For i = 0 To data.Length - 1
                sBuilder.Append(data(i).ToString("X2"))
            Next i
            Return sBuilder.ToString()
            ' Return formatted hexadecimal String.
        End Using

    End Function

    Public Function GetMachineName() As String
        Dim strHostName As String
        ' DNS host name of the local computer, sent alongside the fingerprint when loading a
        ' subscription.
        strHostName = System.Net.Dns.GetHostName()
        Return strHostName
    End Function


    'can be modified if power users change any information manually, thus rendering this useless
    Public Function GetNetworkHardwareID() As String
        ' Takes whichever interface the platform lists first; PhysicalAddress.ToString gives its
        ' bytes as hex digits with no separators.
        Dim adapter As NetworkInterface = NetworkInterface.GetAllNetworkInterfaces()(0)
        Dim addressMAC As PhysicalAddress = adapter.GetPhysicalAddress()
        Return addressMAC.ToString
    End Function

    Public Function GetSystemSerial() As String
        Try
            Dim strSerialNumber As String = ""
            'GET SYSTEM SERIAL.
            Dim PCSystemMonitorData = New System.Management.ManagementClass("Win32_BaseBoard")
            Dim PCSystemMonitorDataCollection As System.Management.ManagementObjectCollection = PCSystemMonitorData.GetInstances()

            If PCSystemMonitorDataCollection.Count > 0 Then
                ' Reads the Product property of the first baseboard instance and drops its first
                ' two characters; an empty Product is returned unchanged and any error gives an
                ' empty string.
                strSerialNumber = (From MgtObj In PCSystemMonitorDataCollection)(0)("Product")
                If strSerialNumber.Length > 0 Then
                    strSerialNumber = strSerialNumber.Substring(2)
                End If
            End If

            Return strSerialNumber
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Public Function getUniqueID() As String
        Dim sDateHash As String

        ' Only the first call touches the hardware; later calls return the cached hash even if the
        ' adapters change meanwhile.
        If IsNothing(_CurrentHash) Then
            ' The hash input has the form MAC, a colon, then ProcessorID, so the same adapter and
            ' CPU always give the same 32-character ID.
            sDateHash = GetNetworkHardwareID() & ":" & GetCPU()
            _CurrentHash = GetHash(sDateHash)
        End If

        Return _CurrentHash

    End Function

    'LOAD INFORMATION FROM THE DATABASE IF IN OFFLINE_MODE
    Public Function LoadCachedInfo() As Boolean
        Try

            Dim clDBLicence As New Unified.rsmembership_membership_subscribers
            Dim clLicence As Unified.LocalRegistration = clDBLicence.getLocalRegistration()

            _IsOffline = True


            ' Cached data is accepted only while offline runs remain and the stored timestamp is
            ' less than seven days old; otherwise the licence is marked expired and False is
            ' returned.
            If clLicence.OfflineRunsLeft > 0 And DateDiff(DateInterval.Day, DateTime.Parse(clLicence.TimeStamp.ToString), Now()) < 7 Then
                _IsExpired = DateDiff(DateInterval.Day, Now(), DateTime.Parse(clLicence.ExpiryDate.Value)) < 0
                ' Caps the reported expiry at seven days after the timestamp: with a timestamp on
                ' day 1 and a stored expiry on day 30 the difference is 22, so day 8 is used; an
                ' expiry on day 5 is used as stored.
                If DateDiff(DateInterval.Day, DateTime.Parse(clLicence.TimeStamp.Value).AddDays(7), DateTime.Parse(clLicence.ExpiryDate.Value)) > 0 Then
                    _SubscriptionExpiry = DateTime.Parse(clLicence.TimeStamp.Value).AddDays(7)
                Else
                    _SubscriptionExpiry = DateTime.Parse(clLicence.ExpiryDate.Value)

                End If


                _SubscribedName = clLicence.CustomerName
                _PlanName = clLicence.PlanName
                _IsExpired = False
                ' FunctionalitiesEnabled is switched on only on this successful offline path.
                FunctionalitiesEnabled = True
                Return True
            End If

            _IsExpired = True
            Return False
        Catch ex As Exception
            Return False


        End Try
    End Function

    Public Function LoginUser(sUsername As String, sPassword As String) As Boolean
        Try
            ' The global UNIFIED_USER is replaced by whatever the user object's LoginUser returns;
            ' success means that object has an id above zero, and the supplied password is then
            ' kept on it in Cleartext_Password.
            UNIFIED_USER = New Unified.users
            UNIFIED_USER = UNIFIED_USER.LoginUser(sUsername, sPassword)

            If UNIFIED_USER.id > 0 Then
                UNIFIED_USER.Cleartext_Password = sPassword
                Return True
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

End Class 'clsLicencing
