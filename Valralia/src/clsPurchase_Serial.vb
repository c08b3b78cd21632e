' Maps one row of the prefixed us_purchase_serial table, a serial number recorded against a
' purchase line, and adds queries over the whole table. Store first calls GetRecordID to find a
' row with the same purchase, line, line number and line offset, so a record with no id takes that
' row's id before the base class saves it. GetSKUBySerial, GetExtraBySerial and getBinNumber each
' fill a per-instance cache from one query and answer later calls from memory. SetExternalIDs and
' SetBinExternalIDs update many rows with one multi-row INSERT ... ON DUPLICATE KEY UPDATE keyed
' on id. CheckOrphans and RemoveOrphans find or delete serials whose purchase is absent from
' us_purchase_receive.
Imports RalleBex
Public Class clsPurchase_Serial
    Inherits RalleBex.Tables.MYSQL_Table

#Region "Fields"
    ''' <summary>
    ''' Declared as String, while the id property reads and writes it as an Integer, so each access
    ''' converts between the two.
    ''' </summary>
    Protected _id As String
    Protected _typeid As Integer
    Protected _purchaseid As Integer
    Protected _lineid As Integer
    Protected _myob_linenumber As Integer
    Protected _line_offset_id As Integer
    Protected _bin_external_id As Integer
    Protected _bin_number As String
    Protected _sku As String
    Protected _description As String
    Protected _serial_no As String
    Protected _full_serial_no As String
    Protected _external_id As Integer
    Protected _extra_info As String


#End Region

#Region " Creation / Destruction "

    Public Sub New()
        ' The same prefixed table is passed as both input and output table, with id as the key
        ' field. The prefix is read from the connection options at construction, so those options
        ' must be set before an instance is created.
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_purchase_serial", "id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_purchase_serial")
    End Sub

