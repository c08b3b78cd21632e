' Holds one licence subscription for this machine and works out its status. LoadLicence fetches
' the subscription from the licensing server through GetExtensionSubscription and copies its
' fields onto this instance. ValidateLicence and GetLicencesDetails call LoadLicence only when
' machine_hash differs from the current hardware id, so an instance that already matches is not
' fetched again. The hardware id is computed in the constructor from the processor id and MAC
' address, and a caller can override it per call.
Imports RalleBex.Tables
Imports RalleBex.CodeTables

Public Class clsValraliaExtension
    Inherits MYSQL_Table


    Protected _id As Integer
    Protected _major As String
    Protected _minor As String
    Protected _build As String
    Protected _revision As String
    Protected _machine_hash As String
    Protected _customer As String
    Protected _is_trial As Integer
    Protected _expiry_date As Date
    Protected _published As String
    Protected _hardwareid As String ' this is just something to help us with the operations, this is not part of the database

    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property major As String
        Get
            Return _major
        End Get
        Set(ByVal value As String)
            _major = value
        End Set
    End Property
    Public Property minor As String
        Get
            Return _minor
        End Get
        Set(ByVal value As String)
            _minor = value
        End Set
    End Property
    Public Property build As String
        Get
            Return _build
        End Get
        Set(ByVal value As String)
            _build = value
        End Set
    End Property
    Public Property revision As String
        Get
            Return _revision
        End Get
        Set(ByVal value As String)
            _revision = value
        End Set
    End Property

    Public Property machine_hash As String
        Get
            Return _machine_hash
        End Get
        Set(ByVal value As String)
            _machine_hash = value
        End Set
    End Property

    Public Property customer As String
        Get
            Return _customer
        End Get
        Set(ByVal value As String)
            _customer = value
        End Set
    End Property
    Public Property is_trial As Integer
        Get
            Return _is_trial
        End Get
        Set(ByVal value As Integer)
            _is_trial = value
        End Set
    End Property
    Public Property expiry_date As Date
        Get
            Return _expiry_date
        End Get
        Set(ByVal value As Date)
            _expiry_date = value
        End Set
    End Property

    Public Property published As String
        Get
            Return _published
        End Get
        Set(ByVal value As String)
            _published = value
        End Set
    End Property

    Public ReadOnly Property version() As String
        Get
            ' Example: major "3" and minor "2" with build and revision never set give "3.2..",
            ' which is what LoadLicence leaves, since it copies only major and minor.
            Return _major & "." & _minor & "." & _build & "." & _revision
        End Get

    End Property
    Protected Shadows Property TableName() As String
        Get
            Return _OUTPUT_TABLE
        End Get
        Set(ByVal value As String)
            _OUTPUT_TABLE = value
            _INPUT_TABLE = value
        End Set
    End Property
    Public Enum LicenceStatus
        Licenced
        Trial
        Expired
        OutOfDate
        Disabled
        Failed
    End Enum
    Public ReadOnly Property GetStatus As String
        Get
            ' Checks run in order: a published value of 0 wins over everything, then a trial flag
            ' of 1 or -1 with a future expiry, then a flag of 0 with a future expiry. Example:
            ' published "1", is_trial -1 and expiry tomorrow give "Valid Trial", while is_trial 2
            ' or a past expiry falls through to the last branch.
            If _published = 0 Then
                Return "Disabled"
            ElseIf Math.Abs(_is_trial) = 1 And _expiry_date > Now Then
                Return "Valid Trial"
            ElseIf Math.Abs(_is_trial) = 0 And expiry_date > Now Then
                Return "Licenced"
            Else
                Return "Expired or Invalid Licence"
            End If
        End Get

    End Property
    Public Sub New()
        MyBase.New("jos_us_input_table", "id", "jos_us_output_table")
        ' Computed once here; passing an empty hardware id to ValidateLicence or
        ' GetLicencesDetails keeps this value.
        _hardwareid = getHardwareID()
    End Sub

    Public Overloads Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
    End Sub

    Public Function LoadLicence(ByVal sHardwareID As String, Optional ByVal sTitle As String = "", Optional ByVal sCustomer As String = "") As Boolean
        Try
            ' An empty title falls back to the lower-cased product name, and sCustomer is sent to
            ' the server as the notes field.
            If sTitle = "" Then
                sTitle = Application.ProductName.ToLower
            End If
            Dim theLoadedExtension As clsValraliaExtension = GetExtensionSubscription(sHardwareID, sTitle, sCustomer)
            ' If the server lookup returned Nothing, this line throws and the Catch turns that
            ' into False. Only the fields listed here are copied, so build, revision and the
            ' hardware id keep their earlier values.
            id = theLoadedExtension.id
            machine_hash = theLoadedExtension.machine_hash
            expiry_date = theLoadedExtension.expiry_date
            customer = theLoadedExtension.customer
            is_trial = theLoadedExtension.is_trial
            published = theLoadedExtension.published
            major = theLoadedExtension.major
            minor = theLoadedExtension.minor
            theLoadedExtension = Nothing

            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    Public Function ValidateLicence(Optional ByVal sHardwareID As String = "", Optional ByVal sTitle As String = "") As LicenceStatus
        Try

            If sHardwareID <> "" Then _hardwareid = sHardwareID
            ' A fresh instance has an empty machine_hash, so its first call loads; later calls
            ' reload only when the hardware id changes.
            If machine_hash <> _hardwareid Then
                If Not LoadLicence(_hardwareid, sTitle) Then
                    Return LicenceStatus.Failed
                End If
            End If


            Dim oInfo As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = My.Application.Info

            If sTitle = "" Then
                sTitle = oInfo.Title
            End If

            Dim iMajor As Integer = oInfo.Version.Major
            Dim iMinor As Integer = oInfo.Version.Minor

            Dim eStatus As LicenceStatus = LicenceStatus.Licenced
            ' Select Case True takes the first Case that is true. An expiry more than a day in the
            ' past gives Expired even for a trial or disabled licence, and a trial gives Trial
            ' even when unpublished. Example: is_trial 1 with expiry two days ago gives Expired,
            ' while is_trial 0 and published "1" with expiry twelve hours ago still gives
            ' Licenced.
            Select Case True
                Case expiry_date < Now.AddDays(-1)
                    eStatus = LicenceStatus.Expired
                Case CBool(is_trial)
                    eStatus = LicenceStatus.Trial
                Case published = 0
                    eStatus = LicenceStatus.Disabled
            End Select



            Return eStatus
        Catch ex As Exception
            Return LicenceStatus.Failed
        End Try
    End Function

    Public Function GetLicencesDetails(Optional ByVal sHardwareID As String = "", Optional ByVal sTitle As String = "", Optional ByVal sCustomer As String = "") As clsValraliaExtension

        If sHardwareID <> "" Then _hardwareid = sHardwareID
        ' Uses the same reload rule as ValidateLicence and returns this instance itself, or
        ' Nothing when the load fails.
        If machine_hash <> _hardwareid Then
            If Not LoadLicence(_hardwareid, sTitle, sCustomer) Then
                Return Nothing
            End If
        End If
        Return Me
    End Function

    Public Function getHardwareID() As String
        Try
            Dim oComputerInfo As New clsComputerInfo
            ' Any failure reading processor or MAC details yields the fixed id "InvalidMACID",
            ' which is then sent to the server like any other id.
            Return oComputerInfo.GetProcessorId & ":" & oComputerInfo.GetMACAddress()
        Catch ex As Exception
            Return "InvalidMACID"
        End Try

    End Function

End Class
