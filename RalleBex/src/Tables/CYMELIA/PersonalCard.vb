' Holds one personal contact card as string properties: the name, the card identity, the status
' and currency, five parallel address blocks, and then picture, notes, identifiers and custom
' fields. The class plugs into the MYOB_Table base by passing an input table, a record ID field
' and an output table to its constructor, and by overriding GetWriteFields and GetRecords.
' GetWriteFields returns the list of property names the class reports as write fields. GetRecords
' reads all card rows in a fixed order, and getEmailAddresses fetches the Email column of every
' address row for one card. CardRecordID and RecordID share a single stored value.
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports RalleBex.Common
Namespace Tables.CYMELIA
Public Class PersonalCard
    Inherits MYOB_Table

#Region " Fields "
    ''' <summary>
    ''' All properties from here on are plain strings. The five address blocks repeat the same
    ''' sixteen parts, numbered 1 to 5 in each name.
    ''' </summary>
    Public Property CoLastName As String
    Public Property FirstName As String
    Public Property CardID As String
    Public Property CardStatus As String
    Public Property CurrencyCode As String
    Public Property Address1AddressLine1 As String
    Public Property Address1AddressLine2 As String
    Public Property Address1AddressLine3 As String
    Public Property Address1AddressLine4 As String
    Public Property Address1City As String
    Public Property Address1State As String
    Public Property Address1PostCode As String
    Public Property Address1Country As String
    Public Property Address1Phone1 As String
    Public Property Address1Phone2 As String
    Public Property Address1Phone3 As String
    Public Property Address1Fax As String
    Public Property Address1Email As String
    Public Property Address1Website As String
    Public Property Address1ContactName As String
    Public Property Address1Salutation As String
    Public Property Address2AddressLine1 As String
    Public Property Address2AddressLine2 As String
    Public Property Address2AddressLine3 As String
    Public Property Address2AddressLine4 As String
    Public Property Address2City As String
    Public Property Address2State As String
    Public Property Address2PostCode As String
    Public Property Address2Country As String
    Public Property Address2Phone1 As String
    Public Property Address2Phone2 As String
    Public Property Address2Phone3 As String
    Public Property Address2Fax As String
    Public Property Address2Email As String
    Public Property Address2Website As String
    Public Property Address2ContactName As String
    Public Property Address2Salutation As String
    Public Property Address3AddressLine1 As String
    Public Property Address3AddressLine2 As String
    Public Property Address3AddressLine3 As String
    Public Property Address3AddressLine4 As String
    Public Property Address3City As String
    Public Property Address3State As String
    Public Property Address3PostCode As String
    Public Property Address3Country As String
    Public Property Address3Phone1 As String
    Public Property Address3Phone2 As String
    Public Property Address3Phone3 As String
    Public Property Address3Fax As String
    Public Property Address3Email As String
    Public Property Address3Website As String
    Public Property Address3ContactName As String
    Public Property Address3Salutation As String
    Public Property Address4AddressLine1 As String
    Public Property Address4AddressLine2 As String
    Public Property Address4AddressLine3 As String
    Public Property Address4AddressLine4 As String
    Public Property Address4City As String
    Public Property Address4State As String
    Public Property Address4PostCode As String
    Public Property Address4Country As String
    Public Property Address4Phone1 As String
    Public Property Address4Phone2 As String
    Public Property Address4Phone3 As String
    Public Property Address4Fax As String
    Public Property Address4Email As String
    Public Property Address4Website As String
    Public Property Address4ContactName As String
    Public Property Address4Salutation As String
    Public Property Address5AddressLine1 As String
    Public Property Address5AddressLine2 As String
    Public Property Address5AddressLine3 As String
    Public Property Address5AddressLine4 As String
    Public Property Address5City As String
    Public Property Address5State As String
    Public Property Address5PostCode As String
    Public Property Address5Country As String
    Public Property Address5Phone1 As String
    Public Property Address5Phone2 As String
    Public Property Address5Phone3 As String
    Public Property Address5Fax As String
    Public Property Address5Email As String
    Public Property Address5Website As String
    Public Property Address5ContactName As String
    Public Property Address5Salutation As String
    Public Property Picture As String
    Public Property Notes As String
    Public Property Identifiers As String
    Public Property CustomList1 As String
    Public Property CustomList2 As String
    Public Property CustomList3 As String
    Public Property CustomField1 As String
    Public Property CustomField2 As String
    Public Property CustomField3 As String
    ''' <summary>
    ''' The compiler-generated backing field of this property also backs CardRecordID, so setting
    ''' either one changes both.
    ''' </summary>
    Public Property RecordID As String
