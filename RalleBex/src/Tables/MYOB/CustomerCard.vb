' Queries MYOB customer data: the e-mail addresses of one card, a reverse lookup from an e-mail
' address to card record IDs, and the volume discount levels in use. Each query is SQL text run
' through GetRecordset, with single quotes in IDs doubled before they are placed in a literal. The
' reverse lookup builds its map only once and returns it through a ByRef argument, so a caller
' checking many addresses should keep that collection and pass it back on each call.
Imports PrisaVel.PrisaVel
Imports RalleBex.Common

Namespace Tables.MYOB
    Public Class CustomerCard
        Inherits BaseCustomerCard

#Region "Properties"
        ''' <summary>
        ''' Setup Field Unique ID
        ''' </summary>
        ''' <remarks>Field Name: ID</remarks>
        Public Property RecordID As String
            Get
                Return _RecordID
            End Get
            Set(value As String)
                _RecordID = value
            End Set
        End Property
#End Region

#Region "Methods"
        ''' <summary>
        ''' Rows are read from MYOB.Customers, keyed on CardRecordID, but written to
        ''' Myob.Import_Customer_Cards, so reading and storing use different tables.
        ''' </summary>
        Sub New(Optional ByVal sInputTable As String = "MYOB.Customers", Optional ByVal sRecordID As String = "CardRecordID", Optional ByVal sOutputTable As String = "Myob.Import_Customer_Cards")
            MyBase.New(sInputTable, sRecordID, sOutputTable)
        End Sub
#End Region

#Region "Functions"
        Public Overridable Function getEmailAddresses(Optional sCardRecordID As String = "") As ADODB.Recordset
            Try
                ' An empty argument falls back to the CardRecordID property. Any failure returns
                ' Nothing instead of raising, so callers must test for Nothing before use and must
                ' close the recordset themselves.
                If sCardRecordID = "" Then sCardRecordID = CardRecordID
                Dim strSQL As String = _
                    "SELECT Email" & _
                    " FROM MYOB.Address" & _
                    " WHERE CardRecordID = " & "'" & Replace(sCardRecordID, "'", "''") & "'" & _
                    " ORDER BY Location;"

                Return GetRecordset(strSQL)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Overridable Function GetRecordIDFromEmail(sEmailAddress As String, ByRef nvmCustEmailValues As Specialized.NameValueCollection) As String
            Try
                ' An empty address falls back to _Address1Email on every call.
                If sEmailAddress = "" Then sEmailAddress = _Address1Email
                If nvmCustEmailValues Is Nothing Then
                    Dim nvmEmailValues As New System.Collections.Specialized.NameValueCollection
                    Dim strSQL As String = _
                               "SELECT CardRecordID, Email" & _
                               " FROM MYOB.Address" & _
                               " WHERE Email <> ''" & _
                               " ORDER BY CardRecordID, Location;"

                    With GetRecordset(strSQL)
                        While Not .EOF
                            ' A row that throws while being added is skipped, so one bad row does
                            ' not stop the map from being built.
                            Try
                                nvmEmailValues.Add("E:" & .Fields("Email").Value.ToString.ToLower.Trim, .Fields("CardRecordID").Value.ToString)
                            Catch ex As Exception

                            End Try
                            .MoveNext()
                        End While
                        .Close()
                    End With
                    nvmCustEmailValues = nvmEmailValues
                End If

                Return nvmCustEmailValues.Item("E:" & sEmailAddress.ToLower.Trim)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Public Overridable Function GetDataObjects(Optional sCriteria As String = "", Optional sOrdering As String = "") As ArrayList
            Return Nothing
        End Function

        Public Overridable Function GetVolumeDiscountLevels() As String()
            Try
                Dim sReturn As String = ""
                ' Only active customers with a discount above zero are counted, and only those
                ' whose CardIdentification starts with the prefix returned by clCommon.GetReg.
                Dim strSQL As String = "SELECT DISTINCT VolumeDiscount FROM MYOB.Customers WHERE CardIdentification LIKE '" & _
                    clCommon.GetReg(_ConnectedDatabase.PROFILE & "MYOB", "id_header", "W") & "%' AND VolumeDiscount > 0 AND IsInactive = 'N' ORDER BY VolumeDiscount;"
                Dim rstVolumes As ADODB.Recordset = GetRecordset(strSQL)
                While Not rstVolumes.EOF
                    If sReturn = "" Then
                        sReturn = rstVolumes.Fields("VolumeDiscount").Value.ToString
                    Else
                        sReturn = sReturn & "," & rstVolumes.Fields("VolumeDiscount").Value.ToString
                    End If
                    rstVolumes.MoveNext()
                End While
                ' Values 5 and 10 give "5,10" and then {"5","10"}. With no rows, Split("") returns
                ' one empty string, not an empty array.
                Return sReturn.Split(","c)
            Catch ex As Exception
                __LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            End Try
        End Function

#End Region
    End Class
End Namespace
