Imports RalleBex.Common
Imports RalleBex.Tables
Imports RalleBex.Tables.CYMELIA

Namespace Tables.CYMELIA
''' <summary>
''' Stock locations from MYOB.Locations, keyed on LocationIdentification rather than LocationID.
''' Input and output are the same table.
''' </summary>
Public Class Location
    Inherits MYOB_Table

#Region "Data Variables"
    'http://developer.myob.com/api/file-api/locations/
    Protected _LocationID As String
    ''' <summary>
    ''' Kept as text rather than Boolean, so getLocations stores whatever the IsInactive column
    ''' holds in its string form, and callers must compare it as a string.
    ''' </summary>
    Protected _IsInactive As String
    ''' <summary>
    ''' Nullable, so "not known" stays apart from False; entries built by getLocations are left in
    ''' the not-known state.
    ''' </summary>
    Protected _CanBeSold As Boolean?

    ''' <summary>
    ''' The index field named in New, which GetRecords uses as its sort column, unlike LocationID.
    ''' </summary>
    Protected _LocationIdentification As String
    Protected _LocationName As String
    Protected _Street As String
    Protected _City As String
    Protected _State As String
    Protected _PostCode As String
    Protected _Country As String
    Protected _Contact As String
    Protected _ContactPhone As String
    Protected _Notes As String

#End Region

    ''' <summary>
    ''' Not the key used by this class; getLocations fills it straight from the LocationID column.
    ''' </summary>
    Public Property LocationID() As String
        Get
            Return _LocationID
        End Get
        Set(ByVal Value As String)
            _LocationID = Value
        End Set
    End Property
    Public Property IsInactive() As String
        Get
            Return _IsInactive
        End Get
        Set(ByVal Value As String)
            _IsInactive = Value
        End Set
    End Property
    Public Property CanBeSold() As Boolean?
        Get
            Return _CanBeSold
        End Get
        Set(ByVal Value As Boolean?)
            _CanBeSold = Value
        End Set
    End Property
    Public Property LocationIdentification() As String
        Get
            Return _LocationIdentification
        End Get
        Set(ByVal Value As String)
            _LocationIdentification = Value
        End Set
    End Property
    Public Property LocationName() As String
        Get
            Return _LocationName
        End Get
        Set(ByVal Value As String)
            _LocationName = Value
        End Set
    End Property
    Public Property Street() As String
        Get
            Return _Street
        End Get
        Set(ByVal Value As String)
            _Street = Value
        End Set
    End Property
    Public Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal Value As String)
            _City = Value
        End Set
    End Property
    Public Property State() As String
        Get
            Return _State
        End Get
        Set(ByVal Value As String)
            _State = Value
        End Set
    End Property
    Public Property PostCode() As String
        Get
            Return _PostCode
        End Get
        Set(ByVal Value As String)
            _PostCode = Value
        End Set
    End Property
    Public Property Country() As String
        Get
            Return _Country
        End Get
        Set(ByVal Value As String)
            _Country = Value
        End Set
    End Property
    Public Property Contact() As String
        Get
            Return _Contact
        End Get
        Set(ByVal Value As String)
            _Contact = Value
        End Set
    End Property
    Public Property ContactPhone() As String
        Get
            Return _ContactPhone
        End Get
        Set(ByVal Value As String)
            _ContactPhone = Value
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return _Notes
        End Get
        Set(ByVal Value As String)
            _Notes = Value
        End Set
    End Property


    ''' <summary>
    ''' The second argument makes LocationIdentification the index field, and the first and third
    ''' name one table, so reads and stores point at MYOB.Locations.
    ''' </summary>
    Public Sub New()
        MyBase.New("MYOB.Locations", _
                    "LocationIdentification", _
                    "MYOB.Locations")
    End Sub

    ''' <summary>
    ''' Overloads hides the base Load with this signature; RecordID goes through unchanged (0 when
    ''' omitted), while UserID is accepted but never used.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        ' Nothing is passed in place of any user, whatever the caller gave as UserID.
        MyBase.Load(RecordID, Nothing)
    End Sub

    ''' <summary>
    ''' This overload takes no arguments, so it returns every location, sorted by
    ''' LocationIdentification.
    ''' </summary>
    Public Function GetRecords() As ADODB.Recordset

        Dim strSQL As String

        ' The SQL is built only from the table and index names held by the base, so no caller
        ' value reaches it; with the names from New it reads every column of MYOB.Locations.
        strSQL = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"
        Return GetRecordset(strSQL, "")

    End Function

    ''' <summary>
    ''' Builds a light list that fills only LocationID, LocationName and IsInactive. Every other
    ''' property of each entry stays Nothing, and CanBeSold has no value.
    ''' </summary>
    Public Overridable Function getLocations(ByVal oLocationParams As GEParams) As List(Of Location)
        ' Any failure while reading the rows ends here, so the caller gets Nothing rather than a
        ' partial list.
        Try

            Dim lstLocations As New List(Of Location)

            Dim rsLocation As ADODB.Recordset = GetRecords()

            ' Rows arrive in GetRecords order, so the list is sorted by LocationIdentification,
            ' not by LocationID.
            While Not rsLocation.EOF
                ' A database null in any of these three columns cannot convert to String. The
                ' exception ends the loop and the whole list is lost.
                lstLocations.Add(New Location With {.LocationID = rsLocation.Fields("LocationID").Value, _
                                                    .LocationName = rsLocation.Fields("LocationName").Value, _
                                                    .IsInactive = rsLocation.Fields("IsInactive").Value})

                ' Without this step EOF never turns true and the loop would add the same row
                ' forever.
                rsLocation.MoveNext()
            End While

            ' An empty table gives an empty list, which differs from the Nothing returned after an
            ' error.
            Return lstLocations
        Catch ex As Exception
            ' The method name comes from reflection at run time, so the log names getLocations
            ' even if the call came through a subclass override that reached this code.
            __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            ' Callers must test for Nothing before using the result, since this path returns no
            ' list at all.
            Return Nothing
        End Try
    End Function

End Class
End Namespace