#End Region

    ''' <summary>
    ''' UserID is accepted but never used; only RecordID reaches the base Load.
    ''' </summary>
    Public Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
        MyBase.Load(RecordID)
    End Sub

#Region "Properties"

    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

    Public Property typeid() As Integer
        Get
            Return _typeid
        End Get
        Set(ByVal Value As Integer)
            _typeid = Value
        End Set
    End Property

    Public Property purchaseid() As Integer
        Get
            Return _purchaseid
        End Get
        Set(ByVal Value As Integer)
            _purchaseid = Value
        End Set
    End Property

    Public Property lineid() As Integer
        Get
            Return _lineid
        End Get
        Set(ByVal Value As Integer)
            _lineid = Value
        End Set
    End Property

    Public Property myob_linenumber() As Integer
        Get
            Return _myob_linenumber
        End Get
        Set(ByVal Value As Integer)
            _myob_linenumber = Value
        End Set
    End Property

    Public Property line_offset_id() As Integer
        Get
            Return _line_offset_id
        End Get
        Set(ByVal Value As Integer)
            _line_offset_id = Value
        End Set
    End Property

    Public Property bin_external_id() As Integer
        Get
            Return _bin_external_id
        End Get
        Set(ByVal Value As Integer)
            _bin_external_id = Value
        End Set
    End Property

    Public Property bin_number() As String
        Get
            Return _bin_number
        End Get
        Set(ByVal Value As String)
            _bin_number = Value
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

    Public Property description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
        End Set
    End Property

    Public Property serial_no() As String
        Get
            Return _serial_no
        End Get
        Set(ByVal Value As String)
            _serial_no = Value
        End Set
    End Property

    Public Property full_serial_no() As String
        Get
            Return _full_serial_no
        End Get
        Set(ByVal Value As String)
            _full_serial_no = Value
        End Set
    End Property

    Public Property external_id() As Integer
        Get
            Return _external_id
        End Get
        Set(ByVal Value As Integer)
            _external_id = Value
        End Set
    End Property

    Public Property extra_info() As String
        Get
            Return _extra_info
        End Get
        Set(ByVal Value As String)
            _extra_info = Value
        End Set
    End Property

#End Region

    Public Function GetRecords() As ADODB.Recordset
        Dim strSQL As String
        strSQL = "SELECT * FROM " & SafeName(Me._INPUT_TABLE) &
            " ORDER BY " & SafeName(Me._INDEX_FIELD) & ";"

        Return Me.GetRecordset(strSQL)
    End Function

    ''' <summary>
    ''' Returns the id of the row matching all four line keys, or 0 when a key is zero, nothing
    ''' matches or the query throws. The caller cannot tell these cases apart.
    ''' </summary>
    Public Function GetRecordID(ByVal ipurchaseid As Double, ByVal ilineid As Double, ByVal imyob_linenumber As Double, ByVal iline_offset_id As Double) As Double
        Try

            Dim strSQL As String = ""
            If (ipurchaseid * ilineid * imyob_linenumber * iline_offset_id > 0) Then
                ' The numbers are quoted as text. MySQL converts them when comparing with the
                ' columns, and a whole Double such as 12 prints as "12".
                strSQL = "SELECT id FROM " & SafeName(Me._INPUT_TABLE) &
                            " WHERE purchaseid = '" & ipurchaseid.ToString &
                            "' " &
                            " AND lineid = '" & ilineid.ToString &
                            "' " &
                            " AND myob_linenumber 	 = '" & imyob_linenumber.ToString &
                            "' " &
                            " AND line_offset_id = '" & iline_offset_id.ToString &
                            "';"
            Else
                Return 0
            End If

            Dim dt As DataTable = Me.GetDataTable(strSQL)
            ' A non-zero row count converts to True. The id is read as text and converted to
            ' Double by the function's return type.
            If dt.Rows.Count Then
                Return dt.Rows(0)("id").ToString
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Overrides Function Store(Optional ByVal bolUpdateDuplicates As Boolean = False, Optional ByVal SpecifiedKeyValue As String = "", Optional ByVal SaveParent As Boolean = False) As Boolean
        Try
            Dim bolLookForDupes As Boolean = False
            ' _id stays Nothing until something assigns it, and that counts as an unsaved record.
            If IsNothing(_id) Then
                bolLookForDupes = True
            Else
                ' An id of zero or less also counts as unsaved, so the lookup by line keys runs.
                bolLookForDupes = (_id <= 0)
            End If
            If bolLookForDupes Then
                ' When no row matches, _id becomes 0. Otherwise the base Store receives the id of
                ' the existing row with the same four keys.
                _id = GetRecordID(_purchaseid, _lineid, _myob_linenumber, _line_offset_id)
            End If
            Return MyBase.Store(bolUpdateDuplicates, SpecifiedKeyValue, SaveParent)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function CheckOrphans() As String
        Try

            Dim sMessage As String = ""
            ' A serial counts as an orphan when its purchaseid matches no purchase_id in
            ' us_purchase_receive. If any purchase_id there is NULL, NOT IN matches nothing and no
            ' orphans are reported.
            Dim strSQL As String = "SELECT * FROM " & _INPUT_TABLE &
                        " WHERE purchaseid NOT IN (SELECT purchase_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_purchase_receive);"

            Dim dt As DataTable = Me.GetDataTable(strSQL)
            If dt.Rows.Count > 0 Then
                sMessage = "The following " & dt.Rows.Count & " item serials are orphans and are not connected to a valid purchase receive:"
                For Each dr As DataRow In dt.Rows
                    ' Each line reads "sku - serial [id/purchaseid]", for example "ABC - 123
                    ' [45/7]".
                    sMessage = sMessage & vbCrLf & dr("sku").ToString & " - " & dr("serial_no") & " [" & dr("id") & "/" & dr("purchaseid") & "]"
                Next
                Return sMessage
            Else
                Return ""
            End If

        Catch ex As Exception
            ' Errors come back as message text, and an empty string means no orphans were found.
            Return "Unhandled error checking orphans, " & vbCrLf & ex.Message
        End Try
    End Function

    Public Function RemoveOrphans(Optional ByVal sValidIDs As String = "") As Boolean
        Try
            Dim strSQL As String = ""
            Dim bRet As Boolean
            ' With no list, orphans are deleted across the whole table. With a list, the delete is
            ' limited to the purchase in this instance's purchaseid property.
            If sValidIDs = "" Then
                strSQL = "DELETE FROM " & SafeName(Me._OUTPUT_TABLE) & " WHERE purchaseid NOT IN (SELECT purchase_id FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_purchase_receive);"
            Else
                ' Only digits, commas and spaces are accepted. "3, 7,12" passes, but "3;x" returns
                ' False without deleting anything.
                If Not System.Text.RegularExpressions.Regex.IsMatch(sValidIDs, "^[0-9, ]+$") Then Return False
                ' The purchaseid property must be set first. With purchaseid 7 and "3,5", every
                ' row of purchase 7 except ids 3 and 5 is deleted.
                strSQL = "DELETE FROM " & SafeName(Me._OUTPUT_TABLE) & " WHERE purchaseid = " & purchaseid & " AND id NOT IN (" & sValidIDs & ");"
            End If
            bRet = ExecuteSQL(strSQL)
            Return bRet
        Catch ex As Exception
            ' Besides returning False, the error is shown to the user in a message box.
            MsgBox("Unhandled error in remove orphans, " & ex.Message)
            Return False
        End Try
    End Function

    Public Function ResetPurchaseItems(ByVal iPurchaseID As Integer, Optional ByVal sSKU As String = "") As Boolean
        ' An exception falls through the empty Catch, and the function returns Boolean's default
        ' value, False.
        Try
            If sSKU <> "" Then
                ' sSKU is rewritten in place into an extra AND clause, with backslashes and single
                ' quotes doubled inside the literal.
                sSKU = " AND `sku` = '" & sSKU.Replace("\", "\\").Replace("'", "''") & "' "
            End If
            ' An id of zero or less returns False without deleting. With no SKU, every serial of
            ' the purchase is deleted.
            If iPurchaseID > 0 Then
                Dim bRet As Boolean
                Dim strSQL As String = "DELETE FROM " & SafeName(Me._OUTPUT_TABLE) & " WHERE purchaseid = '" & iPurchaseID & "' " & sSKU & " ;"
                bRet = ExecuteSQL(strSQL)
                Return bRet
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Both caches live on the instance and map a serial to its sku: one keyed by serial_no, the
    ''' other by full_serial_no. NameValueCollection keys ignore case by default. Adding an existing
    ''' key appends the value, so a serial stored under two SKUs reads back as "SKU1,SKU2".
    ''' </summary>
    Protected nvCurrentSerials As Collections.Specialized.NameValueCollection
    Protected nvCurrentFullSerials As Collections.Specialized.NameValueCollection
    Public Function GetSKUBySerial(ByVal sSerialNumber As String, ByVal bResetCache As Boolean) As String
        Try
            Dim sSQL As String = ""
            ' An empty serial returns at once, without building the cache.
            If sSerialNumber = "" Then
                Return ""
            End If
            ' The cache is loaded once and reused until bResetCache is True, so rows added after
            ' loading are not seen until a reset.
            If bResetCache Or nvCurrentSerials Is Nothing Then
                nvCurrentSerials = New Collections.Specialized.NameValueCollection
                nvCurrentFullSerials = New Collections.Specialized.NameValueCollection
                sSQL = "SELECT serial_no, full_serial_no, sku FROM " & SafeName(_INPUT_TABLE) & " ORDER BY serial_no;"
                Dim dt As DataTable = GetDataTable(sSQL)
                For Each row As DataRow In dt.Rows
                    ' A row that fails to add is skipped, and loading continues.
                    Try
                        nvCurrentSerials.Add(row("serial_no").ToString, row("sku").ToString)
                        nvCurrentFullSerials.Add(row("full_serial_no").ToString, row("sku").ToString)
                    Catch ex As Exception
                    End Try
                    ' Lets the message loop run during a long load.
                    Application.DoEvents()
                Next
            End If
            ' serial_no is checked before full_serial_no. A serial found in neither cache gives an
            ' empty string.
            Dim sRet As String = nvCurrentSerials.Item(sSerialNumber)
            If Not sRet Is Nothing Then Return sRet
            sRet = nvCurrentFullSerials.Item(sSerialNumber)
            If Not sRet Is Nothing Then Return sRet
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Maps serial_no to extra_info, with the same load-once and append-on-duplicate behaviour as
    ''' the sku caches.
    ''' </summary>
    Protected nvCurrentSerialExtras As Collections.Specialized.NameValueCollection
    Public Function GetExtraBySerial(ByVal sSerialNumber As String, ByVal bResetCache As Boolean) As String
        Try
            If sSerialNumber = "" Then
                Return ""
            End If
            If bResetCache Or nvCurrentSerialExtras Is Nothing Then
                nvCurrentSerialExtras = New Collections.Specialized.NameValueCollection
                ' Only rows with non-empty extra_info are loaded, so any other serial returns an
                ' empty string.
                Dim sSQL As String = "SELECT serial_no, extra_info FROM " & SafeName(_INPUT_TABLE) & " WHERE extra_info <> '' ORDER BY serial_no;"
                Dim dt As DataTable = GetDataTable(sSQL)
                For Each row As DataRow In dt.Rows
                    Try
                        nvCurrentSerialExtras.Add(row("serial_no").ToString, row("extra_info").ToString)
                    Catch ex As Exception
                    End Try
                    Application.DoEvents()
                Next
            End If
            Dim sRet As String = nvCurrentSerialExtras.Item(sSerialNumber)
            If Not sRet Is Nothing Then Return sRet
            Return ""
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Public Function GetUnassignedSerials() As DataTable
        Try
            ' Picks rows that have an external_id but no bin (bin_external_id 0), at most 100 per
            ' call, sorted by serial. Returns Nothing on error.
            Dim strSQL As String = "SELECT DISTINCT s.*  FROM " & VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "us_purchase_serial as s  WHERE bin_external_id = 0 and external_id > 0 ORDER BY serial_no " & _
            "LIMIT 0, 100"
            Return GetDataTable(strSQL)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the id of the first row matching serial and sku, or 0 when none matches, no table
    ''' comes back or the query throws.
    ''' </summary>
    Public Function GetIDBySerialSku(ByVal sSerial As String, ByVal sSKU As String) As Integer
        Try
            Dim strSQL As String = "SELECT id FROM " & SafeName(_INPUT_TABLE) & " " &
                 " WHERE serial_no = '" & clCommon.MakeSKUSafe(sSerial) & "' " &
                 " AND sku = '" & clCommon.MakeSKUSafe(sSKU) & "' " &
                 "LIMIT 0, 1"
            Dim dt As DataTable = GetDataTable(strSQL)
            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    ' The id column is converted to Integer by the return type.
                    Return dt.Rows(0)("id")
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Narrows the match of GetIDBySerialSku to one purchase and one typeid.
    ''' </summary>
    Public Function GetIDByPurchaseSerialSku(ByVal iTypeID As Integer, ByVal ipurchaseID As Integer, ByVal sSerial As String, ByVal sSKU As String) As Integer
        Try
            Dim strSQL As String = "SELECT id FROM " & SafeName(_INPUT_TABLE) & " " &
                 " WHERE purchaseid = " & ipurchaseID &
                 " AND typeid = " & iTypeID &
                 " AND serial_no = '" & clCommon.MakeSKUSafe(sSerial) & "' " &
                 " AND sku = '" & clCommon.MakeSKUSafe(sSKU) & "' " &
                 "LIMIT 0, 1"
            Dim dt As DataTable = GetDataTable(strSQL)
            If Not IsNothing(dt) Then
                If dt.Rows.Count > 0 Then
                    Return dt.Rows(0)("id")
                Else
                    Return 0
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Matches on full_serial_no, not serial_no, and every row with that full serial receives the
    ''' external id.
    ''' </summary>
    Public Function SetExternalID(ByVal sSerialNumber As String, ByVal iExternalID As Integer) As Boolean
        Try
            Dim strSQL As String = "UPDATE " & SafeName(_OUTPUT_TABLE) & " " &
                " SET external_id = " & iExternalID &
                " WHERE full_serial_no = '" & clCommon.MakeSKUSafe(sSerialNumber) & "';"
            Return ExecuteSQL(strSQL)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The incoming dictionary is keyed "SERIAL:sku", with the serial in upper case and the sku as
    ''' stored. Its values are external ids. It returns a map from external id to row id for the
    ''' rows updated.
    ''' </summary>
    Public Function SetExternalIDs(ByVal disSerialIDS As Generic.Dictionary(Of String, String)) As Generic.Dictionary(Of Integer, Integer)
        Try
            Dim diOurSerialIDS As New Generic.Dictionary(Of String, Integer)
            Dim dicExternalSerialID As New Generic.Dictionary(Of Integer, Integer)

            Dim sSQL As String = ""

            sSQL = "SELECT DISTINCT id, serial_no, sku, external_id FROM " & _INPUT_TABLE & ";"


            Dim dt As DataTable = GetDataTable(sSQL)
            If Not IsNothing(dt) Then
                For Each row As DataRow In dt.Rows
                    ' Rows with a blank serial are skipped; a non-zero length converts to True.
                    If row("serial_no").ToString.Trim.Length Then
                        ' The serial is upper-cased here so keys match the incoming dictionary.
                        ' For a duplicate key, only the first row's id is kept.
                        If Not diOurSerialIDS.ContainsKey(row("serial_no").ToString.ToUpper & ":" & row("sku")) Then
                            diOurSerialIDS.Add(row("serial_no").ToString.ToUpper & ":" & row("sku"), row("id"))
                        End If
                    End If
                Next
            Else
                Return Nothing
            End If
            Dim sExternalIDs As String = ""
            ' The ids come from the table just read, so each tuple hits an existing key and the
            ' duplicate clause updates that row's external_id.
            sSQL = "INSERT INTO " & _OUTPUT_TABLE & "(id, external_id) VALUES "
            Dim sValueSQL As String = ""
            For Each kvp As Generic.KeyValuePair(Of String, Integer) In diOurSerialIDS
                If disSerialIDS.ContainsKey(kvp.Key) Then
                    ' For example, row 45 with serial "ab12" and sku "X" has key "AB12:X". If the
                    ' input maps that key to 900, the tuple written is (45,'900').
                    Dim sExternalID As String = "'" & Replace(Replace(disSerialIDS.Item(kvp.Key), "\", "\\"), "'", "''") & "'"
                    If sValueSQL <> "" Then sValueSQL = sValueSQL & ","
                    sValueSQL = sValueSQL & "(" & kvp.Value & "," & sExternalID & ")"
                    If sExternalIDs = "" Then
                        sExternalIDs = sExternalID
                    Else
                        sExternalIDs = sExternalIDs & "," & sExternalID
                    End If
                End If
            Next
            If sValueSQL <> "" Then
                sSQL = sSQL & sValueSQL & "ON DUPLICATE KEY UPDATE id= VALUES(id), external_id = VALUES(external_id);"
                ExecuteSQL(sSQL)
            Else
                ' Returns Nothing, not an empty dictionary, when no serial matched.
                Return Nothing
            End If
            dt = Nothing

            If sExternalIDs <> "" Then
                ' Reads back the rows now holding the written external ids. Only the first row per
                ' external id is kept in the result.
                sSQL = "SELECT id, external_id FROM " & _INPUT_TABLE & " WHERE external_id IN (" & sExternalIDs & ");"
                dt = GetDataTable(sSQL)
                If dt.Rows.Count > 0 Then
                    For Each row As DataRow In dt.Rows
                        If Not dicExternalSerialID.ContainsKey(row("external_id")) Then
                            dicExternalSerialID.Add(row("external_id"), row("id"))
                        End If
                    Next
                End If
            End If
            Return dicExternalSerialID
        Catch ex As Exception
            ' Unlike the other methods here, exceptions are passed on to the caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The dictionary is keyed "serial:sku" with serial and sku exactly as stored, with no
    ''' upper-casing. bolGlobalCancel is checked before the query and after each row, and a cancel
    ''' returns False without writing.
    ''' </summary>
    Public Function SetBinExternalIDs(ByVal dicBinIDS As Generic.Dictionary(Of String, com.netsuite.webservices.Bin)) As Boolean
        Try

            Dim bRet As Boolean = True

            Dim sSQL As String = ""
            Dim sValueSQL As String = ""
            If modTransfer.bolGlobalCancel Then Return False
            ' An empty dictionary returns True without reading the table.
            If dicBinIDS.Count > 0 Then
                sSQL = "SELECT DISTINCT id, serial_no, sku, bin_external_id FROM " & _INPUT_TABLE & ";"


                Dim dt As DataTable = GetDataTable(sSQL)
                If Not IsNothing(dt) Then
                    sSQL = "INSERT INTO " & _OUTPUT_TABLE & " (id,bin_external_id,bin_number) VALUES "
                    For Each row As DataRow In dt.Rows
                        If row("serial_no").ToString.Trim.Length Then
                            If dicBinIDS.ContainsKey(row("serial_no") & ":" & row("sku")) Then
                                Dim aBin As com.netsuite.webservices.Bin = dicBinIDS.Item(row("serial_no") & ":" & row("sku"))
                                If sValueSQL <> "" Then sValueSQL = sValueSQL & ","
                                ' Each tuple holds the row id, the bin's internalId unquoted, and
                                ' the escaped binNumber, for example (45,17,'A-01').
                                sValueSQL = sValueSQL & "(" & row("id") & "," & aBin.internalId & ",'" & Replace(Replace(aBin.binNumber, "\", "\\"), "'", "''") & "')"
                            End If
                        End If
                        Application.DoEvents()
                        If modTransfer.bolGlobalCancel Then Return False
                    Next
                    If sValueSQL <> "" Then
                        sSQL = sSQL & sValueSQL & "ON DUPLICATE KEY UPDATE id= VALUES(id), bin_external_id = VALUES(bin_external_id), bin_number = VALUES(bin_number);"
                        bRet = ExecuteSQL(sSQL)
                    Else
                        ' When no serial matched, nothing is written and the result is still True.
                        Return True
                    End If
                    dt = Nothing
                Else
                    Return False
                End If
            End If

            Return bRet
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps serial_no to bin_external_id. It is filled on first use and never reset on this
    ''' instance.
    ''' </summary>
    Protected dicSerialBin As New Generic.Dictionary(Of String, Integer)
    Public Function getBinNumber(ByVal sSerialNo As String) As Integer
        Try
            ' If no row has a bin, the cache stays empty and the query runs again on every call.
            If dicSerialBin.Count = 0 Then
                ' Sorting by id descending means the first row seen per serial, the one with the
                ' highest id, is the one kept.
                Dim strSQL As String = "SELECT serial_no, bin_external_id FROM " & SafeName(_INPUT_TABLE) & " WHERE bin_external_id > 0 ORDER BY id DESC"
                Dim dt As DataTable = Me.GetDataTable(strSQL)
                For Each row In dt.Rows
                    If Not dicSerialBin.ContainsKey(row("serial_no")) Then
                        dicSerialBin.Add(row("serial_no"), row("bin_external_id"))
                    End If
                Next
            End If
            ' Keys here are case-sensitive. A serial not in the cache falls through, and the
            ' function returns Integer's default, 0.
            If dicSerialBin.ContainsKey(sSerialNo) Then
                Return dicSerialBin.Item(sSerialNo)
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
