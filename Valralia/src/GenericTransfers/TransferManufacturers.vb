Imports System.Data.OleDb
Imports RalleBex
Imports IxraVel
Imports RalleBex.LogErrors
Imports RalleBex.AccountingProductConstants
Imports RalleBex.Tables
Imports RalleBex.Tables.GenericEntites
Imports System.Reflection

Namespace GenericTransfers
Public MustInherit Class TransferManufacturers
    Inherits clsTransferManufacturers


    Protected MustOverride Function getManufacturers() As List(Of GEManufacturer)

    Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As IxraVel.TransferStatus
        Try
            Dim tsFunctionStatus As TransferStatus = TransferStatus.Unknown

            pwProgressWindow.Reset()

            'Message on Progress Window
            pwProgressWindow.ProcessName.Text = "Manufacturers"
            pwProgressWindow.ProcessImage.Image = My.Resources.transfer_manufacturers
            pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
            Application.DoEvents()

            'Store ManufacturerID Field in Variable
            Dim lngCustomListNumberID As Integer = GetCustomListNumberID("Item Manufacturer")

            If lngCustomListNumberID <= 0 Then
                'Error Handler - No field in the accounting database
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Fatal, "Unable to " & _Description & ".  You haven't selected a custom list in the accounting system for the manufacturers.", "")
                Return tsFunctionStatus
            End If

            pwProgressWindow.ProcessTask.Text = "Loading Manufacturers from Website"
            Application.DoEvents()

            Dim glePropertiesList As List(Of GEManufacturer) = getManufacturers()

            If glePropertiesList Is Nothing Then
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Fatal, "Unable to retreive manfacturer list from the website, cannot transfer manufacturers", "")

                Return TransferStatus.Fatal
            End If

            'Load List of Manufacturers to exclude
            Dim aryURLProperties As ArrayList = New ArrayList
            Try
                'Add excluded Properties
                aryURLProperties.Insert(0, "")
                For Each objloopProperty As GEManufacturer In glePropertiesList
                    With objloopProperty
                        If Not IsNothing(.externalIdField) Then
                            aryURLProperties.Add(.externalIdField)
                        End If
                        Application.DoEvents()
                        If bolGlobalCancel Then Return TransferStatus.Cancel
                    End With
                Next

            Catch ex As Exception
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Fatal, "Unable to load existing items from website, cannot transfer categories", "")
                Return TransferStatus.Fatal
            End Try
            If bolGlobalCancel Then Return TransferStatus.Cancel

            Dim lstNewList As List(Of GEManufacturer)
            Try
                pwProgressWindow.ProcessTask.Text = "Loading manufacturers from " & _ConnectedAccountingProduct.AccountingName
                Dim params As RalleBex.GEManufacturerParams = New RalleBex.GEManufacturerParams() With {.ProgramDataPath = VALRALIA_TEMP_PATH, .ItemManufacturer = CStr(lngCustomListNumberID), .Profile = sProfile}
                lstNewList = _ConnectedAccountingProduct.GetManufacturers(params)
                Application.DoEvents()

            Catch ex As Exception
                _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Fatal, "Unable to retreive custom list from MYOB, cannot transfer category list", "")
                Return TransferStatus.Fatal
            End Try
            If bolGlobalCancel Then Return TransferStatus.Cancel

            pwProgressWindow.ProcessTaskProgressBar.Maximum = lstNewList.Count
            pwProgressWindow.ProcessTaskProgress.Text = "Transferring Item Manufacturers " & pwProgressWindow.ProcessTaskProgressBar.Value & " of " & pwProgressWindow.ProcessTaskProgressBar.Maximum
            Application.DoEvents()
            If bolGlobalCancel Then Return TransferStatus.Cancel

            For Each oGEManufacturer As GEManufacturer In lstNewList

                With oGEManufacturer
                    If bolGlobalCancel Then Return TransferStatus.Cancel

                    If aryURLProperties.IndexOf(.internalIdField) <= 0 Then
                        If AddGenericItem(oGEManufacturer) Then
                            'Saved Successfully
                            pwProgressWindow.Succeeded += 1
                        Else
                            pwProgressWindow.Failed += 1
                            tsFunctionStatus = TransferStatus.Fatal

                        End If
                    Else
                        pwProgressWindow.Skipped += 1
                    End If
                End With

                Application.DoEvents()
                If bolGlobalCancel Then Exit For
            Next

            If pwProgressWindow.Failed > 0 Then
                'There was a problem... probably need to cancel the entire transfer
                bolGlobalCancel = True
                Return TransferStatus.Fatal
            End If

            Return tsFunctionStatus
        Catch ex As Exception
            _LogErrors.AddGenericError(ex, Me.GetType().Name, MethodBase.GetCurrentMethod().Name, ErrorSeverity.Critical, "Unhandled Error", "")

            Return TransferStatus.Fatal
        End Try
    End Function
End Class
End Namespace
