' Builds and caches lists of distinct custom-list label/value pairs taken from MYOB AccountRight
' inventory items, with one list for categories and one for manufacturers. getDepartments,
' getManufacturers and GetRecords each read the matching cache text file and page through items
' 500 at a time. They append any unseen pair with the next numeric ID, write the cache back and
' return the whole list as an in-memory ADODB Recordset. The same pass refills nvcCustomIDValues,
' which maps value text to ID for getValueID, so that map holds whichever list was built last. In
' memory a list is one "|"-delimited string of "ID;Label;Value" entries; on disk it is one entry
' per line.
Imports RalleBex.ModTransfer
Imports RalleBex.Tables.CYMELIA
Imports ADODB
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace Tables.CYMELIA_Brivodex
Public Class CustomList
    Inherits CYMELIA.CustomList

    Protected DOCUMENTS_PATH As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
    ''' <summary>
    ''' Field initializers run in declaration order, so _AppName is still Nothing here and this
    ''' evaluates to the common application data folder plus a trailing "\"; setting AppName later
    ''' does not change it.
    ''' </summary>
    Protected APP_TEMP_PATH As String = DOCUMENTS_PATH & "\" & _AppName
    Protected _AppName As String = ""
    Protected _Profile As String = ""
    ''' <summary>
    ''' Maps "I:" plus the value text to the entry ID string. Each list-building method and
    ''' LoadCategoryListFromCache rebuild it, so it reflects the last list loaded. A default
    ''' NameValueCollection compares keys case-insensitively, and adding an existing key appends the
    ''' new ID after a comma.
    ''' </summary>
    Protected nvcCustomIDValues As System.Collections.Specialized.NameValueCollection

    ''' <summary>
    ''' Profile is prefixed straight onto the cache file names, so each profile gets its own cache
    ''' files.
    ''' </summary>
    Public Property Profile() As String
        Get
            Return _Profile
        End Get
        Set(value As String)
            _Profile = value
        End Set
    End Property

    ''' <summary>
    ''' AppName becomes the cache folder name through the two cache file properties.
    ''' </summary>
    Public Property AppName() As String
        Get
            Return _AppName
        End Get
        Set(value As String)
            _AppName = value
        End Set
    End Property

    Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams As String() = Nothing) As Boolean

    End Function


    ''' <summary>
    ''' APP_TEMP_PATH already ends with "\", so no separator is added here. AppName becomes a
    ''' folder, and Profile is joined to the file name with no separator. For example, AppName
    ''' "Shop" and Profile "Main" give the common application data folder, then
    ''' Shop\Mainmyob_category_cache.txt.
    ''' </summary>
    Protected ReadOnly Property _MYOB_CATEGORY_CACHE_FILE
        Get
            Dim _CACHE_PATH = APP_TEMP_PATH
            If Right(_CACHE_PATH, 1) <> "\" Then _CACHE_PATH = _CACHE_PATH & "\"
            Return _CACHE_PATH & _AppName & "\" & _Profile & "myob_category_cache.txt"
        End Get
    End Property


    ''' <summary>
    ''' Uses the same layout as the category file but ends in myob_manufacturer_cache.txt, so
    ''' category and manufacturer caches never share a file.
    ''' </summary>
    Protected ReadOnly Property _MYOB_MANUFACTURER_CACHE_FILE
        Get
            Dim _CACHE_PATH = APP_TEMP_PATH
            If Right(_CACHE_PATH, 1) <> "\" Then _CACHE_PATH = _CACHE_PATH & "\"
            Return _CACHE_PATH & _AppName & "\" & _Profile & "myob_manufacturer_cache.txt"
        End Get
    End Property

    ''' <summary>
    ''' Merges the item custom list chosen by oParams.CategoryListID into the category cache and
    ''' returns every cached entry as a Recordset. It returns Nothing on any failure, without
    ''' logging.
    ''' </summary>
    Public Overridable Function getDepartments(ByVal oParams As GEParams)

        Try

            Dim oItem As New Item

            oItem._ConnectedDatabase = _ConnectedDatabase

            Dim objItems = Nothing
            Dim lstOffset As Integer = 0
            Dim lstLimit As Integer = 500
            Dim strCriteria As String

            Dim strCategories As String = GetCategoryListFromCache()
            ' Trimming the outer pipes and splitting gives one "ID;Label;Value" entry per element;
            ' here it is used only to find the highest ID.
            Dim arr() As String = strCategories.Trim("|").Split("|")

            strCriteria = oParams.GetJsonCriteria
            ' When GetJsonCriteria is empty, the query string begins with "&$skip=" and carries no
            ' filter.
            If Trim(strCriteria).Length > 0 Then strCriteria = "$filter=" & Trim(strCriteria)

            ' Val reads only leading digits, so an empty entry counts as 0. New entries continue
            ' from the highest ID; for example, cached IDs 1, 2 and 7 make the next new entry 8.
            Dim iMaxCustomListID = 0
            For Each _listvalue In arr
                Dim sCustomListID As Integer = Val(_listvalue.Split(";")(0))
                If sCustomListID > iMaxCustomListID Then iMaxCustomListID = sCustomListID
            Next
            Dim iLinesRead = 0

            While True

                objItems = oItem.GetDataObject(strCriteria & "&$skip=" & lstOffset & "&$top=" & lstLimit & "&$orderby=Number")

                Application.DoEvents()

                ' A Nothing or Boolean result counts as a failed fetch, and the same page is
                ' requested again, up to three tries in all. After a third straight failure the
                ' code falls through, the member access on that result throws, and the outer Catch
                ' returns Nothing.
                If IsNothing(objItems) Then
                    iLinesRead = iLinesRead + 1
                    If iLinesRead < 3 Then
                        Application.DoEvents()
                        Continue While
                    End If
                End If
                If objItems.GetType Is GetType(Boolean) Then
                    iLinesRead = iLinesRead + 1
                    If iLinesRead < 3 Then
                        Application.DoEvents()
                        Continue While
                    End If
                End If

                Application.DoEvents()


                For Each oItemOUT As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item In objItems.items

                    ' CallByName reads the property named "CustomList" plus CategoryListID, such
                    ' as CustomList2, so the list number picks which of the item's custom lists is
                    ' read.
                    If Not IsNothing(CallByName(oItemOUT, "CustomList" & oParams.CategoryListID, CallType.Get)) Then
                        Dim sCustomListKey As String = CallByName(oItemOUT, "CustomList" & oParams.CategoryListID, CallType.Get).Label
                        ' Replacing "|" and ";" keeps the value from breaking the entry and field
                        ' delimiters of the cache string.
                        Dim sCustomListValue As String = CallByName(oItemOUT, "CustomList" & oParams.CategoryListID, CallType.Get).Value.ToString.Trim.Replace("|", "-").Replace(";", ",")
                        Dim sFullCustomListLine As String = ";" & sCustomListKey & ";" & sCustomListValue & "|"
                        ' The search text ";Label;Value|" ignores the numeric ID, and
                        ' CompareMethod.Text makes the match case-insensitive. For example, cache
                        ' "|3;Cat;Shoes|" plus an item with Cat/Hats becomes
                        ' "|3;Cat;Shoes|3;Cat;Shoes|4;Cat;Hats|" minus the repeat, that is
                        ' "|3;Cat;Shoes|4;Cat;Hats|", while Cat/SHOES adds nothing.
                        If InStr(strCategories, sFullCustomListLine, CompareMethod.Text) <= 0 Then
                            iMaxCustomListID = iMaxCustomListID + 1
                            strCategories = strCategories & iMaxCustomListID & ";" & sCustomListKey & ";" & sCustomListValue & "|"
                        End If
                    End If

                    Application.DoEvents()
                Next

                ' The offset is checked against objItems.count after each page. With a count of
                ' 1200, pages at 0, 500, 1000 and 1500 are fetched before the loop exits.
                ' Resetting iLinesRead gives every page its own three tries.
                If lstOffset >= objItems.count Then Exit While
                lstOffset = lstOffset + 500
                iLinesRead = 0
            End While

            ' The cache is written before the Recordset is built, so new IDs persist even if the
            ' build below fails.
            SaveCategoryListToCache(strCategories)

            ' This recordset has no connection; all fields must be appended before Open.
            Dim rs As New Recordset()
            rs.Fields.Append("CustomListID", DataTypeEnum.adVarChar, 10)
            rs.Fields.Append("CustomListName", DataTypeEnum.adVarChar, 50)
            rs.Fields.Append("CustomListText", DataTypeEnum.adVarChar, 50)

            rs.Open()

            nvcCustomIDValues = New System.Collections.Specialized.NameValueCollection
            Dim arrReqFields() As String = {"CustomListID", "CustomListName", "CustomListText"}

            Dim catArray() As String = strCategories.Trim("|").Split("|")

            ' Each entry needs three ";" parts. A list holding only "|" leaves a single empty
            ' element, so sList(1) throws and the method returns Nothing.
            For Each strLine In catArray
                Dim sList() As String = strLine.Split(";")

                rs.AddNew()
                rs.Fields("CustomListID").Value = sList(0)
                rs.Fields("CustomListName").Value = sList(1)
                rs.Fields("CustomListText").Value = sList(2)
                rs.Update()

                nvcCustomIDValues.Add("I:" & sList(2), sList(0))
            Next

            ' Leaves the cursor on the first record for the caller.
            rs.MoveFirst()

            Return rs

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Follows the same flow as getDepartments, but reads the property named by ManufacturerListID
    ''' and uses the manufacturer cache. It also replaces nvcCustomIDValues with manufacturer
    ''' values, so getValueID looks up manufacturers until a category list is loaded again.
    ''' </summary>
    Public Overridable Function getManufacturers(ByVal oParams As GEParams)

        Try

            Dim oItem As New Item

            oItem._ConnectedDatabase = _ConnectedDatabase

            Dim objItems = Nothing
            Dim lstOffset As Integer = 0
            Dim lstLimit As Integer = 500
            Dim strCriteria As String

            Dim strManufacturers As String = getManufacturerListFromCache()
            Dim arr() As String = strManufacturers.Trim("|").Split("|")

            strCriteria = oParams.GetJsonCriteria
            If Trim(strCriteria).Length > 0 Then strCriteria = "$filter=" & Trim(strCriteria)

            Dim iMaxCustomListID = 0
            For Each _listvalue In arr
                Dim sCustomListID As Integer = Val(_listvalue.Split(";")(0))
                If sCustomListID > iMaxCustomListID Then iMaxCustomListID = sCustomListID
            Next
            Dim iLinesRead = 0

            While True

                objItems = oItem.GetDataObject(strCriteria & "&$skip=" & lstOffset & "&$top=" & lstLimit & "&$orderby=Number")

                Application.DoEvents()

                If IsNothing(objItems) Then
                    iLinesRead = iLinesRead + 1
                    If iLinesRead < 3 Then
                        Application.DoEvents()
                        Continue While
                    End If
                End If
                If objItems.GetType Is GetType(Boolean) Then
                    iLinesRead = iLinesRead + 1
                    If iLinesRead < 3 Then
                        Application.DoEvents()
                        Continue While
                    End If
                End If

                Application.DoEvents()


                For Each oItemOUT As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item In objItems.items

                    If Not IsNothing(CallByName(oItemOUT, "CustomList" & oParams.ManufacturerListID, CallType.Get)) Then
                        Dim sCustomListKey As String = CallByName(oItemOUT, "CustomList" & oParams.ManufacturerListID, CallType.Get).Label
                        Dim sCustomListValue As String = CallByName(oItemOUT, "CustomList" & oParams.ManufacturerListID, CallType.Get).Value.ToString.Trim.Replace("|", "-").Replace(";", ",")
                        Dim sFullCustomListLine As String = ";" & sCustomListKey & ";" & sCustomListValue & "|"
                        If InStr(strManufacturers, sFullCustomListLine, CompareMethod.Text) <= 0 Then
                            iMaxCustomListID = iMaxCustomListID + 1
                            strManufacturers = strManufacturers & iMaxCustomListID & ";" & sCustomListKey & ";" & sCustomListValue & "|"
                        End If
                    End If

                    Application.DoEvents()
                Next

                If lstOffset >= objItems.count Then Exit While
                lstOffset = lstOffset + 500
                iLinesRead = 0
            End While

            SaveManufacturerListToCache(strManufacturers)

            Dim rs As New Recordset()
            rs.Fields.Append("CustomListID", DataTypeEnum.adVarChar, 10)
            rs.Fields.Append("CustomListName", DataTypeEnum.adVarChar, 50)
            rs.Fields.Append("CustomListText", DataTypeEnum.adVarChar, 50)

            rs.Open()

            nvcCustomIDValues = New System.Collections.Specialized.NameValueCollection
            Dim arrReqFields() As String = {"CustomListID", "CustomListName", "CustomListText"}

            Dim catArray() As String = strManufacturers.Trim("|").Split("|")

            For Each strLine In catArray
                Dim sList() As String = strLine.Split(";")

                rs.AddNew()
                rs.Fields("CustomListID").Value = sList(0)
                rs.Fields("CustomListName").Value = sList(1)
                rs.Fields("CustomListText").Value = sList(2)
                rs.Update()

                nvcCustomIDValues.Add("I:" & sList(2), sList(0))
            Next

            rs.MoveFirst()

            Return rs

        Catch ex As Exception
            Return Nothing
        End Try

    End Function


    ''' <summary>
    ''' Works as a category-cache variant in which the custom list number comes from
    ''' intItemCategoryCustomListNumber. The query keeps only items whose chosen list is set, and no
    ''' caller criteria are used. Failures are logged before Nothing is returned.
    ''' </summary>
    Public Function GetRecords(Optional ByVal ListTypes As Object = Nothing, Optional ByVal intItemCategoryCustomListNumber As Integer = 0, Optional ByVal sValue As String = "", Optional bStatus As Boolean = False) As Recordset

        Try

            Dim oItem As New Item

            oItem._ConnectedDatabase = _ConnectedDatabase

            Dim objItems = Nothing
            Dim lstOffset As Integer = 0
            Dim lstLimit As Integer = 500

            Dim strCategories As String = GetCategoryListFromCache()
            Dim arr() As String = strCategories.Trim("|").Split("|")

            Dim iMaxCustomListID = 0
            For Each _listvalue In arr
                Dim sCustomListID As Integer = Val(_listvalue.Split(";")(0))
                If sCustomListID > iMaxCustomListID Then iMaxCustomListID = sCustomListID
            Next
            Dim iLinesRead = 0

            While True

                ' Unlike the other two queries, this one starts with "?". A list number of 2 makes
                ' the first request "?$filter=CustomList2 ne
                ' null&$skip=0&$top=500&$orderby=Number".
                objItems = oItem.GetDataObject("?$filter=CustomList" & intItemCategoryCustomListNumber & " ne null" & "&$skip=" & lstOffset & "&$top=" & lstLimit & "&$orderby=Number")

                Application.DoEvents()

                If IsNothing(objItems) Then
                    iLinesRead = iLinesRead + 1
                    If iLinesRead < 3 Then
                        Application.DoEvents()
                        Continue While
                    End If
                End If
                If objItems.GetType Is GetType(Boolean) Then
                    iLinesRead = iLinesRead + 1
                    If iLinesRead < 3 Then
                        Application.DoEvents()
                        Continue While
                    End If
                End If

                Application.DoEvents()


                For Each oItemOUT As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Item In objItems.items

                    If Not IsNothing(CallByName(oItemOUT, "CustomList" & intItemCategoryCustomListNumber, CallType.Get)) Then
                        Dim sCustomListKey As String = CallByName(oItemOUT, "CustomList" & intItemCategoryCustomListNumber, CallType.Get).Label
                        Dim sCustomListValue As String = CallByName(oItemOUT, "CustomList" & intItemCategoryCustomListNumber, CallType.Get).Value.ToString.Trim.Replace("|", "-").Replace(";", ",")
                        Dim sFullCustomListLine As String = ";" & sCustomListKey & ";" & sCustomListValue & "|"
                        If InStr(strCategories, sFullCustomListLine, CompareMethod.Text) <= 0 Then
                            iMaxCustomListID = iMaxCustomListID + 1
                            strCategories = strCategories & iMaxCustomListID & ";" & sCustomListKey & ";" & sCustomListValue & "|"
                        End If
                    End If

                    Application.DoEvents()
                Next

                If lstOffset >= objItems.count Then Exit While
                lstOffset = lstOffset + 500
                iLinesRead = 0
            End While

            SaveCategoryListToCache(strCategories)

            Dim rs As New Recordset()
            rs.Fields.Append("CustomListID", DataTypeEnum.adVarChar, 10)
            rs.Fields.Append("CustomListName", DataTypeEnum.adVarChar, 50)
            rs.Fields.Append("CustomListText", DataTypeEnum.adVarChar, 50)

            rs.Open()

            nvcCustomIDValues = New System.Collections.Specialized.NameValueCollection
            Dim arrReqFields() As String = {"CustomListID", "CustomListName", "CustomListText"}

            Dim catArray() As String = strCategories.Trim("|").Split("|")

            For Each strLine In catArray
                Dim sList() As String = strLine.Split(";")

                rs.AddNew()
                rs.Fields("CustomListID").Value = sList(0)
                rs.Fields("CustomListName").Value = sList(1)
                rs.Fields("CustomListText").Value = sList(2)
                rs.Update()

                nvcCustomIDValues.Add("I:" & sList(2), sList(0))
            Next

            rs.MoveFirst()

            Return rs

        Catch ex As Exception
            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Looks the value text up in nvcCustomIDValues and loads the category cache first if no map
    ''' exists. Val keeps only the leading number. A missing key gives 0, and a value stored under
    ''' two labels reads as, for example, "4,9" and returns 4. The result is -1 only when the load
    ''' or the lookup throws.
    ''' </summary>
    Public Function getValueID(ByVal sCustomListValue As String) As Integer
        Try
            If IsNothing(nvcCustomIDValues) Then
                LoadCategoryListFromCache()
            End If
            Return Val(nvcCustomIDValues("I:" & sCustomListValue))
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the map from the category cache only. It splits without trimming and skips elements
    ''' lacking ";", such as the empty ones left by the outer pipes. An entry with fewer than three
    ''' parts throws, which returns False and leaves the map partly filled.
    ''' </summary>
    Public Function LoadCategoryListFromCache() As Boolean
        Try

            Dim catArray() As String = GetCategoryListFromCache().Split("|")

            Dim arrItem() As String
            nvcCustomIDValues = New System.Collections.Specialized.NameValueCollection

            For Each catItem In catArray
                If InStr(catItem, ";") > 0 Then
                    arrItem = catItem.Split(";")
                    nvcCustomIDValues.Add("I:" & arrItem(2), arrItem(0))
                End If
            Next
            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Categories and manufacturers share GetListFromCache; only the file differs.
    ''' </summary>
    Public Function GetCategoryListFromCache() As String
        Return GetListFromCache(_MYOB_CATEGORY_CACHE_FILE)
    End Function



    Public Function getManufacturerListFromCache() As String
        Return GetListFromCache(_MYOB_MANUFACTURER_CACHE_FILE)
    End Function


    ''' <summary>
    ''' Joins the file's lines with leading and trailing pipes, so lines "1;Cat;Shoes" and
    ''' "2;Cat;Hats" give "|1;Cat;Shoes|2;Cat;Hats|". A missing file or an open failure gives "|".
    ''' The "|" after every entry lets the ";Label;Value|" search match the last entry as well.
    ''' </summary>
    Public Function GetListFromCache(sCacheFile As String) As String

        Try

            Dim strGroupsList As String = "|"

            If File.Exists(sCacheFile) Then

                Dim objStreamReader As StreamReader

                Try
                    objStreamReader = File.OpenText(sCacheFile)
                Catch ex As Exception
                    LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to open myob cache (" & sCacheFile & ") for reading")
                    Return "|"
                End Try

                Dim buffer As String
                ' A line that fails to read is logged and skipped, and reading continues while
                ' Peek reports more data.
                While objStreamReader.Peek() <> -1
                    Try
                        buffer = objStreamReader.ReadLine()
                        strGroupsList = strGroupsList & buffer & "|"
                    Catch ex As Exception
                        LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unable to read from myob cache")
                    End Try
                End While

                Try
                    objStreamReader.Close()
                Catch ex As Exception
                    LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unable to close myob cache (" & sCacheFile & ") after reading")
                    ' If closing fails, the text already read is still returned.
                    Return strGroupsList
                End Try

            End If

            Return strGroupsList

        Catch ex As Exception
            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
            Return "|"
        End Try

    End Function

    ''' <summary>
    ''' Both save wrappers differ only in the target file.
    ''' </summary>
    Public Function SaveCategoryListToCache(ByVal sCatIDList As String) As Boolean
        Return SaveListToCache(sCatIDList, _MYOB_CATEGORY_CACHE_FILE)
    End Function

    Public Function SaveManufacturerListToCache(ByVal sManuIDList As String) As Boolean
        Return SaveListToCache(sManuIDList, _MYOB_MANUFACTURER_CACHE_FILE)
    End Function

    ''' <summary>
    ''' Overwrites the file with one entry per line and drops the outer pipes, so GetListFromCache
    ''' restores the same string. A single failed write is ignored. If the file cannot be created,
    ''' for example because its folder is absent, the error is logged and the method returns False.
    ''' A list holding only "|" writes one blank line, which reads back as "||".
    ''' </summary>
    Public Function SaveListToCache(ByVal sIDList As String, sCacheFile As String) As Boolean

        Try
            Dim objStreamWriter As StreamWriter = File.CreateText(sCacheFile)

            For Each _listvalue In sIDList.Trim("|").Split("|")
                Try
                    objStreamWriter.WriteLine(_listvalue)
                Catch ex As Exception
                End Try
            Next

            objStreamWriter.Close()
            Return True
        Catch ex As Exception
            LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error")
            Return False
        End Try

    End Function

End Class
End Namespace
