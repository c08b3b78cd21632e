' Keeps a map of six customer price levels, keyed PriceLevelA to PriceLevelF, in memory and
' exchanges it with a per-profile text file and a ListBox. getPricingLevels fills the collection
' from the file, and GetList shows it as "key | value" items. UpdateList copies edited items back
' into the collection, and setPricingLevels writes the ListBox lines to the file. The collection
' is the only state these methods share, so after an edit the ListBox must be passed to UpdateList
' before GetList redraws it. Every database override inherited from GenericTable has an empty
' body.
Imports ADODB
Imports System.Data.SqlClient
Imports System.IO
Imports RalleBex
Imports RalleBex.Tables
Imports System.Collections
Imports System.Collections.Specialized
Public Class clsMYOBPricingLevel
    Inherits GenericTable
    Private ReadOnly _LogErrors As New RalleBex.clsErrorLogging               ' Local Log file
    Public ReadOnly Property LogErrors() As clsErrorLogging
        Get
            Return _LogErrors
        End Get
    End Property

    ''' <summary>
    ''' Keys are added in letter order, and NameValueCollection keeps that insertion order, so
    ''' GetList lists PriceLevelA first.
    ''' </summary>
    Private nvcPricingLevels As NameValueCollection = New NameValueCollection
    Private ReadOnly DOCUMENTS_PATH As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    ''' <summary>
    ''' The file path is this folder, a backslash, PROFILE, then "pricelevelmap.txt". PROFILE is
    ''' joined straight to the file name with no separator between them.
    ''' </summary>
    Private ReadOnly VALRALIA_TEMP_PATH As String = DOCUMENTS_PATH & "\Valralia"

    Sub New()
        MyBase.New("", "", "", Nothing)
    End Sub

    Public Overrides Sub EmptyTable()

    End Sub

    ''' <summary>
    ''' Empty function bodies return their type's default value, so ExecuteSQL returns False and
    ''' GetDataTable returns Nothing.
    ''' </summary>
    Protected Overrides Function ExecuteSQL(strSQL As String, Optional bolUpdateduplicates As Boolean = False) As Boolean

    End Function

    Protected Overrides Function GetDataTable(strSQL As String) As DataTable

    End Function

    Protected Overrides Function GetRecordset(strSQL As String, Optional sParams As String = "") As ADODB.Recordset

    End Function

    Protected Overrides ReadOnly Property DELETE_SYNTAX As String
        Get
            Return "DELETE"
        End Get
    End Property

    Protected Overrides ReadOnly Property _FIELD_HEADER_END As String
        Get
            Return "]"
        End Get
    End Property

    Protected Overrides ReadOnly Property _FIELD_HEADER_START As String
        Get
            Return "["
        End Get
    End Property

    Public Overrides Function UpdateBatch() As Boolean

    End Function

    Protected Overrides Function UpdateExistingRecord(Optional SafeParent As Boolean = False) As Boolean

    End Function

    Protected Overrides Sub UpdateFieldValues(Optional SpecifiedKeyValue As String = "")

    End Sub

    Protected Overrides Function ValidateOutputFields(SaveParent As Boolean, bUpdate As Boolean) As Boolean

    End Function

    Private _TRANSLATION_FIELDS As String = ""

    Private _SRC_MAPPING_FIELDS As New ArrayList

    Private _NAME_FIELD As String = "product_name"

    Private _IN_MYOB_FIELD_NAME As String = ""

    Public Function getPricingLevels() As Boolean
        ' ======================================================================================
        '  Procedure:      getPricingLevels
        '  Description:    Get price level map from disk
        ' ======================================================================================

        Dim fsPricingLevelsFile As StreamReader
        Dim strPricingLevelsLine As String           ' The currently processed line in the file
        Dim iReadErrors As Integer = 0         ' Number of bad reads
        Dim bolStatus As Boolean = True        ' Processing success/failures

        Try


            ' If the file does not exist, the collection is left unchanged and the method returns
            ' True.
            If clCommon.FileExists(String.Concat(VALRALIA_TEMP_PATH, "\", PROFILE, "pricelevelmap.txt")) Then

                '... Get price level mappings from disk
                Try
                    fsPricingLevelsFile = File.OpenText(String.Concat(VALRALIA_TEMP_PATH, "\", PROFILE, "pricelevelmap.txt"))
                Catch err As Exception
                    _LogErrors.AddGenericError(err, "clsMYOBPricingLevel", "getPricingLevels", ErrorSeverity.ssError, "Unable to open Price Level Map  (" & VALRALIA_TEMP_PATH & "\" & PROFILE & "pricelevelmap.txt) for reading", "")
                    Return False
                End Try

                ' Clearing first keeps a reload from adding a second value under a key, which
                ' would make the indexer return both values joined by a comma.
                nvcPricingLevels.Clear()
                ' iCount runs from 65 to 70, so Chr gives the letters A to F. The loop therefore
                ' reads no more than six lines.
                Dim iCount As Int32 = 64
                ' The key comes from the line's position, not from its text. The third line always
                ' sets PriceLevelC, whatever name it starts with.
                While fsPricingLevelsFile.Peek <> -1 And iCount < 70
                    iCount = iCount + 1

                    Try
                        strPricingLevelsLine = fsPricingLevelsFile.ReadLine
                        If InStr(strPricingLevelsLine, "|") > 0 Then
                            ' Only the text between the first and second "|" is kept. For a line
                            ' saved as "PriceLevelA | Retail", surrounding spaces are trimmed
                            ' from that text.
                            nvcPricingLevels.Add("PriceLevel" & Chr(iCount), strPricingLevelsLine.Split("|")(1).Trim())
                        Else
                            ' A line without "|" maps the level to its own key name. For example,
                            ' a third line "Wholesale" gives PriceLevelC = "PriceLevelC".
                            nvcPricingLevels.Add("PriceLevel" & Chr(iCount), "PriceLevel" & Chr(iCount))
                        End If
                    Catch err As Exception
                        ' iCount has already moved on, so a failed read leaves that letter with no
                        ' entry. Reading continues, but the method will return False.
                        iReadErrors = iReadErrors + 1
                        _LogErrors.AddGenericError(err, "clsMYOBPricingLevel", "getPricingLevels", ErrorSeverity.ssWarning, String.Concat("Unable to read ", CStr(iReadErrors), " from Price Level Map"), "")
                        bolStatus = False
                    End Try
                End While
                ' This fills the levels the file did not reach with their own names. If the file
                ' has two lines, "PriceLevelA | Retail" and "PriceLevelB | Trade", then C to F
                ' become "PriceLevelC" to "PriceLevelF".
                While iCount < 70
                    iCount = iCount + 1
                    nvcPricingLevels.Add("PriceLevel" & Chr(iCount), "PriceLevel" & Chr(iCount))
                End While
                Try
                    fsPricingLevelsFile.Close()
                Catch err As Exception
                    _LogErrors.AddGenericError(err, "clsMYOBPricingLevel", "getPricingLevels", ErrorSeverity.ssWarning, "Unable to close  Price Level Map (" & VALRALIA_TEMP_PATH & "\" & PROFILE & "magento_category_cache.txt) after reading", "")
                    Return False
                End Try
            End If
            Return bolStatus
        Catch err As Exception
            Return False
        End Try
    End Function

    Public Function setPricingLevels(lstListBox As ListBox) As Boolean
        ' ======================================================================================
        '  Procedure:      setPricingLevels
        '  Description:    Write price level map to disk
        ' ======================================================================================

        Dim objLine As Object        ' The currently processed line in the file
        Dim fsPricingLevelsFile As StreamWriter

        Try
            '... Write price level map to disk

            Try
                ' The StreamWriter constructor replaces any existing file. If the Valralia folder
                ' is missing, it throws, and the error is logged here.
                fsPricingLevelsFile = New StreamWriter(String.Concat(VALRALIA_TEMP_PATH, "\", PROFILE, "pricelevelmap.txt"))

            Catch err As Exception
                _LogErrors.AddGenericError(err, "clsMYOBPricingLevel", "setPricingLevels", ErrorSeverity.ssError, "Unable to open Price Level Map  (" & VALRALIA_TEMP_PATH & "\" & PROFILE & "pricelevelmap.txt) for writing", "")
                Return False
            End Try

            ' Each item is written exactly as the ListBox shows it. Items in the "PriceLevelA |
            ' Retail" form from GetList read back correctly, because getPricingLevels keeps the
            ' text after the first "|".
            For Each objLine In lstListBox.Items
                fsPricingLevelsFile.WriteLine(objLine.ToString)
            Next objLine
            fsPricingLevelsFile.Close()
            Return True
        Catch err As Exception
            _LogErrors.AddGenericError(err, "clsMYOBPricingLevel", "setPricingLevels", ErrorSeverity.ssWarning, "Unable to close  Price Level Map (" & VALRALIA_TEMP_PATH & "\" & PROFILE & "pricelevelmap.txt) after writing", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the boxed value True unless enumerating the items throws.
    ''' </summary>
    Public Function UpdateList(lstListBox As ListBox)
        Dim objLine As Object        ' The current item in the collection
        Dim strPricingLevel() As String

        Try
            For Each objLine In lstListBox.Items
                Try
                    ' An item without "|" has no second element, so the next line throws. The
                    ' inner catch skips that item and moves on to the next one.
                    strPricingLevel = objLine.ToString.Split("|")
                    ' Setting through the indexer replaces the key's value, or adds the key if it
                    ' is not there. An item such as "PriceLevelG | X" therefore adds a seventh
                    ' entry, and GetList will show it.
                    nvcPricingLevels(strPricingLevel(0).Trim()) = strPricingLevel(1).Trim()
                Catch ex As Exception

                End Try
            Next objLine
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetList(ByRef lstListBox As ListBox) As Boolean
        ' ======================================================================================
        '  Procedure:      GetList
        '  Description:    Replaces the contents of the price level listbox with the current set
        ' ======================================================================================

        Dim objListBox As ListBox.ObjectCollection        ' The specified item collection
        Dim objKey As Object        ' The currently processed key in the name value collection
        Dim strDisplayText As String

        Try
            objListBox = lstListBox.Items
            ' The ListBox is emptied first so that it shows only the collection's current entries,
            ' in key order.
            objListBox.Clear()
            For Each objKey In nvcPricingLevels.Keys
                ' This builds the same "key | value" form that UpdateList and getPricingLevels
                ' split on "|".
                strDisplayText = CStr(objKey) & " | " & nvcPricingLevels(CStr(objKey))
                objListBox.Add(strDisplayText)

            Next objKey
            objListBox = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
