' Gives each distinct label/value pair found in one AccountRight item custom list a stable integer
' ID, and keeps these in a local text cache with one "id;label;value" entry per line.
' GetCategoryListFromCache reads the cache into a pipe-joined string, and SaveCategoryListToCache
' writes it back. GetRecords merges the cached entries with values found on items fetched through
' Item, saves the result and returns it as a recordset. getValueID maps a value back to its ID
' through nvcCustomIDValues. The cache path depends on AppName and Profile, so both should be set
' before any cache call.
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports MYOB.AccountRight.SDK.Extensions
Imports MYOB.AccountRight.SDK.Services
Imports System.Data.SqlClient
Imports System.Collections.Specialized
Imports System.IO
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Services.Inventory

Namespace Tables.MYOB_Brivodex
Public Class CustomList
    Inherits RalleBex.Tables.MYOB.CustomList
    Protected DOCUMENTS_PATH As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

    ''' <summary>
    ''' Field initializers run in declaration order, so this is evaluated once at construction while
    ''' _AppName is still unset. It becomes the common application data folder plus a backslash, and
    ''' AppName only enters the path later, through _MYOB_CACHE_FILE.
    ''' </summary>
    Protected APP_TEMP_PATH As String = DOCUMENTS_PATH & "\" & _AppName
    Protected _AppName As String = ""
    Protected _Profile As String = ""
    Public Property Profile() As String
        Set(ByVal value As String)
            _Profile = value
        End Set
        Get
            Return _Profile
        End Get
    End Property


    Public Property AppName() As String
        Set(ByVal Value As String)
            _AppName = Value
        End Set
        Get
            Return _AppName
        End Get
    End Property


    Public Sub New()
    End Sub

    Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams() As String = Nothing) As Boolean
    End Function


    ''' <summary>
    ''' Recomputed on every read. With AppName "Sync" and Profile "A", the result is the data folder
    ''' followed by \Sync\Amyob_category_cache.txt, because Profile is joined to the file name with
    ''' no separator.
    ''' </summary>
    Protected ReadOnly Property _MYOB_CACHE_FILE() As Object
        Get
            Dim FileName As String = APP_TEMP_PATH

            If clCommon.Right(FileName, 1) <> "\" Then FileName &= "\"

            FileName &= _AppName & "\" & _Profile & "myob_category_cache.txt"
            Return FileName
        End Get
    End Property


    'get CustomList Values for a string (PK)
    Public Overloads Function GetRecords(Optional ByVal ListTypes As Object = Nothing, Optional ByVal intItemCategoryCustomListNumber As Integer = 0, Optional ByVal sValue As String = "", Optional ByVal bStatus As Boolean = False) As ADODB.Recordset

        Try
            Dim oItem As New Item("MYOB.Item", "ItemID", "MYOB.Import_Items")
            oItem._ConnectedDatabase = _ConnectedDatabase

            Dim nId As Integer = 0
            Dim strItemCategories As String = GetCategoryListFromCache()

            ' The highest existing ID is the text before the first ';' of each entry. Val turns an
            ' empty or non-numeric prefix into 0, so an empty cache leaves intMaxID at 0 and the
            ' first new value gets ID 1.
            Dim intMaxID As Integer = 0
            Dim strSplitCategories As String() = strItemCategories.Trim("|").Split("|")
            For Each strItem As String In strSplitCategories
                Dim intCustomListID As Integer = CInt(Val(strItem.Split(";")(0)))
                If intCustomListID > intMaxID Then intMaxID = intCustomListID
            Next

            Dim oItems
            Do
                ' Fetches items in pages of 500, sorted by Number, keeping only those whose custom
                ' list with the given number is set.
                oItems = oItem.GetDataObject("?$filter=CustomList" & intItemCategoryCustomListNumber & " ne null" & "&$skip=" & nId & "&$top=500&$orderby=Number", "")

                For Each oMyobItem As Global.MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item In oItems.items
                    If Not IsNothing(CallByName(oMyobItem, "CustomList" & intItemCategoryCustomListNumber, CallType.Get)) Then
                        'CallByName simulates field.value
                        Dim sCustomListName As String = CStr(CallByName(oMyobItem, "CustomList" & intItemCategoryCustomListNumber, CallType.Get).Label)
                        ' Pipe and semicolon are the cache delimiters, so they are replaced in the
                        ' value to keep each entry splittable into three parts.
                        Dim strItemCategoryValue As String = CallByName(oMyobItem, "CustomList" & intItemCategoryCustomListNumber, CallType.Get).Value.ToString.Trim.Replace("|", "-").Replace(";", ",")

                        ' The search text starts with ';' so it matches after any ID and checks
                        ' label and value together, ignoring case. With "|1;Colour;Red|", a value
                        ' "Blue" is not found, so intMaxID becomes 2 and "2;Colour;Blue|" is
                        ' appended, while "red" counts as already present.
                        If InStr(strItemCategories, ";" & sCustomListName & ";" & strItemCategoryValue & "|", CompareMethod.Text) <= 0 Then
                            intMaxID += 1
                            strItemCategories &= intMaxID & ";" & sCustomListName & ";" & strItemCategoryValue & "|"
                        End If
                    End If
                Next

                ' With a Count of 1200, requests are made at skips 0, 500, 1000 and 1500, and the
                ' loop ends after the last one.
                If nId < oItems.count Then
                    nId = nId + 500
                Else
                    Exit Do
                End If
            Loop

            SaveCategoryListToCache(strItemCategories)
            Dim rs As New ADODB.Recordset
            rs.Fields.Append("CustomListID", ADODB.DataTypeEnum.adVarChar, 10)
            rs.Fields.Append("CustomListName", ADODB.DataTypeEnum.adVarChar, 50)
            rs.Fields.Append("CustomListText", ADODB.DataTypeEnum.adVarChar, 50)
            rs.Open()

            ' The lookup is rebuilt from the same entries. If no entry exists at all, the single
            ' empty piece has no second field, so the loop throws and the catch returns Nothing.
            nvcCustomIDValues = New NameValueCollection
            Dim strFields As String() = {"CustomListID", "CustomListName", "CustomListText"}
            For Each strItem As String In strItemCategories.Trim("|").Split("|")
                Dim strValues As String() = strItem.Split(";")
                rs.AddNew()
                rs.Fields("CustomListID").Value = strValues(0)
                rs.Fields("CustomListName").Value = strValues(1)
                rs.Fields("CustomListText").Value = strValues(2)
                rs.Update()

                ' Keys hold the value with an "I:" prefix but not the label. NameValueCollection
                ' joins repeated keys with commas, so a value listed under two labels maps to
                ' something like "2,5".
                nvcCustomIDValues.Add("I:" & strValues(2), strValues(0))
            Next
            rs.MoveFirst()
            Return rs

        Catch ex As Exception
            AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return Nothing
        End Try
    End Function

    Protected nvcCustomIDValues As NameValueCollection
    Public Function getValueID(ByVal sCustomListValue As String) As Integer
        Try
            If IsNothing(nvcCustomIDValues) Then LoadCategoryListFromCache()
            ' The lookup is loaded from the cache only when it has never been built. Val stops at
            ' the first non-numeric character, so a comma-joined entry yields its first ID.
            Return CInt(Val(nvcCustomIDValues("I:" & sCustomListValue)))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Public Function LoadCategoryListFromCache() As Boolean
        Try
            Dim CatList As String() = GetCategoryListFromCache().Split("|")
            nvcCustomIDValues = New NameValueCollection
            Dim sCatVals As String()
            For Each cat As String In CatList
                If InStr(cat, ";") > 0 Then
                    sCatVals = cat.Split(";")
                    nvcCustomIDValues.Add("I:" & sCatVals(2), sCatVals(0))
                End If
            Next
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetCategoryListFromCache() As String
        Try
            Dim ofData As StreamReader
            ' The result always starts with '|', and every line read is followed by '|'. Lines
            ' "1;A;X" and "2;A;Y" give "|1;A;X|2;A;Y|", and a missing file gives just "|".
            Dim strData As String = "|"
            Dim strNextLine As String

            If clCommon.FileExists(CStr(_MYOB_CACHE_FILE)) Then
                Try
                    ofData = File.OpenText(CStr(_MYOB_CACHE_FILE))
                Catch ex As Exception
                    AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to open myob category cache (" & _MYOB_CACHE_FILE & ") for reading", "")
                    Return "|"
                End Try

                Do Until ofData.Peek = -1
                    Try
                        strNextLine = ofData.ReadLine
                        strData &= strNextLine & "|"
                    Catch ex As Exception
                        AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.Warning, "Unable to read from myob category cache", "")
                    End Try
                Loop
                Try
                    ofData.Close()
                Catch ex As Exception
                    AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unable to close myob category cache (" & _MYOB_CACHE_FILE & ") after reading", "")
                    Return strData
                End Try
            End If
            Return strData
        Catch ex As Exception
            AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return "|"
        End Try
    End Function

    Public Function SaveCategoryListToCache(ByVal sCatIDList As String) As Boolean
        Try
            Dim ofData As StreamWriter
            Dim strNextLine As String

            ' CreateText overwrites the whole file. Outer pipes are trimmed so no blank first or
            ' last line is written, and a line that fails to write is skipped silently.
            ofData = File.CreateText(CStr(_MYOB_CACHE_FILE))
            For Each strNextLine In sCatIDList.Trim("|").Split("|")
                Try
                    ofData.WriteLine(strNextLine)
                Catch ex As Exception
                End Try
            Next
            ofData.Close()
            Return True
        Catch ex As Exception
            AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod().Name, ErrorSeverity.MinorError, "Unhandled Error", "")
            Return False
        End Try
    End Function

End Class
End Namespace
