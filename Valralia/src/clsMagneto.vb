' Holds the Magento 1 API session and a simple category lookup. clsMagneto.Connect reads the API
' and HTTP credentials from the shared options, logs in and keeps the returned session ID;
' DisConnect ends that session, so the two calls are meant to be paired around each run. Failures
' in either call are recorded in the instance's error log rather than thrown. WebCategoryList maps
' category IDs to names and supports reverse lookup by name, while CategoryObject mirrors one node
' of a category tree with its children.
Imports System
Imports System.Collections.Generic


''' <summary>
''' Plain data holder for one category node; children nests further nodes, giving a tree of any
''' depth.
''' </summary>
Public Class CategoryObject
    Public is_active As String
    Public name As String
    Public children As CategoryObject()
    Public category_id As String
    Public level As String
    Public parent_id As String
    Public position As String
End Class

Public Class clsMagneto
    ''' <summary>
    ''' Category cache owned by this connection object, filled and queried by callers through
    ''' WebCategoryList.
    ''' </summary>
    Public CategoryList As New WebCategoryList
    Private _sessionId As String
    Private _apiUrl As String = ""
    Private _apiUser As String = ""
    Private _apiPass As String = ""
    Private _httpUsername As String = ""
    Private _httpPassword As String = ""
    ''' <summary>
    ''' Collects errors from Connect and DisConnect; exposed through LogErrors so callers can read
    ''' them after a failed call.
    ''' </summary>
    Private _LogErrors As New RalleBex.clsErrorLogging

    Public ReadOnly Property SessionID()
        Get
            Return _sessionId
        End Get
    End Property

    Public ReadOnly Property ApiUsername()
        Get
            Return _apiUser
        End Get
    End Property

    Public ReadOnly Property ApiURL()
        Get
            Return _apiUrl
        End Get
    End Property

    Public ReadOnly Property LogErrors As RalleBex.clsErrorLogging
        Get
            Return _LogErrors
        End Get
    End Property


    'FOR EVERY RUN OF VALRALIA OR FOR EVERY OPEN OF VALRALIA CONNECTION SHOULD BE CREATED AT TJE START OF CODE AND ENDED AT THE END OF CODE.
    Public Function Connect() As Boolean
        ' Credentials are re-read from the options on every Connect, so changed settings take
        ' effect at the next connection.
        _apiUrl = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.api_url
        _apiUser = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.api_username
        _apiPass = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.api_password
        _httpUsername = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.http_username
        _httpPassword = VALRALIA_OPTIONS.ShoppingCart.Magento1.GetConnectionOpt.http_password


        Try
            _sessionId = UnifiedShoppingCarts.Magento.V1.mg_connection.Login(_apiUrl, _apiUser, _apiPass, _httpUsername, _httpPassword)

            ' The login call signals refusal with the text "false", compared case-insensitively;
            ' any other value is taken as the session ID. A Nothing result throws here and is
            ' logged by the catch below.
            If _sessionId.ToUpper <> "FALSE" Then
                Return True
            Else
                _LogErrors.AddGenericError(Nothing,
                                      Me.GetType.Name,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name,
                                      RalleBex.ErrorSeverity.Err,
                                      "Unable to connect to Magento",
                                      "")
                Return False
            End If
        Catch ex As Exception
            _LogErrors.AddGenericError(ex,
                                      Me.GetType.Name,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name,
                                      RalleBex.ErrorSeverity.Err,
                                      "Unhandled Error",
                                      "")
            Return False
        End Try

    End Function

    'FOR EVERY RUN OF VALRALIA.  TO RELEASE SERVER RESOURCES
    Public Function DisConnect() As Boolean
        Try
            ' Without a session ID EndSession is skipped and the function returns its default
            ' False.
            If _sessionId IsNot Nothing Then
                Return UnifiedShoppingCarts.Magento.V1.mg_connection.EndSession(_apiUrl, _sessionId)
            End If
        Catch ex As Exception
            _LogErrors.AddGenericError(ex,
                                      Me.GetType.Name,
                                      System.Reflection.MethodBase.GetCurrentMethod().Name,
                                      RalleBex.ErrorSeverity.Err,
                                      "Unhandled Error",
                                      "")
            Return False
        End Try

    End Function

End Class

Public Class WebCategoryList
    ''' <summary>
    ''' Keyed by the category ID as text, with the category name as value.
    ''' </summary>
    Public Categories As New Dictionary(Of String, String)

    Public Function GetCategoryID(ByVal CategoryName As String)

        ' Linear search by name; the first match in enumeration order wins, and a name found
        ' nowhere returns 0 rather than a key string.
        For Each kvpCategory As KeyValuePair(Of String, String) In Categories
            If kvpCategory.Value = CategoryName Then
                Return kvpCategory.Key
            End If
        Next

        Return 0
    End Function

    Public Sub AddItem(ByVal ID As Integer, ByVal Name As String)
        Try
            ' The Integer ID becomes a string key; adding a duplicate ID throws and the exception
            ' is swallowed, so the name first added for an ID is kept.
            Categories.Add(ID, Name)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub Clear()
        Categories.Clear()
    End Sub

End Class
