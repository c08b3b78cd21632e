' Reads and writes store product categories through the WooCommerceNET v3 client, keeping each
' category's external ID in an HTML comment at the end of its description. getInternalID pages
' through all categories once to fill iCategoryMap and answers later lookups from that cached map.
' getItems pages the same way to return GEDepartment entries, and SaveRecord writes a GEDepartment
' back with a fresh hidden comment. Each method builds a new WCObject from _WooCommerceService and
' polls its task while calling Application.DoEvents. Failures are logged to the passed
' clsErrorLogging and reported as Nothing or False instead of being thrown.
Imports System.Reflection
Imports RalleBex
Imports RalleBex.Tables.GenericEntites
Imports WooCommerceNET
Imports WooCommerceNET.WooCommerce.v3

Namespace WooCommerce
    Public Class ProductCategory
        Inherits RalleBex.Tables.GenericDBObject
        Public _WooCommerceService As RestAPI
        Protected wc As WCObject
        Public ProductCategoryEntry As WooCommerceNET.WooCommerce.v3.ProductCategory

        ''' <summary>
        ''' Maps the external ID found in a description comment to the store's category ID. Nothing
        ''' means the map is not loaded yet, so the first getInternalID call fills it and later
        ''' calls reuse it without asking the store again.
        ''' </summary>
        Protected iCategoryMap As Dictionary(Of Integer, Integer) = Nothing

        ''' <summary>
        ''' Returns the store category ID for an external ID, 0 when no category carries that
        ''' external ID, and Nothing after any error, so callers have to tell 0 apart from Nothing.
        ''' </summary>
        Public Function getInternalID(ByVal externalid As Integer, ByRef _LogErrors As clsErrorLogging) As Integer?
            Try
                If IsNothing(iCategoryMap) Then
                    wc = New WCObject(_WooCommerceService)

                    Dim options As New Dictionary(Of String, String)()
                    ' Pages are requested from 1 upwards until one comes back empty; for example,
                    ' pages of 10, 10 and 5 categories are followed by a fourth, empty request
                    ' that ends the loop.
                    Dim iPage As Integer = 1
                    options.Add("page", iPage.ToString)
                    Dim bDone As Boolean = False

                    While Not bDone
                        Dim lstCategories As Task(Of List(Of WooCommerceNET.WooCommerce.v3.ProductCategory)) = wc.Category.GetAll(options)

                        ' The task is polled in 100 ms waits with Application.DoEvents between
                        ' them so the UI keeps handling messages; a failed request surfaces as an
                        ' exception that the Catch handles.
                        Do While Not lstCategories.IsCompleted
                            lstCategories.Wait(100)
                            Application.DoEvents()
                        Loop
                        If lstCategories.Result.Count > 0 Then
                            If IsNothing(iCategoryMap) Then iCategoryMap = New Dictionary(Of Integer, Integer)
                            For Each _item In lstCategories.Result
                                'Load External ID from end of Description field using HTML comment markers
                                If InStr(_item.description, "<!--") > 0 Then
                                    ' For "Shoes<!--external_id=7-->", splitting on "<!--" gives
                                    ' "Shoes" and "external_id=7-->", and cutting the second piece
                                    ' at "-->" leaves "external_id=7"; only the first comment in a
                                    ' description is read.
                                    Dim tArray As String() = _item.description.Split(New String() {"<!--"}, StringSplitOptions.None)
                                    Dim strCommentFields As String = tArray(1).Split(New String() {"-->"}, StringSplitOptions.None)(0).Trim

                                    If Left(strCommentFields.ToLower, Len("external_id")) = "external_id" Then
                                        ' Only the text between the first and any second "=" is
                                        ' used. CType throws on a non-numeric value, which sends
                                        ' the whole load to the Catch.
                                        Dim values = strCommentFields.Split("=")
                                        If values.Count > 1 Then
                                            If Not iCategoryMap.ContainsKey(CType(values(1), Integer)) Then
                                                iCategoryMap.Add(CType(values(1), Integer), CInt(_item.id))
                                            Else
                                                _LogErrors.AddGenericError(Nothing, "ProductCategory", "getInternalID", ErrorSeverity.Normal, "Categories with Duplicate external ID's found", "ExternalID:" & values(1) & ", Internal IDs: " & _item.id & ", " & iCategoryMap(CType(values(1), Integer)))
                                                ' The map built so far is discarded, so later calls
                                                ' load it again.
                                                iCategoryMap = Nothing
                                                Return Nothing
                                            End If
                                        End If
                                    End If
                                End If

                            Next
                        Else
                            bDone = True
                        End If

                        Application.DoEvents()

                        iPage += 1
                        options.Clear()
                        options.Add("page", iPage.ToString)
                    End While
                End If

                If iCategoryMap.ContainsKey(externalid) Then
                    Return iCategoryMap(externalid)
                Else
                    Return 0
                End If

            Catch ex As Exception
                ' Clearing the map here means a load that failed partway is never reused; the next
                ' call pages through the store again.
                iCategoryMap = Nothing
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled Error", "")
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Fetches every category again on each call, without using iCategoryMap, and returns one
        ''' GEDepartment per category; on any error it returns Nothing, never a partial list.
        ''' </summary>
        Public Function getItems(ByRef _LogErrors As clsErrorLogging) As List(Of GEDepartment)
            Try
                wc = New WCObject(_WooCommerceService)

                Dim options As New Dictionary(Of String, String)()
                Dim iPage As Integer = 1
                options.Add("page", iPage.ToString)
                Dim lstResults As New List(Of GEDepartment)
                Dim bDone As Boolean = False

                While Not bDone
                    Dim lstCategories As Task(Of List(Of WooCommerceNET.WooCommerce.v3.ProductCategory)) = wc.Category.GetAll(options)
                    Do While Not lstCategories.IsCompleted
                        lstCategories.Wait(100)
                        Application.DoEvents()
                    Loop
                    If lstCategories.Result.Count > 0 Then

                        Dim tList As List(Of WooCommerceNET.WooCommerce.v3.ProductCategory) = lstCategories.Result

                        For Each _item In tList
                            Dim tEntry As New GEDepartment
                            tEntry.internalIdField = CStr(_item.id.Value)
                            tEntry.slug = _item.slug

                            'Load External ID from end of Description field using HTML comment markers
                            If InStr(_item.description, "<!--") > 0 Then
                                Dim tArray As String() = _item.description.Split(New String() {"<!--"}, StringSplitOptions.None)
                                Dim strCommentFields As String = tArray(1).Split(New String() {"-->"}, StringSplitOptions.None)(0).Trim

                                If Left(strCommentFields.ToLower, Len("external_id")) = "external_id" Then
                                    Dim values = strCommentFields.Split("=")
                                    If values.Count > 1 Then
                                        ' Unlike getInternalID, Val is used here, so a non-numeric
                                        ' value does not fail: "7x" gives "7" and "abc" gives "0".
                                        tEntry.externalIdField = CType(Val(values(1)), String)
                                    End If
                                End If
                            End If
                            tEntry.displayNameField = _item.name
                            ' The full description is kept with its hidden comment; SaveRecord
                            ' strips that comment before writing the description again.
                            tEntry.webDescriptionField = _item.description
                            lstResults.Add(tEntry)

                            Application.DoEvents()
                        Next
                        Application.DoEvents()

                        iPage += 1
                        options.Clear()
                        options.Add("page", iPage.ToString)
                    Else
                        bDone = True
                    End If

                End While
                Return lstResults
            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled Error", "")
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Writes one department as a category, adding it when bNewRecord is True and otherwise
        ''' updating the category whose ID is internalIdField. Returns True on success and False
        ''' after logging any failure.
        ''' </summary>
        Public Function SaveRecord(ByVal grDepartment As GEDepartment, ByVal bNewRecord As Boolean, ByRef _LogErrors As clsErrorLogging) As Boolean
            Try
                wc = New WCObject(_WooCommerceService)
                Dim newCategory As New WooCommerceNET.WooCommerce.v3.ProductCategory
                newCategory.slug = grDepartment.slug
                newCategory.name = grDepartment.displayNameField

                ' internalIdField must convert to a ULong; text that cannot be converted throws
                ' and ends in the Catch.
                newCategory.id = CType(grDepartment.internalIdField, ULong)
                If Not IsNothing(grDepartment.webDescriptionField) Then
                    ' Everything from the first "<!--" on is dropped, which removes the old hidden
                    ' comment before a fresh one is appended. For example,
                    ' "Shoes<!--external_id=7-->" with external ID 7 is saved unchanged.
                    newCategory.description = grDepartment.webDescriptionField.Split(New String() {"<!--"}, StringSplitOptions.None)(0)
                End If

                ' Concatenating onto a Nothing description gives just the marker, so a department
                ' with no description and external ID "7" is saved as "<!--external_id=7-->".
                If Not IsNothing(grDepartment.externalIdField) Then
                    newCategory.description += "<!--external_id=" + grDepartment.externalIdField + "-->"
                End If


                ' Add or update the record
                Dim taskResult As Task(Of WooCommerceNET.WooCommerce.v3.ProductCategory)
                If bNewRecord Then
                    taskResult = wc.Category.Add(newCategory, Nothing)
                Else
                    ' Update takes the ID as an Integer, so CInt throws for an ID above
                    ' Integer.MaxValue.
                    taskResult = wc.Category.Update(CInt(newCategory.id), newCategory, Nothing)
                End If


                ' If the task fails during one of these waits, Wait throws and the Catch logs it;
                ' the Exception check below covers a failure seen only after the loop has ended.
                While Not taskResult.IsCompleted
                    taskResult.Wait(100)
                    Application.DoEvents()
                End While

                ' Dig out result and errors
                Dim taxProduct As Task(Of WooCommerceNET.WooCommerce.v3.ProductCategory) = taskResult
                If IsNothing(taxProduct.Exception) Then
                    Return True
                Else
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.High, "Unable to add Department (Department: " + grDepartment.displayNameField + "), " + taxProduct.Exception.Message, grDepartment.externalIdField)
                    Return False
                End If

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType.Name, MethodBase.GetCurrentMethod.Name, ErrorSeverity.High, "Unhandled Error (Department: " + grDepartment.displayNameField + ")", "")
                Return False
            End Try

        End Function


    End Class
End Namespace
