' Builds the option tree for one profile, with every section rooted at "Profiles\Profile<id>" and
' read through GenOptionsKey with REGKEY_OPTIONS. The constructor builds the shopping-cart,
' logging, transfer and custom sections, and logging adds file, Slack, Teams and MySQL sub-keys.
' The custom section scans a configured folder for DLLs whose ext_<name> flag is set. From each
' such DLL it creates every type named RegistryOptions as a GenOptionsKey and lists it. getCustom
' then finds one of these by name.
Imports System.Data.SqlClient
Imports RalleBex
Imports RalleBex.RegOptions
Imports PrisaVel.clCommon
Imports Valralia.modTransfer
Imports IxraVel.clTransfer
Imports System.Data.OleDb
Imports System.Management
Imports System.IO
Imports UnifiedShoppingCarts
Imports UnifiedShoppingCarts.RegOptions

Public Class clsValraliaOptions
    Inherits clsApplicationOptions


    ''' <summary>
    ''' Shadows hides the base members of the same name, so code holding this object as
    ''' clsApplicationOptions still sees the base Logging and Customs, not these instances.
    ''' </summary>
    Public Shadows Logging As OptionsLogging
    Public Shadows Customs As OptionsCustoms
    Public ShoppingCart As ShoppingCartOptions

    ''' <summary>
    ''' For profile 3 the sections sit under "Profiles\Profile3". ShoppingCart gets the path as
    ''' separate segments, while the others get the joined string and add their own leaf.
    ''' </summary>
    Public Sub New(ByVal iProfileID As Integer)
        MyBase.New(iProfileID, REGKEY_OPTIONS)
        ShoppingCart = New ShoppingCartOptions(New String() {"Profiles", "Profile" & iProfileID, "ShoppingCart"}, REGKEY_OPTIONS)
        Logging = New OptionsLogging("Profiles\Profile" & iProfileID)
        Me.Transfers = New OptionsTransfers("Profiles\Profile" & iProfileID)
        Me.Customs = New OptionsCustoms("Profiles\Profile" & iProfileID)
    End Sub
    ''' <summary>
    ''' The match ignores case and surrounding spaces on both sides, so " pricing " finds "PRICING".
    ''' The first match wins, and Nothing comes back when none matches. sCustomName must not be
    ''' Nothing, because ToUpper is called on it.
    ''' </summary>
    Public Function getCustom(ByVal sCustomName As String) As RegOptions.GenOptionsKey
        For Each custom_property As RegOptions.GenOptionsKey In Customs.custom_properties
            If custom_property.OptionName.ToUpper.Trim = sCustomName.ToUpper.Trim Then
                Return custom_property
            End If
        Next
        Return Nothing
    End Function

    Public Class OptionsLogging
        Inherits GenOptionsKey
        Protected _ProfilePath As String
        Public Property abort_sync_status As Integer
        Public Property file As OptionsFile
        Public Property log_to_db As Boolean
        Public Property log_to_file As Boolean
        Public Property log_to_slack As Boolean
        Public Property log_to_teams As Boolean
        Public Property slack As OptionsSlack
        Public Property teams As OptionsTeams
        Public Property mysql As OptionsMySQL


        ''' <summary>
        ''' Each child key is the profile path plus "Logging" plus its own leaf, e.g. {profile,
        ''' "Logging", "Slack"}.
        ''' </summary>
        Public Sub New(ByVal sProfilePath As String)
            MyBase.New(New String() {sProfilePath, "Logging"}, REGKEY_OPTIONS)
            _ProfilePath = sProfilePath
            file = New OptionsFile(New String() {_ProfilePath, "Logging", "File"})
            slack = New OptionsSlack(New String() {_ProfilePath, "Logging", "Slack"})
            teams = New OptionsTeams(New String() {_ProfilePath, "Logging", "Teams"})
            mysql = New OptionsMySQL(New String() {_ProfilePath, "Logging", "MySQL"})
        End Sub


        Public Class OptionsFile
            Inherits GenOptionsKey
            Public Property append_timestamp As Boolean
            Public Property log_path As String
            Public Property replace_log As Boolean

            Public Sub New(ByVal path As String())
                MyBase.New(path, REGKEY_OPTIONS)
            End Sub
        End Class

        Public Class OptionsMySQL
            Inherits GenOptionsKey
            Public Property use_mysql_db As Boolean
            Public Property server As String
            Public Property database As String
            Public Property username As String
            Public Property password As String
            Public Property port As String

            Public Property driver As String
            Public Sub New(ByVal path As String())
                MyBase.New(path, REGKEY_OPTIONS)
            End Sub
        End Class

        Public Class OptionsSlack
            Inherits GenOptionsKey
            Public Property bot_app_password As String
            Public Property bot_password As String
            Public Property recipients As String
            Public Property webhook_url As String
            Public Sub New(ByVal path As String())
                MyBase.New(path, REGKEY_OPTIONS)
            End Sub
        End Class

        Public Class OptionsTeams
            Inherits GenOptionsKey
            Public Property teams_webhook_url As String
            Public Sub New(ByVal path As String())
                MyBase.New(path, REGKEY_OPTIONS)
            End Sub
        End Class

    End Class

    Public Class OptionsCustoms
        Inherits GenOptionsKey
        Protected _ProfilePath As String

        Protected _enable_custom As Boolean
        Protected _custom_path As String = ""
        Protected _custom_properties As List(Of GenOptionsKey)
        Public Property custom_path() As String
            Get
                Return _custom_path
            End Get
            Set(ByVal Value As String)
                _custom_path = Value
            End Set
        End Property
        Public Property enable_custom() As Boolean
            Get
                Return _enable_custom
            End Get
            Set(ByVal Value As Boolean)
                _enable_custom = Value
            End Set
        End Property
        Public Property custom_properties As List(Of GenOptionsKey)
            Get
                Return _custom_properties
            End Get
            Set(ByVal value As List(Of GenOptionsKey))
                _custom_properties = value
            End Set
        End Property

        ''' <summary>
        ''' Reads "ext_&lt;name&gt;" under the profile's Custom key with "False" as default. Only a
        ''' trimmed, case-insensitive "TRUE" returns True. Any exception while reading also gives
        ''' False.
        ''' </summary>
        Public Function is_enabled(ByVal sExtensionName As String) As Boolean
            Try
                If CStr(clCommon.GetRegValue(New String() {_ProfilePath, "Custom"}, "ext_" & sExtensionName, "False")).Trim.ToUpper = "TRUE" Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        End Function
        Public Sub New(ByVal sProfilePath As String)
            MyBase.New(New String() {sProfilePath, "Custom"}, REGKEY_OPTIONS)
            ' VB runs this class's field initializers, such as _custom_path = "", only after
            ' MyBase.New returns, so values are loaded again here before they are used.
            LoadValues() 'again, over the field initializers
            _custom_properties = New List(Of GenOptionsKey)
            ' Must be set before getCustomOptions, which builds each module's key path from it.
            _ProfilePath = sProfilePath
            _custom_properties = New List(Of GenOptionsKey)
            getCustomOptions()
        End Sub

        ''' <summary>
        ''' Returns True when custom options are disabled, the path is empty or the folder is
        ''' missing. The first failing DLL stops the scan and returns False, and modules added
        ''' before it stay in the list.
        ''' </summary>
        Public Function getCustomOptions() As Boolean
            Dim file As String
            Dim assembly As Reflection.Assembly
            Dim objType As Type()
            Dim _clsAssembly As String
            If enable_custom And custom_path.Length > 0 Then
                Try
                    Dim directory_info As String = custom_path

                    If IO.Directory.Exists(directory_info) Then
                        For Each file In IO.Directory.GetFiles(directory_info, "*.dll")
                            Try
                                ' Uppercases the extracted name and cuts it at its last dot, so
                                ' "Pricing.Rules.dll" gives "PRICING.RULES". A name without a dot
                                ' makes Substring throw, which the catch turns into False.
                                _clsAssembly = clCommon.ExtractName(file).ToUpper.Substring(0, clCommon.ExtractName(file).LastIndexOf("."))
                                ' Only DLLs whose ext_<name> flag reads as true (default False)
                                ' are loaded. The rest are skipped without opening them.
                                If clCommon.GetRegValue(New String() {sProfile, "Custom"}, "ext_" & _clsAssembly, "False") Then
                                    assembly = Reflection.Assembly.LoadFrom(file)
                                    Dim sProductAttributes As Object() = DirectCast(assembly.GetCustomAttributes(GetType(System.Reflection.AssemblyProductAttribute), False), Object())
                                    ' The first AssemblyProductAttribute supplies the key name. If
                                    ' an assembly has no such attribute, indexing the empty array
                                    ' throws and the method returns False.
                                    Dim sCustomCodedName As String = DirectCast(sProductAttributes(0), System.Reflection.AssemblyProductAttribute).Product

                                    objType = assembly.GetTypes()
                                    For i As Integer = 0 To objType.Length - 1
                                        ' Matches on the simple type name in any namespace, so
                                        ' several RegistryOptions types in one DLL each add an
                                        ' entry. Each must accept (String(), REGKEY_OPTIONS) in
                                        ' its constructor and derive from GenOptionsKey, or the
                                        ' call or cast throws.
                                        If objType(i).Name = "RegistryOptions" Then
                                            Dim sClass As RalleBex.RegOptions.GenOptionsKey = DirectCast(Activator.CreateInstance(objType(i), New String() {_ProfilePath, "Custom", sCustomCodedName}, REGKEY_OPTIONS), RalleBex.RegOptions.GenOptionsKey)
                                            ' Setting OptionName to the product name is what lets
                                            ' getCustom find this module later.
                                            sClass.OptionName = sCustomCodedName
                                            Me._custom_properties.Add(sClass)
                                        End If
                                    Next
                                End If

                            Catch ex As Exception
                                Return False
                            End Try
                        Next
                    End If
                Catch ex As Exception
                    Return False
                End Try

            End If
            Return True
        End Function
    End Class

End Class
