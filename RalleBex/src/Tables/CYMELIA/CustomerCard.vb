' An abstract customer-card table that reads MYOB address and customer rows through ADODB
' recordsets built from SQL strings and run by the inherited GetRecordset and ExecuteSQL. The
' email lookup loads an email-to-record-ID dictionary into the __CustEmailValues field and reuses
' it while that field stays set. The discount query filters cards by a card ID prefix read from
' the registry. setCardID records which external card ID belongs to which internal record.
' Subclasses must supply the generic customer list.
Imports ADODB
Imports RalleBex.Tables.GenericEntites

Namespace Tables.CYMELIA

    Public MustInherit Class CustomerCard
        Inherits BaseCustomerCard

        Public MustOverride Function GetGenericCustomers(oParams As GECustomerParams) As List(Of GECustomerEntity)

        Public Overridable Function getEmailAddresses(Optional sCardRecordID As String = "") As Recordset
            Try
                ' An empty argument falls back to the current card's CardRecordID. Single quotes
                ' are doubled so the ID stays inside the SQL literal. Rows come back in Location
                ' order.
                If sCardRecordID = "" Then sCardRecordID = CardRecordID

                Dim sSQL As String = "SELECT Email FROM MYOB.Address WHERE CardRecordID = '" & Replace(sCardRecordID, "'", "''") & "' ORDER BY Location;"
                Return GetRecordset(sSQL, "")
            Catch ex As Exception

                ' Errors are swallowed, so callers get Nothing rather than an empty recordset.
                Return Nothing
            End Try
        End Function

        Public Overridable Function GetRecordIDFromEmail(sEmailAddress As String) As String
            Dim oRs As Recordset = Nothing
            Try
                ' An empty argument falls back to the card's first-address email.
                If sEmailAddress = "" Then sEmailAddress = _Address1Email
                ' The dictionary is built only while the field is Nothing, so later calls skip the
                ' query.
                If __CustEmailValues Is Nothing Then
                    Dim oEmailValues As New Dictionary(Of String, String)
                    Dim sSQL As String = "SELECT CardRecordID, Email FROM MYOB.Address WHERE Email <> '' ORDER BY CardRecordID, Location;"
                    oRs = GetRecordset(sSQL, "")
                    While Not oRs.EOF
                        Try
                            oEmailValues.Add("E:" & oRs.Fields("Email").Value.ToString().ToLower.Trim, oRs.Fields("CardRecordID").Value.ToString())
                        Catch ex As Exception
                        End Try
                        oRs.MoveNext()
                    End While
                    __CustEmailValues = oEmailValues
                End If
                ' The lookup key is normalised the same way. A miss returns "", while an exception
                ' returns Nothing.
                If __CustEmailValues.ContainsKey("E:" & sEmailAddress.ToLower.Trim) Then Return __CustEmailValues("E:" & sEmailAddress.ToLower.Trim)
                Return ""
            Catch ex As Exception
                Return Nothing
            Finally
                ' The recordset is closed only when its open-state bit is set.
                If oRs IsNot Nothing AndAlso (oRs.State And ObjectStateEnum.adStateOpen) <> 0 Then oRs.Close()
            End Try
        End Function

        Public Overridable Function GetDataObjects(Optional sCriteria As String = "", Optional sOrdering As String = "") As ArrayList
            ' The base version returns Nothing.
            Return Nothing
        End Function

        Public Overridable Function GetVolumeDiscountLevels() As String()
            Dim oRs As Recordset = Nothing
            Try
                Dim sRet As String = ""

                Dim asParts As String() = {PROFILE, "Accounting", "MYOB19", "General"}
                ' The prefix comes from the profile's registry path, trying card_id_header first
                ' and then id_header. It becomes the LIKE prefix for CardIdentification.
                Dim oResult As Object = clCommon.GetRegValue(asParts, "card_id_header", "")
                If oResult = "" Then oResult = clCommon.GetRegValue(asParts, "id_header", "")
                Dim sSQL As String = "SELECT DISTINCT VolumeDiscount FROM MYOB.Customers WHERE CardIdentification LIKE '" & oResult & "%' AND VolumeDiscount > 0 AND IsInactive = 'N' ORDER BY VolumeDiscount;"
                oRs = GetRecordset(sSQL, "")
                ' Values are joined with commas and then split. Rows 5 and 10 give "5,10", which
                ' becomes {"5","10"}. With no rows, the result is a one-element array holding "",
                ' not an empty array.
                While Not oRs.EOF
                    If sRet = "" Then
                        sRet = oRs.Fields("VolumeDiscount").Value.ToString()
                    Else
                        sRet &= "," & oRs.Fields("VolumeDiscount").Value.ToString()
                    End If
                    oRs.MoveNext()
                End While
                Return sRet.Split(CChar(","))
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.[GetType].Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            Finally
                If oRs IsNot Nothing AndAlso (oRs.State And ObjectStateEnum.adStateOpen) <> 0 Then oRs.Close()
            End Try
        End Function

        Public Overrides Function setCardID(sInternalID As String, sExternalID As String) As Boolean
            Try
                ' The internal ID goes through Val and is written unquoted, so "12abc" becomes 12
                ' and non-numeric text becomes 0.
                Dim sSQL As String = "INSERT INTO " & _OUTPUT_TABLE & " (CardID, RecordID) VALUES ('" & clCommon.AccessText(sExternalID) & "', " & Val(sInternalID) & ");"
                If ExecuteSQL(sSQL, False) Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.[GetType].Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return False
            End Try
        End Function

        ''' <summary>
        ''' The defaults target the MYOB customer table, keyed by CardRecordID, and the
        ''' customer-card import table.
        ''' </summary>
        Public Sub New(Optional sInputTable As String = "MYOB.Customers", Optional sRecordID As String = "CardRecordID", Optional sOutputTable As String = "Myob.Import_Customer_Cards")
            MyBase.New(sInputTable, sRecordID, sOutputTable)
        End Sub

        Public Property RecordID() As String
            Get
                Return _RecordID
            End Get
            Set(ByVal strRecordID As String)
                _RecordID = strRecordID
            End Set
        End Property

        ''' <summary>
        ''' Holds one address's contact fields as plain public strings.
        ''' </summary>
        Protected Class AddressContactInfo
            Public phone1 As String
            Public phone2 As String
            Public phone3 As String
            Public fax As String
            Public email As String
            Public website As String
            Public contact_name As String
        End Class

    End Class

End Namespace
