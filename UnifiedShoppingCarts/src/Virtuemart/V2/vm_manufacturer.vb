' Maps the Virtuemart manufacturers table and moves manufacturers between it and the generic
' manufacturer entities. GetRecordID finds a row by external_id. SaveRecord uses that lookup to
' choose between insert and update, and it fails early if no default vendor can be found. It then
' stores the main row. For new rows only, it writes a linked vm_manufacturer_en_gb row holding the
' name and slug, and removes the main row again if that write fails. getItems turns every table
' row into a GEVMManufacturer.
Imports RalleBex
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites

Namespace Virtuemart.V2
    Public Class vm_manufacturer
        Inherits vmTable

        ''' <summary>
        ''' Zero means the vendor has not been looked up yet. Once a positive id is found, later
        ''' SaveRecord calls on this instance skip the lookup.
        ''' </summary>
        Private _iVendorID As Integer = 0

        Public Property virtuemart_manufacturer_id As Integer?
        Public Property virtuemart_manufacturercategories_id As Integer?
        Public Property metarobot As String
        Public Property metaauthor As String
        Public Property hits As Integer?
        Public Property published As Integer?
        Public Property created_on As DateTime?
        Public Property created_by As Integer?
        Public Property modified_on As DateTime?
        Public Property modified_by As Integer?
        Public Property locked_on As DateTime?
        Public Property locked_by As Integer?
        Public Property external_id As String

        Public Sub New(sTableHeader As String)
            ' The index field is virtuemart_manufacturer_id, and GetRecordID selects it under the
            ' alias id.
            MyBase.New(sTableHeader & "virtuemart_manufacturers", "virtuemart_manufacturer_id", sTableHeader & "virtuemart_manufacturers", Nothing)
            JOOMLA_TABLE_HEADER = sTableHeader
        End Sub

        ''' <summary>
        ''' Returns the first matching id. Zero means no row matched or the query returned no table.
        ''' An exception from the query is passed on to the caller.
        ''' </summary>
        Public Function GetRecordID(sExternalID As String) As Integer
            Dim iRecordID As Integer

            Try
                Dim sSql As String
                ' Nothing is treated as an empty string. Backslashes and single quotes are doubled
                ' so the value stays inside the quoted literal. For example, a\b'c becomes
                ' a\\b''c.
                Dim sSafeExternalID As String = If(sExternalID, "").Replace("\", "\\").Replace("'", "''")

                sSql = "SELECT " & SafeName(_INDEX_FIELD) & " AS id FROM " & SafeName(_INPUT_TABLE) & " WHERE `external_id` = '" & sSafeExternalID & "';"
                Dim oDataTable As DataTable = GetDataTable(sSql)

                If Not IsNothing(oDataTable) Then
                    For Each oDataRow As DataRow In oDataTable.Rows
                        ' Only the first matching row is read. If the table has no rows, iRecordID
                        ' keeps its default of 0.
                        iRecordID = oDataRow("id")

                        Exit For
                    Next
                Else
                    iRecordID = 0
                End If

            Catch ex As Exception
                ' A bare Throw passes the exception on with its original stack trace.
                Throw
            End Try

            Return iRecordID

        End Function

        ''' <summary>
        ''' Return the manufacturers
        ''' </summary>
        ''' <returns></returns>
        Public Shadows Function getItems(oParams As GEManufacturerParams, ByRef _LogErrors As clsErrorLogging) As List(Of GEManufacturer)
            Try

                Dim oListOfManufacturers As New List(Of GEManufacturer)

                ' A single query loads every manufacturer row. Each row that LoadDataRow accepts
                ' becomes one list entry, and rejected rows are silently dropped.
                Dim oDataTable As DataTable = GetDataRecords("", "", True)

                For Each oDataRow As DataRow In oDataTable.Rows

                    Dim aManufacturer As New GEVMManufacturer

                    If aManufacturer.LoadDataRow(oDataRow) Then
                        ' Val turns the column into a number. For example, "1" gives 1 and the
                        ' manufacturer is active, while "0" or non-numeric text gives 0 and it is
                        ' inactive.
                        aManufacturer.isActiveField = (Val(oDataRow("published")) > 0)

                        oListOfManufacturers.Add(aManufacturer)
                    End If

                Next

                Return oListOfManufacturers

            Catch ex As Exception
                ' On any exception the caller receives Nothing rather than an empty list.
                Return Nothing
            End Try

        End Function

        ''' <summary>
        ''' Save a new or existing record in the Virtuemart manufacturer table
        ''' </summary>
        ''' <param name="grManufacturer"></param>
        ''' <param name="oParams"></param>
        ''' <param name="_LogErrors"></param>
        ''' <returns></returns>
        Public Function SaveRecord(grManufacturer As GEManufacturer, bNewRecord As Boolean, oParams As GEManufacturerParams, ByRef _LogErrors As clsErrorLogging) As Boolean
            Try

#Region "Setup"

                Dim bSuccessful As Boolean = True

                ' A separate instance holds the row being saved, so this object's own properties
                ' stay untouched. It receives the same connection below.
                Dim oVirtuemartRecord As New vm_manufacturer(JOOMLA_TABLE_HEADER)
                Dim oLanguageRecord As New vm_manufacturer_en_gb(JOOMLA_TABLE_HEADER)

                Dim bRecordExists As Boolean = False

#End Region

                Dim oVendor As vm_vendor

                If _iVendorID <= 0 Then
                    oVendor = New vm_vendor(JOOMLA_TABLE_HEADER)
                    ' The vendor table is queried through this object's connection.
                    oVendor._ConnectedDatabase = Me._ConnectedDatabase

                    _iVendorID = oVendor.getDefaultVendorID()

                    If _iVendorID <= 0 Then
                        _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.Major, "Unable to add Manufacturer, can't find a default vendor", "Name: " & grManufacturer.displayNameField & "")
                        Return False
                    End If
                End If

#Region "Virtuemart Record"

                With oVirtuemartRecord
                    ._ConnectedDatabase = Me._ConnectedDatabase
                    ' GetRecordID returns 0 when no row carries this external id, which marks the
                    ' save as an insert.
                    .virtuemart_manufacturer_id = .GetRecordID(grManufacturer.internalIdField)

                    ' Exists?
                    bNewRecord = (.virtuemart_manufacturer_id <= 0)

                    If bRecordExists And bNewRecord = False Then
                        ' Record exists, return...
                        Return True
                    End If

                    ' Only inserts get external_id, a creation time and published = 1. For an
                    ' existing row, only its id is set on this object.
                    If bNewRecord Then
                        .external_id = grManufacturer.internalIdField
                        .created_on = modUnifiedMagento.clCommon.MYSQLDateTime(Now)
                        .modified_on = Now
                        .published = 1
                    End If

                    ' Link the inputs
                    ._external_id = grManufacturer.internalIdField

                End With

#End Region

                ' If the main row cannot be stored, a Major error is logged and False is returned
                ' before the language table is touched.
                If oVirtuemartRecord.Store(False, "", False) Then
                    ' Continue

                    ' We need the ID from the virtuemart_manufacturer record to link 

                    If bNewRecord Then
                        With oLanguageRecord
                            ._ConnectedDatabase = Me._ConnectedDatabase
                            ' Value throws if the id is still Nothing after Store. The outer Catch
                            ' then logs the error and returns False.
                            .virtuemart_manufacturer_id = .GetRecordID(oVirtuemartRecord.virtuemart_manufacturer_id.Value)

                            .mf_name = grManufacturer.displayNameField.Trim
                            ' The slug comes from the trimmed name, made safe by MakeSKUSafe and
                            ' then lowercased.
                            .slug = clCommon.MakeSKUSafe(.mf_name).ToLower

                            ' If the text row fails, the new main row is removed so that no
                            ' manufacturer is left without a name. The method then returns False.
                            If Not .Store(True, "", False) Then
                                ' Error saving the join records, delete the virtuemart record to avoid problems
                                oVirtuemartRecord.Remove()
                                _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.Critical, "Error saving Manufacturer, couldn't save the Manufacturer text", "Name: (" & grManufacturer.displayNameField & ")")
                                bSuccessful = False
                            End If

                        End With

                    End If

                Else
                    _LogErrors.AddGenericErrorOld(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.Major, "Unable to add Manufacturer", "Name: " & grManufacturer.displayNameField & "")
                    Return False
                End If

                ' True covers both stored inserts and updates. Updates never write the language
                ' row.
                Return bSuccessful

            Catch ex As Exception
                ' Any exception is logged together with the exception object, and the save reports
                ' False.
                _LogErrors.AddGenericErrorOld(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod().Name, ErrorSeverity.Major, "Unhandled Error ", "Name: " & grManufacturer.displayNameField)
                Return False
            End Try

        End Function

    End Class

End Namespace
