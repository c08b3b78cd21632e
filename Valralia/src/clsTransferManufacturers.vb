Imports RalleBex
Imports IxraVel

Partial Public MustInherit Class clsTransferManufacturers
    Inherits clsUSTransfer

    ''' <summary>
    ''' Table whose records list the manufacturers already transferred, read through their
    ''' CustomListID values. It must be assigned before RunFunction runs, because RunFunction sets
    ''' its connection and reads from it.
    ''' </summary>
    Public DatabaseManufacturerRecord As RalleBex.Tables.GenericTable
    ''' <summary>
    ''' Derived classes write one manufacturer to the destination. True counts it as succeeded and
    ''' False counts it as failed.
    ''' </summary>
    Protected MustOverride Function AddGenericItem(ByVal clManufacturer As RalleBex.Tables.GenericEntites.GEManufacturer) As Boolean
    Public Sub New()
        _Description = "Manufacturers"
    End Sub
    Public Overrides Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As IxraVel.TransferStatus
        Dim rstMYOBManufacturer As ADODB.Recordset = Nothing
        Try

            Dim Skipped As Integer = 0
            Dim Succeeded As Integer = 0
            Dim Failed As Integer = 0

            Dim dtExceptions As DataTable

            Dim MYOB As RalleBex.Common.clsMYOBConnection = New RalleBex.Common.clsMYOBConnection
            Dim USData As RalleBex.Common.clsMYSQLNetConnection = New RalleBex.Common.clsMYSQLNetConnection


            Dim MYOBTable As RalleBex.Tables.CYMELIA.CustomList = New RalleBex.Tables.CYMELIA.CustomList
            Dim ManufacturerID As Integer

            Dim ManufacturerIDList As ArrayList


            'get id
            ManufacturerID = GetCustomListNumberID("Item Manufacturer")
            ' A lookup result of zero or less means no custom list was chosen for manufacturers.
            ' In that case a warning is logged, nothing is transferred, and the function still
            ' returns Success because Failed stays zero.
            If ManufacturerID > 0 Then

                MYOB.BindDB(MYOBDB)
                USData.BindDB(MYSQLDB)
                ' The connection has to be assigned before GetDataRecords, which reads through it.
                DatabaseManufacturerRecord._ConnectedDatabase = MYSQLDB

                dtExceptions = DatabaseManufacturerRecord.GetDataRecords("", "", True)

                If bolGlobalCancel Then Return TransferStatus.Cancel

                rstMYOBManufacturer = MYOBTable.GetRecords(RalleBex.Tables.CYMELIA.ListTypes.Item, CStr(ManufacturerID), "", False)
                ' An empty source list ends with Success before the progress bar or status label
                ' are touched.
                If rstMYOBManufacturer.EOF Then Return TransferStatus.Success

                ManufacturerIDList = New ArrayList

                ' The empty placeholder sits at index 0 so the IndexOf test below can use "<= 0".
                ' With existing IDs "12" and "15", the list is ["", "12", "15"]. A source ID of
                ' "15" finds index 2 and is skipped. "20" gives -1 and is added. A blank ID
                ' matches index 0 and is also added.
                ManufacturerIDList.Insert(0, "")

                For Each r As DataRow In dtExceptions.Rows
                    ManufacturerIDList.Add(r.Item("CustomListID").ToString)
                    If bolGlobalCancel Then Return TransferStatus.Cancel
                Next

                FormProgressBar.Value = 0
                FormProgressBar.Maximum = rstMYOBManufacturer.RecordCount
                lblStatusLabel.Text = "Transferring Item Manufacturers " & FormProgressBar.Value & " of " & FormProgressBar.Maximum

                Do While rstMYOBManufacturer.EOF = False

                    If bolGlobalCancel Then Return TransferStatus.Cancel

                    ' Source IDs are trimmed before comparison. The stored IDs are not trimmed, so
                    ' a stored value with spaces will not match.
                    If ManufacturerIDList.IndexOf(rstMYOBManufacturer.Fields("CustomListID").Value.ToString.Trim) <= 0 Then
                        If AddGenericItem(New RalleBex.Tables.GenericEntites.GEManufacturer With {.internalIdField = rstMYOBManufacturer.Fields("CustomListID").Value.ToString.Trim, .displayNameField = rstMYOBManufacturer.Fields("CustomListText").Value.ToString.Trim}) Then
                            Succeeded += 1
                        Else
                            Failed += 1
                        End If
                    Else
                        Skipped += 1
                    End If

                    ' The bar advances once per record whatever the outcome, so it reaches Maximum
                    ' after the last record.
                    FormProgressBar.Increment(1)
                    lblStatusLabel.Text = "Transferring Item Manufacturers " & FormProgressBar.Value & " of " & FormProgressBar.Maximum & " (Succeeded: " & Succeeded & ", Skipped: " & Skipped & ", Failed: " & Failed & ")"
                    ' Pending window events are processed between records, so the form redraws
                    ' during a long transfer.
                    Application.DoEvents()

                    ' Without MoveNext the EOF test never changes and the loop never ends.
                    rstMYOBManufacturer.MoveNext()

                Loop

            Else
                _LogErrors.AddGenericError(Nothing, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.Warning, "Unable to transfer manufacturers.  You haven't selected a custom list in MYOB for the manufacturers", "")
            End If

            ' Any failed add makes the whole run a Failure. Skipped records do not.
            If Failed > 0 Then Return TransferStatus.Failure
            Return TransferStatus.Success

        Catch e As Exception
            ' Any exception is logged with this class and method name and reported as Failure
            ' rather than rethrown.
            _LogErrors.AddGenericError(e, Me.GetType().Name, System.Reflection.MethodBase.GetCurrentMethod().Name, RalleBex.ErrorSeverity.Errors, "Unhandled Error", "")
            Return TransferStatus.Failure
        Finally
            ' Runs on every exit, including the early cancel and empty-list returns. The state
            ' check stops it from closing a recordset that was never created or is already closed.
            If rstMYOBManufacturer IsNot Nothing AndAlso (rstMYOBManufacturer.State And ADODB.ObjectStateEnum.adStateOpen) <> 0 Then
                rstMYOBManufacturer.Close()
            End If
        End Try

    End Function
End Class
