''' <summary>
''' Purchase receipt row in the prefixed us_purchase_receive table, keyed on id.
''' </summary>
Public Class clsPurchase_Receive
    Inherits RalleBex.Tables.MYSQL_Table

    ''' <summary>
    ''' Each Protected field backs the public property of the same name. The key is held as text
    ''' here, while GetRecordID converts the stored id with CInt.
    ''' </summary>
    Protected _id As String
    Protected _purchase_id As String
    Protected _receipt_number As String
    Protected _purchasenumber As String
    Protected _supplier_inv_no As String
    Protected _supplier_name As String

    ''' <summary>
    ''' Both dates stay Nothing until set, and Store fails on either one being empty.
    ''' </summary>
    Protected _purchase_date As Nullable(Of Date)
    Protected _receive_date As Nullable(Of Date)
    ''' <summary>
    ''' This field is an Integer behind a String property, so it starts at 0 and reads back as "0"
    ''' until it is set.
    ''' </summary>
    Protected _receipt_external_id As Integer
    Protected _receipt_no As String
    Protected _shipping_method As String
    ''' <summary>
    ''' The integer counters and flags below default to 0 when no value is loaded or set.
    ''' </summary>
    Protected _purchase_status As Integer
    Protected _total_products As Integer
    Protected _total_tracked_products As Integer
    Protected _total_recorded_serials As Integer
    Protected _ignore_incomplete As Integer

    Public Property id As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property
    Public Property purchase_id As String
        Get
            Return _purchase_id
        End Get
        Set(ByVal Value As String)
            _purchase_id = Value
        End Set
    End Property

    Public Property receipt_number As String
        Get
            Return _receipt_number
        End Get
        Set(ByVal Value As String)
            _receipt_number = Value
        End Set
    End Property
    Public Property purchasenumber As String
        Get
            Return _purchasenumber
        End Get
        Set(ByVal Value As String)
            _purchasenumber = Value
        End Set
    End Property
    Public Property supplier_inv_no As String
        Get
            Return _supplier_inv_no
        End Get
        Set(ByVal Value As String)
            _supplier_inv_no = Value
        End Set
    End Property

    Public Property supplier_name As String
        Get
            Return _supplier_name
        End Get
        Set(ByVal Value As String)
            _supplier_name = Value
        End Set
    End Property

    Public Property purchase_date As Nullable(Of Date)
        Get
            Return _purchase_date
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _purchase_date = Value
        End Set
    End Property

    Public Property receive_date As Nullable(Of Date)
        Get
            Return _receive_date
        End Get
        Set(ByVal Value As Nullable(Of Date))
            _receive_date = Value
        End Set
    End Property


    ''' <summary>
    ''' CInt throws on empty or non-numeric text. An unset value reads back as "0".
    ''' </summary>
    Public Property receipt_external_id As String
        Get
            Return CStr(_receipt_external_id)
        End Get
        Set(ByVal Value As String)
            ' CInt rounds numeric text to the nearest even integer on a tie, so "2.5" is stored as
            ' 2 and "3.5" as 4.
            _receipt_external_id = CInt(Value)
        End Set
    End Property

    Public Property receipt_no As String
        Get
            Return _receipt_no
        End Get
        Set(ByVal Value As String)
            _receipt_no = Value
        End Set
    End Property

    Public Property purchase_status As Integer
        Get
            Return _purchase_status
        End Get
        Set(ByVal Value As Integer)
            _purchase_status = Value
        End Set
    End Property

    Public Property total_tracked_products As Integer
        Get
            Return _total_tracked_products
        End Get
        Set(ByVal Value As Integer)
            _total_tracked_products = Value
        End Set
    End Property

    Public Property total_products As Integer
        Get
            Return _total_products
        End Get
        Set(ByVal Value As Integer)
            _total_products = Value
        End Set
    End Property

    Public Property total_recorded_serials As Integer
        Get
            Return _total_recorded_serials
        End Get
        Set(ByVal Value As Integer)
            _total_recorded_serials = Value
        End Set
    End Property

    Public Property ignore_incomplete As Integer
        Get
            Return _ignore_incomplete
        End Get
        Set(ByVal Value As Integer)
            _ignore_incomplete = Value
        End Set
    End Property
    Public Sub New()

        ' Input and output are the same prefixed table with index field id, so loads and saves
        ' address one table. The prefix comes from the shop's connection options.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_purchase_receive", "id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_purchase_receive", Nothing)

    End Sub

    ''' <summary>
    ''' UserID is not used; the base always receives Nothing.
    ''' </summary>
    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        ' RecordID is passed on as a Double. The default 0 is handed to the base unchanged.
        MyBase.Load(RecordID, Nothing)
    End Sub

    Public Function GetRecords() As ADODB.Recordset

        Dim SQL As String
        ' The table and index names go through SafeName. Every row is returned in id order with no
        ' filter.
        SQL = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " ORDER BY " & SafeName(_INDEX_FIELD) & ";"
        Return GetRecordset(SQL, "")

    End Function

    ''' <summary>
    ''' Looks up by purchase_id when it is above 0, else by purchasenumber. With neither, it returns
    ''' 0 without querying. Only the first matching row is read, and 0 also stands for no match or
    ''' any error.
    ''' </summary>
    Public Function GetRecordID(Optional ByVal iPurchaseID As Integer = 0, Optional ByVal sPurchaseNumber As String = "") As Integer

        Dim SQL As String
        Dim RS As ADODB.Recordset

        Try

            ' If both arguments are given, purchase_id wins and sPurchaseNumber is ignored.
            If iPurchaseID > 0 Then
                ' purchase_id is compared as quoted text, e.g. '42'.
                SQL = "SELECT id FROM " & Me.SafeName(Me._INPUT_TABLE) & " WHERE purchase_id = '" & iPurchaseID.ToString() & "';"
            ElseIf sPurchaseNumber <> "" Then
                ' The number is passed through clCommon.MYSQLText before it is placed inside the
                ' quotes. The column name is written with backticks instead of SafeName.
                SQL = "SELECT id FROM " & Me.SafeName(Me._INPUT_TABLE) & " WHERE `purchasenumber` = '" & clCommon.MYSQLText(sPurchaseNumber) & "';"
            Else
                Return 0
            End If

            RS = GetRecordset(SQL, "")

            If RS.EOF = False Then
                ' A null or non-numeric id makes CInt throw, and the catch turns that into 0, the
                ' same result as no match.
                Return CInt(RS.Fields("id").Value)
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        Finally
            ' Finally also runs after the early Return 0, when RS was never assigned and is still
            ' Nothing. That is why the Nothing check comes before the State check.
            If RS IsNot Nothing AndAlso RS.State = ADODB.ObjectStateEnum.adStateOpen Then
                ' The id has already been converted by the time this runs, so closing the
                ' recordset does not affect the returned value.
                RS.Close()
            End If
        End Try

    End Function


    ''' <summary>
    ''' Both dates must have values. Value on an empty Nullable throws InvalidOperationException,
    ''' which is caught and returns False before anything is stored.
    ''' </summary>
    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SkipLogging As Boolean = False) As Boolean
        Try
            ' Each date is formatted by clCommon.MYSQLDate and parsed back with CDate, so the
            ' stored value is whatever that text parses to. purchase_date is rewritten first, so
            ' if receive_date is empty this field has already changed even though Store returns
            ' False.
            _purchase_date = CDate(clCommon.MYSQLDate(_purchase_date.Value))
            _receive_date = CDate(clCommon.MYSQLDate(_receive_date.Value))
            ' SkipLogging is not passed on; the base always receives False.
            Return MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, False)
        Catch ex As Exception
            ' An exception from the base Store also ends here, so False cannot tell a missing date
            ' from a failed save.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Substring match, so "123" also finds "A1234". The join yields one row per matching serial,
    ''' so a receipt can appear more than once. It returns Nothing on error.
    ''' </summary>
    Public Function SearchBySerial(ByVal sSerialNumber As String) As ADODB.Recordset
        Dim RS As ADODB.Recordset
        Dim SQL As String

        Try

            ' Each receipt is joined to the prefixed us_purchase_serial table on purchase_id =
            ' purchaseid. The serial table's purchaseid column is returned alongside every receipt
            ' column.
            SQL = "SELECT Receive.*, purchaseid FROM " & Me.SafeName(Me._INPUT_TABLE) & " AS Receive " &
                       " JOIN " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_purchase_serial" & " AS SerialTable ON " &
                       "Receive.purchase_id = SerialTable.purchaseid " &
                       " WHERE serial_no LIKE '%" & clCommon.MYSQLText(sSerialNumber) & "%' " &
                       " ORDER BY " & Me.SafeName(Me._INDEX_FIELD) & ";"

            ' The recordset is not closed here, so the caller owns it and must close it.
            RS = GetRecordset(SQL, "")

            Return RS

        Catch ex As Exception
            ' A caller can tell an error (Nothing) from a search with no hits (an empty recordset
            ' at EOF).
            Return Nothing
        End Try
    End Function

    Public Function CachePurchase(Optional ByVal sPurchaseNumber As String = "", Optional ByVal iPurchaseID As Integer = 0) As Boolean

        Return False

    End Function

End Class
