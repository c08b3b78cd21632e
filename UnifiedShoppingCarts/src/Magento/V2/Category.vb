' Maps Magento 2 REST categories to a flat object: it sends new categories with a POST and reads
' the category tree back into one array. Store first copies the flat properties into a nested
' NewCategory payload, unless a payload with a name is already set. It carries external_id as the
' meta_keywords value "category-<id>". GetRecords fetches the root with its children_data tree,
' then gives each node below the root an external_id from CategoryIDList or reloads it in full
' through LoadFullCategory, which parses that same keyword back out. CategoryIDList must be set
' before GetRecords for the mapping to apply; without it every node below the root is reloaded.
Imports Newtonsoft.Json
Imports RestSharp
Imports Newtonsoft.Json.Linq

Namespace Magento.V2
    Public Class Category : Inherits MGObject

        ''' <summary>
        ''' The nullable properties let Store skip values that were never set instead of sending 0
        ''' or False.
        ''' </summary>
        Public Property id As Integer?
        Public Property name As String
        Public Property is_active As Boolean?
        Public Property position As Integer?
        Public Property level As Integer?
        Public Property product_count As Integer?
        ''' <summary>
        ''' Holds the raw JSON children array after deserialization; GetRecords and
        ''' LoadSubCategories walk it as JTokens.
        ''' </summary>
        Public Property children_data As Object
        Public Property parent_id As Integer?
        Public Property created_at As String
        Public Property updated_at As String
        ''' <summary>
        ''' Raw list of attribute_code/value objects from the API; a value whose code names a
        ''' property of this class is copied onto that property.
        ''' </summary>
        Public Property custom_attributes As Object
        Public Property attribute_code As String
        Public Property meta_description As String
        Public Property meta_keywords As String
        Public Property meta_title As String
        ''' <summary>
        ''' Not a field of its own in the payload: Store sends it as the meta_keywords value
        ''' "category-&lt;id&gt;", and reading fills it either from CategoryIDList or from that
        ''' keyword.
        ''' </summary>
        Public Property external_id As String

        ''' <summary>
        ''' Request body for a new category; its fields aren't nullable, so anything Store leaves
        ''' unset goes out as 0, False or null.
        ''' </summary>
        Class NewCategory
            Public parent_id As Integer
            Public name As String
            Public position As Integer
            Public level As Integer
            <JsonProperty("is_active")>
            Public isActive As Boolean
            <JsonProperty("custom_attributes")>
            Public _custom_attributes As CategoryCustomAttributes
        End Class

        Class CategoryCustomAttributes
            Public meta_description As String
            Public meta_keywords As String
            Public meta_title As String

        End Class

        ''' <summary>
        ''' Payload for Store; when it is Nothing or has no name, Store rebuilds it from the flat
        ''' properties above.
        ''' </summary>
        Public category As NewCategory

        Public Overrides Function Store() As Boolean
            Try
                Dim bCreate As Boolean = False
                ' A payload is rebuilt unless one with a name was supplied, so a caller can set
                ' category directly to send exactly that.
                If IsNothing(category) Then
                    bCreate = True
                Else
                    If IsNothing(category.name) Then
                        bCreate = True
                    End If
                End If
                If bCreate Then
                    category = New NewCategory

                    If Not IsNothing(parent_id) Then category.parent_id = parent_id

                    If Not IsNothing(name) Then category.name = name

                    If Not IsNothing(position) Then category.position = position

                    category._custom_attributes = New CategoryCustomAttributes
                    If Not IsNothing(meta_description) Then category._custom_attributes.meta_description = meta_description
                    ' For example, external_id "42" becomes meta_keywords "category-42", the form
                    ' LoadFullCategory parses back; the meta_keywords property of this object is
                    ' not copied.
                    If Not IsNothing(external_id) Then
                        category._custom_attributes.meta_keywords = "category-" & external_id
                    End If

                    If Not IsNothing(meta_title) Then category._custom_attributes.meta_title = meta_title

                    If Not IsNothing(level) Then category.level = level
                    If Not IsNothing(is_active) Then category.isActive = is_active


                End If
                ' If createRequest returns False, Store returns False and nothing is sent.
                If Not createRequest("categories/", RestSharp.Method.Post, "rest/V1/") Then Return False
                ' Me is serialized, so the body holds the category payload along with the flat
                ' properties.
                Request.AddStringBody(JsonConvert.SerializeObject(Me, Formatting.Indented), DataFormat.Json)

                Dim RestResponse As RestResponse = Client.ExecuteAsync(Request).Result
                If RestResponse.IsSuccessful Then
                    Return True
                Else
                    ' This exception is caught just below and wrapped again, so callers find the
                    ' Magento response text in the InnerException.
                    Throw New Exception("Can't store category " & category.name & " in Magento (category-" & external_id & ")" & vbCrLf & RestResponse.Content.ToString, RestResponse.ErrorException)
                End If
            Catch ex As Exception
                Throw New Exception("Unhandled Error: Can't store category in Magento", ex)
            End Try
        End Function

        Private varCategoryIDList As ArrayList

        ''' <summary>
        ''' The accounting number that CategoryIDList holds for a shop category, from lines such as
        ''' "12,category-345;"; -1 for "category-skip", 0 when there is none.
        ''' </summary>
        Protected Function GetMyobCategoryID(MagentoCategoryID As String) As Integer
            ' No list means no mapping, and the 0 makes callers fetch the full category.
            If IsNothing(varCategoryIDList) Then Return 0
            For Each sLine As String In varCategoryIDList
                ' Each line must contain a comma; the first field is compared as text with the id,
                ' so "12" matches category 12.
                Dim itemrecord As String() = sLine.Split(",")
                If itemrecord(0) = MagentoCategoryID Then
                    Dim sCategoryID As String = clCommon.Chop(itemrecord(1).Replace("category-", ""))
                    If sCategoryID = "skip" Then Return -1
                    ' Val reads only leading digits, so a trailing ";" is ignored, and a
                    ' non-numeric id gives 0, the same result as no mapping.
                    Return CInt(Val(sCategoryID))
                End If
            Next
            Return 0
        End Function

        Property CategoryIDList() As ArrayList
            Get
                Return varCategoryIDList
            End Get
            'For writing the variable
            Set(value As ArrayList)
                varCategoryIDList = value
            End Set
        End Property

        Public Overrides Function GetRecords(Optional sCriteria As String = "?searchCriteria") As Object()
            Dim result() As Category = Nothing
            Try
                ' Returns Nothing only when the request can't be created.
                If Not createRequest("categories/" & sCriteria, RestSharp.Method.Get, "rest/V1/") Then Return Nothing

                'Get the root category and all its children (with incompleted fields)
                Dim CategoryRoot As Category = JsonConvert.DeserializeObject(Of Category)(Client.ExecuteAsync(Request).Result.Content)
                ' The root is first in the result; each top-level child follows its own
                ' subcategories.
                clCommon.AddToArray(result, CategoryRoot)
                'Get each of the children category with a call to the API to complete the information (Like the name)
                For Each origCategory As Object In CategoryRoot.children_data
                    Dim categoryChild As Category = JsonConvert.DeserializeObject(Of Category)(origCategory.ToString)

                    ' The Integer id is converted to text for the comparison in GetMyobCategoryID.
                    Dim CategoryID As Integer = GetMyobCategoryID(categoryChild.id.Value)
                    Dim children_data As Object
                    ' Comparing an Integer with Nothing tests for 0, so only unmapped ids are
                    ' reloaded; a "skip" mapping (-1) just sets external_id to "-1".
                    If CategoryID = Nothing Then
                        children_data = categoryChild.children_data
                        ' The children_data from the root response is saved and restored around
                        ' the reload, so the walk keeps using the tree already fetched.
                        categoryChild = LoadFullCategory(categoryChild.id.Value)
                        categoryChild.children_data = children_data
                    Else
                        categoryChild.external_id = CategoryID
                    End If

                    If Not IsNothing(categoryChild.custom_attributes) Then
                        For Each attribute In categoryChild.custom_attributes
                            ' GetProperty matches the attribute code against a public property of
                            ' Category, and CallByName then sets it; for example, code
                            ' "meta_title" fills meta_title.
                            If Not categoryChild.GetType.GetProperty(attribute("attribute_code")) Is Nothing Then 'if the property exist in the category
                                CallByName(categoryChild, attribute("attribute_code"), CallType.Set, attribute("value")) 'then define the value
                            End If
                        Next
                    End If
                    LoadSubCategories(result, categoryChild.children_data)
                    categoryChild.parent_id = CategoryRoot.parent_id
                    clCommon.AddToArray(result, categoryChild)
                Next

                Return result
            Catch ex As Exception
                Throw New Exception("Can't load categories from Magento" & vbCrLf & ex.Message, ex)
            End Try

        End Function

        ''' <summary>
        ''' Fetches one category and takes external_id from the first meta_keywords entry that
        ''' starts with "category". For example, "sale,category-42" gives "42". Throws when the
        ''' category can't be loaded.
        ''' </summary>
        Function LoadFullCategory(id As Integer) As Category
            Try
                createRequest("categories/" & id, RestSharp.Method.Get, "rest/V1/")
                ' The result of createRequest isn't checked, so this call sends whatever Request
                ' currently holds.
                Dim categoryChild As Category = JsonConvert.DeserializeObject(Of Category)(Client.ExecuteAsync(Request).Result.Content)
                If Not IsNothing(categoryChild.custom_attributes) Then
                    For Each attribute In categoryChild.custom_attributes
                        If Not categoryChild.GetType.GetProperty(attribute("attribute_code")) Is Nothing Then 'if the property exist in the category
                            CallByName(categoryChild, attribute("attribute_code"), CallType.Set, attribute("value")) 'then define the value
                        End If
                        ' This runs for each attribute after the generic copy; only the first
                        ' keyword with the "category" prefix sets external_id.
                        If (attribute("attribute_code") = "meta_keywords") Then
                            For Each keyword As String In CStr(attribute("value")).Split(","c)
                                If Left(keyword, 8).ToString.ToLower = "category" Then
                                    categoryChild.external_id = keyword.Replace("category-", "")
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
                Return categoryChild
            Catch ex As Exception
                Throw New Exception("Can't load category " & id & " from Magento" & vbCrLf & ex.Message, ex)
            End Try
        End Function

        ''' <summary>
        ''' Walks the tree recursively and appends each category after its own subcategories. An
        ''' exception stops the walk and is thrown on to the caller.
        ''' </summary>
        Function LoadSubCategories(ByRef SubCategoryList As Category(), ByRef children_data As JArray) As Boolean
            ' SubCategoryList is ByRef so that an array replaced while appending reaches the
            ' caller at each level of the recursion.
            Try
                For Each origCategory As JToken In children_data
                    ' Each child is handled as in GetRecords: mapped ids get external_id, and the
                    ' others are reloaded with their tree kept.
                    Dim categoryChild As Category = JsonConvert.DeserializeObject(Of Category)(origCategory.ToString)

                    Dim CategoryID As Integer = GetMyobCategoryID(categoryChild.id.Value)
                    Dim childrenData As Object
                    If CategoryID = Nothing Then
                        childrenData = categoryChild.children_data
                        categoryChild = LoadFullCategory(categoryChild.id.Value)
                        categoryChild.children_data = childrenData
                    Else
                        categoryChild.external_id = CategoryID
                    End If

                    If Not IsNothing(categoryChild.custom_attributes) Then
                        For Each attribute In categoryChild.custom_attributes
                            If Not categoryChild.GetType.GetProperty(attribute("attribute_code")) Is Nothing Then 'if the property exist in the category
                                CallByName(categoryChild, attribute("attribute_code"), CallType.Set, attribute("value")) 'then define the value
                            End If
                        Next

                    End If
                    ' children_data is read late-bound, and recursion happens only when the array
                    ' is non-empty.
                    If categoryChild.children_data.count > 0 Then
                        LoadSubCategories(SubCategoryList, categoryChild.children_data)
                    End If
                    clCommon.AddToArray(SubCategoryList, categoryChild)
                Next
            Catch ex As Exception
                ' Errors from nested levels are wrapped once per level, so the message grows with
                ' the depth of the tree.
                Throw New Exception("Can't load subcategories from Magento" & vbCrLf & ex.Message, ex)
            End Try

        End Function

        Public Overrides Function RemoveRecords() As Boolean
            Throw New NotImplementedException()
        End Function

    End Class

End Namespace
