' Wraps the generated NetSuite SOAP client so that each search, read, write and lookup goes
' through a Run method. When the connection is set up for token-based authentication, that method
' first attaches a fresh token passport. The authentication mode is read once from the registry
' profile and cached in _IsTokenBased. NetsuiteConnectionOptions must be assigned before any Run
' call in token-based mode, because every passport is built from it. The logout call skips the
' passport step and invokes the SOAP operation directly.
Imports System.Web.Services.Protocols
Imports RalleBex.com.netsuite.webservices
Imports RalleBex.RegOptions

#Region " Wrapper for Web Service NetSuiteService "

''' <summary>
''' This class extends NetSuiteService and manages the session
''' </summary>
Public Class clsUSNetsuiteService
    Inherits com.netsuite.webservices.NetSuiteService
    Public Sub New()
        Call MyBase.New()
    End Sub

    ''' <summary>
    ''' Nullable so that "not yet read" can be told apart from False. It stays unset when the
    ''' registry value matches neither known mode, so the next IsTokenBased access reads the
    ''' registry again.
    ''' </summary>
    Protected _IsTokenBased As Boolean?

    Public ReadOnly Property IsTokenBased As Boolean
        Get
            If IsNothing(_IsTokenBased) Then
                Dim sProfileLocation As String() = {PROFILE, "Accounting", "Netsuite", "Connection"}

                ' Lower-cased here and on both comparisons below, so a registry value in any
                ' casing matches.
                Dim authtype As String = clCommon.GetRegValue(sProfileLocation, "auth_type", "Token Based").ToString.ToLower

                If authtype = "Username/Password".ToLower Then
                    _IsTokenBased = False
                ElseIf authtype = "Token Based".ToLower Then
                    _IsTokenBased = True
                End If
            End If
            Return _IsTokenBased
        End Get

    End Property

    ''' <summary>
    ''' Source for the token passport in every Run method; it is needed only when IsTokenBased is
    ''' True.
    ''' </summary>
    Public NetsuiteConnectionOptions As clsApplicationOptions.AccountingOptions.AccountingOptionsNetsuiteConnection




    ''' <remarks/>
    Public Overloads Function logout() As <System.Xml.Serialization.XmlElementAttribute("sessionResponse")> SessionResponse
        ' New Object(-1) {} is a zero-length argument array because logout takes no parameters;
        ' the first element of the returned array holds the SessionResponse.
        Return CType(Me.Invoke("logout", New Object(-1) {})(0), SessionResponse)
    End Function

    Public Overloads Function RunSearch(ByVal clSearchRecord As SearchRecord) As SearchResult
        If IsTokenBased Then
            ' The passport is rebuilt on every call instead of being reused from the previous
            ' request, and the same pattern repeats in each Run method below.
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If
        Return MyBase.search(clSearchRecord)
    End Function

    Public Overloads Function RunSearchMoreWithId(ByVal searchID As String, ByVal pageIndex As Integer) As SearchResult

        If IsTokenBased Then
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If
        Return MyBase.searchMoreWithId(searchID, pageIndex)
    End Function
    ''' <remarks/>
    Public Overloads Function RunGet(ByRef clBaseRef As BaseRef) As ReadResponse
        If IsTokenBased Then
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If
        ' clBaseRef is declared ByRef but is passed straight through and never reassigned here.
        Return MyBase.get(clBaseRef)
    End Function

    ''' <remarks/>
    Public Overloads Function RunGetList(ByRef clBaseRef() As BaseRef) As ReadResponseList
        If IsTokenBased Then
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If
        Return MyBase.getList(clBaseRef)
    End Function
    ''' <remarks/>
    Public Overloads Function RunUpdate(ByVal clRecord As Record) As WriteResponse
        If IsTokenBased Then
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If
        Return MyBase.update(clRecord)
    End Function
    Public Overloads Function RunGetSelectValue(ByVal fieldDescription As GetSelectValueFieldDescription, ByVal pageIndex As Integer) As GetSelectValueResult
        If IsTokenBased Then
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If

        Return MyBase.getSelectValue(fieldDescription, pageIndex)
    End Function
    ''' <remarks/>
    Public Overloads Function RunAdd(ByVal clRecord As Record) As WriteResponse
        If IsTokenBased Then
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If
        Return MyBase.add(clRecord)
    End Function

    Public Overloads Function RunGetSavedSearch(ByVal clRecord As GetSavedSearchRecord) As GetSavedSearchResult
        If IsTokenBased Then
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If
        Return MyBase.getSavedSearch(clRecord)
    End Function
    Public Overloads Function RunAttach(ByVal clattachReference As AttachReference) As WriteResponse
        If IsTokenBased Then
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If
        Return MyBase.attach(clattachReference)
    End Function
    Public Overloads Function RunInitialize(ByVal clInitializeRecord As InitializeRecord) As ReadResponse
        If IsTokenBased Then
            Me.tokenPassport = modNetsuiteToken.CreateNSTokenPassport(NetsuiteConnectionOptions)
        End If
        Return MyBase.initialize(clInitializeRecord)
    End Function
End Class

#End Region