#End Region

    ''' <summary>
    ''' Exposes RecordID under the name that the constructor's default record ID argument uses. Any
    ''' value set here is converted with CStr, so an Integer 42 reads back as the string "42".
    ''' </summary>
    Public Property CardRecordID As Object
        Get
            Return _RecordID
        End Get
        Set(value As Object)
            _RecordID = CStr(value)
        End Set
    End Property

    Public Overrides Function GetWriteFields() As String()
        Try
            ' Lists 90 names: the five leading card fields, 15 for each address block, and the
            ' last ten fields. Each block's ContactName property is not in the list, so it is not
            ' among the returned write fields. RecordID is in the list.
            Dim WriteFields As String = "CoLastName|FirstName|CardID|CardStatus|CurrencyCode|Address1AddressLine1|" &
                                        "Address1AddressLine2|Address1AddressLine3|Address1AddressLine4|Address1City|Address1State|Address1PostCode|" &
                                        "Address1Country|Address1Phone1|Address1Phone2|Address1Phone3|Address1Fax|Address1Email|" &
                                        "Address1Website|Address1Salutation|Address2AddressLine1|Address2AddressLine2|Address2AddressLine3|Address2AddressLine4|" &
                                        "Address2City|Address2State|Address2PostCode|Address2Country|Address2Phone1|Address2Phone2|" &
                                        "Address2Phone3|Address2Fax|Address2Email|Address2Website|Address2Salutation|Address3AddressLine1|" &
                                        "Address3AddressLine2|Address3AddressLine3|Address3AddressLine4|Address3City|Address3State|Address3PostCode|" &
                                        "Address3Country|Address3Phone1|Address3Phone2|Address3Phone3|Address3Fax|Address3Email|" &
                                        "Address3Website|Address3Salutation|Address4AddressLine1|Address4AddressLine2|Address4AddressLine3|Address4AddressLine4|" &
                                        "Address4City|Address4State|Address4PostCode|Address4Country|Address4Phone1|Address4Phone2|" &
                                        "Address4Phone3|Address4Fax|Address4Email|Address4Website|Address4Salutation|Address5AddressLine1|" &
                                        "Address5AddressLine2|Address5AddressLine3|Address5AddressLine4|Address5City|Address5State|Address5PostCode|" &
                                        "Address5Country|Address5Phone1|Address5Phone2|Address5Phone3|Address5Fax|Address5Email|" &
                                        "Address5Website|Address5Salutation|Picture|Notes|Identifiers|CustomList1|" &
                                        "CustomList2|CustomList3|CustomField1|CustomField2|CustomField3|RecordID"
            ' Splitting on the pipe gives one array element per name, in the order written. There
            ' are no empty entries, because the string neither starts nor ends with a pipe.
            Return WriteFields.Split("|"c)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The defaults name the table that cards are read from, the column that holds the record key,
    ''' and the import table. A caller may override any of them.
    ''' </summary>
    Public Sub New(Optional sInputTable As String = "MYOB.PersonalCards",
                   Optional sRecordID As String = "CardRecordID",
                   Optional sOutputTable As String = "Myob.Import_Personal_Cards")
        MyBase.New(sInputTable, sRecordID, sOutputTable)
    End Sub

    Public Overridable Function getEmailAddresses(Optional sCardRecordID As String = "") As ADODB.Recordset
        Try
            ' An empty argument means the card currently held in this object, so a caller can ask
            ' for the loaded record without passing its key.
            If sCardRecordID = "" Then sCardRecordID = CStr(CardRecordID)
            Dim sql As String
            ' Doubling single quotes keeps the key inside the SQL string literal; for example, A'1
            ' becomes 'A''1'. Rows come back in Location order, with one Email per address row of
            ' the card.
            sql = "SELECT Email FROM MYOB.Address WHERE CardRecordID = '" & Replace(sCardRecordID, "'", "''") & "' ORDER BY Location;"
            Return GetRecordset(sql, "")
        Catch ex As Exception
            ' Any failure while building or running the query returns Nothing instead of raising
            ' an exception, so callers must check for Nothing.
            Return Nothing
        End Try
    End Function

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' Ordering is replaced only when it is empty. A supplied value must include its own ORDER
        ' BY keyword, because it is appended unchanged.
        If Ordering = "" Then Ordering = "ORDER BY Name, " & SafeName(_INDEX_FIELD)
        ' strCriteria is placed after the table name unchanged, so it must carry its own WHERE
        ' keyword or be empty. Rows are sorted by Ordering, which defaults to Name and then the
        ' index field.
        Dim strSQL As String = "SELECT MYOB.PersonalCards.* FROM MYOB.PersonalCards " & strCriteria & " " & Ordering & ";"

        ' The query goes through DatabaseFunctions.GetMYOBRecordset rather than the GetRecordset
        ' call that getEmailAddresses uses. Unlike that method, this one catches no errors, so a
        ' failure reaches the caller.
        Return DatabaseFunctions.GetMYOBRecordset(strSQL, 0)
    End Function

    Public Overridable Function GetDataObjects(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "") As PagedCollection(Of Contact.Customer)
        Return Nothing
    End Function
End Class
End Namespace
