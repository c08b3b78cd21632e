' Holds one MYOB personal card as flat string properties, with five numbered address blocks, and
' reads cards from the MYOB.PersonalCards table. GetWriteFields supplies the property names to
' write, CardRecordID exposes RecordID as an untyped value, and getEmailAddresses falls back to
' that key to list the card's emails from MYOB.Address. GetRecords and getEmailAddresses return
' ADO recordsets, and the Try blocks turn a caught exception into a Nothing result.
Imports RalleBex.Common
Imports MYOB.AccountRight.SDK.Contracts.Version2.Contact

Namespace Tables.MYOB
Public Class PersonalCard
    Inherits MYOB_Table

    ''' <summary>
    ''' Each property holds one column value for a single card; the five address blocks repeat the
    ''' same set of fields under the prefixes Address1 to Address5.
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

    Public Property RecordID As String

    ''' <summary>
    ''' RecordID is the only stored key; this property reads it back as Object and converts any
    ''' assigned value with CStr, so setting CardRecordID to 42 makes RecordID hold "42".
    ''' </summary>
    Public Property CardRecordID As Object
        Get
            Return RecordID
        End Get
        Set(value As Object)
            RecordID = CStr(value)
        End Set
    End Property
    ''' <summary>
    ''' The literal is split on the pipe character into one array element per property, so the
    ''' result begins CoLastName, FirstName, CardID and ends with RecordID. The five
    ''' AddressNContactName properties do not appear in the list, so they are not among the returned
    ''' names. Nothing is returned only when the Try block catches an exception.
    ''' </summary>
    Public Overrides Function GetWriteFields() As String()
        Try
            Return "CoLastName|FirstName|CardID|CardStatus|CurrencyCode|Address1AddressLine1|Address1AddressLine2|Address1AddressLine3|Address1AddressLine4|Address1City|Address1State|Address1PostCode|Address1Country|Address1Phone1|Address1Phone2|Address1Phone3|Address1Fax|Address1Email|Address1Website|Address1Salutation|Address2AddressLine1|Address2AddressLine2|Address2AddressLine3|Address2AddressLine4|Address2City|Address2State|Address2PostCode|Address2Country|Address2Phone1|Address2Phone2|Address2Phone3|Address2Fax|Address2Email|Address2Website|Address2Salutation|Address3AddressLine1|Address3AddressLine2|Address3AddressLine3|Address3AddressLine4|Address3City|Address3State|Address3PostCode|Address3Country|Address3Phone1|Address3Phone2|Address3Phone3|Address3Fax|Address3Email|Address3Website|Address3Salutation|Address4AddressLine1|Address4AddressLine2|Address4AddressLine3|Address4AddressLine4|Address4City|Address4State|Address4PostCode|Address4Country|Address4Phone1|Address4Phone2|Address4Phone3|Address4Fax|Address4Email|Address4Website|Address4Salutation|Address5AddressLine1|Address5AddressLine2|Address5AddressLine3|Address5AddressLine4|Address5City|Address5State|Address5PostCode|Address5Country|Address5Phone1|Address5Phone2|Address5Phone3|Address5Fax|Address5Email|Address5Website|Address5Salutation|Picture|Notes|Identifiers|CustomList1|CustomList2|CustomList3|CustomField1|CustomField2|CustomField3|RecordID".Split(CChar("|"))
        Catch ex As Exception

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' The defaults name the MYOB.PersonalCards source, CardRecordID as the key column and
    ''' Myob.Import_Personal_Cards as the output table. Unlike ItemPurchase, no line object is
    ''' passed to the base class.
    ''' </summary>
    Public Sub New(Optional ByVal sInputTable As String = "MYOB.PersonalCards", Optional ByVal sRecordID As String = "CardRecordID", Optional ByVal sOutputTable As String = "Myob.Import_Personal_Cards")
        MyBase.New(sInputTable, sRecordID, sOutputTable, Nothing)
    End Sub

    ''' <summary>
    ''' With an empty argument the current card's CardRecordID is used, so the instance's key must
    ''' already be set before this call. Rows come back sorted by Location, one Email column per
    ''' address row. Any exception is swallowed and Nothing is returned, so callers must check for
    ''' Nothing.
    ''' </summary>
    Public Overridable Function getEmailAddresses(Optional ByVal sCardRecordID As String = "") As ADODB.Recordset
        Try
            If sCardRecordID = "" Then sCardRecordID = CStr(CardRecordID)
            ' Each single quote is doubled so the key stays inside the SQL string literal; for
            ' example, a key of ab'c becomes 'ab''c' in the query.
            Dim sSQL As String = "SELECT Email FROM MYOB.Address WHERE CardRecordID = '" & Replace(sCardRecordID, "'", "''") & "' ORDER BY Location;"
            Return GetRecordset(sSQL, "")
        Catch ex As Exception

        End Try
        Return Nothing
    End Function

    Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset
        ' A non-empty Ordering is used verbatim, so it must carry its own ORDER BY keyword.
        If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
        ' Rows are sorted by Ordering, which defaults to the index field. strCriteria is inserted raw before
        ' the sort, so it must be empty or a full WHERE clause, and must not contain its own ORDER
        ' BY.
        Return DatabaseFunctions.GetMYOBRecordset("SELECT MYOB.PersonalCards.* FROM MYOB.PersonalCards " & strCriteria & " " & Ordering & ";", 0)
    End Function

    ''' <summary>
    ''' The base version returns Nothing for any criteria and ordering, so a caller gets no
    ''' collection unless a derived class overrides this method.
    ''' </summary>
    Public Overridable Function GetDataObjects(Optional ByVal sCriteria As String = "", _
    Optional ByVal sOrdering As String = "") As Global.MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.Contact.Customer)
        Return Nothing
    End Function

End Class
End Namespace
