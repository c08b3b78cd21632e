' Copies tax codes from the connected accounting product to the website, adding only codes the
' website does not already have. RunFunction first indexes the website's tax classes from
' getTaxClasses by externalIdField. It then loads local codes with GetTaxCodes and calls
' AddTaxItem for each code whose internalIdField is not in that index, counting outcomes on the
' progress window. Subclasses override getTaxClasses and AddTaxItem. The global cancel flag is
' polled throughout and ends the run as NOTHING.
Imports RalleBex
Imports RalleBex.Tables.GenericEntites
Imports IxraVel

Namespace GenericTransfers
    Public MustInherit Class TransferTax
        Inherits IxraVel.clsUSTransfer
        Protected _transferlogo As Image
        ''' <summary>
        ''' The default Nothing makes the loop in RunFunction throw, which is logged as a website
        ''' retrieval error and returns FAIL.
        ''' </summary>
        Overridable Function getTaxClasses() As List(Of GETax)
            Return Nothing
        End Function
        ''' <summary>
        ''' With the default False, every missing tax code counts as a failure and the run ends as
        ''' FAIL.
        ''' </summary>
        Public Overridable Function AddTaxItem(ByVal clAccountingTax As GETax) As Boolean
            Return False
        End Function
        Public Overridable ReadOnly Property TransferLogo As Image
            Get
                Return _transferlogo
            End Get

        End Property
        Public Sub New()
            Me._Description = "Tax"
            REGISTRY_KEY = modTransfer.clCommon.RegistryKey
        End Sub
        Public Overrides Function RunFunction(ByRef pwProgressWindow As ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As IxraVel.TransferStatus
            Try
                Dim enmStatus As TransferStatus = TransferStatus.SUCCESS

                pwProgressWindow.ProcessName.Text = "Transferring Tax Codes"
                pwProgressWindow.ProcessImage.Image = My.Resources.transfer_tax
                pwProgressWindow.TransferDirectionImage.Image = My.Resources.transfer_direction_left
                Application.DoEvents()

                Dim d_externalIdField_items As Dictionary(Of String, Object) = New Dictionary(Of String, Object)

                Dim taxItems As List(Of GETax) = getTaxClasses()
                Try
                    ' A duplicate externalIdField makes Dictionary.Add throw, which also ends the
                    ' run as FAIL. Classes without an externalIdField are left out and so never
                    ' match a local code.
                    For Each taxItem As GETax In taxItems
                        If Not IsNothing(taxItem.externalIdField) Then
                            d_externalIdField_items.Add(taxItem.externalIdField, taxItem)
                        End If
                        Application.DoEvents()
                        If bolGlobalCancel Then
                            Return TransferStatus.NOTHING
                        End If
                    Next
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unable to retreive tax codes from website, cannot " & Description, "")
                    Return TransferStatus.FAIL
                End Try

                If bolGlobalCancel Then
                    Return TransferStatus.NOTHING
                End If
                Dim objTaxes As List(Of GETax)
                Try
                    pwProgressWindow.ProcessTask.Text = "Loading Tax Codes from " & _ConnectedAccountingProduct.AccountingName & ""
                    Dim taxParams As New GETaxParams
                    With taxParams
                        .ProgramDataPath = modTransfer.VALRALIA_TEMP_PATH
                    End With
                    ' Any exception while loading local codes is logged with the accounting
                    ' product's name and returns FAIL.
                    objTaxes = _ConnectedAccountingProduct.GetTaxCodes(taxParams)
                    Application.DoEvents()
                Catch ex As Exception
                    _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Severe, "Unable to retreive tax codes from " & _ConnectedAccountingProduct.AccountingName & ", cannot " & Description, "")
                    Return TransferStatus.FAIL
                End Try

                pwProgressWindow.ProcessTask.Text = pwProgressWindow.ProcessName.Text
                ' If GetTaxCodes returns Nothing, reading Count throws, and the outer handler
                ' returns FAIL.
                pwProgressWindow.ProcessTaskProgressBar.Maximum = objTaxes.Count
                pwProgressWindow.ProcessTaskProgress.Text = "Transferring Tax Codes " & pwProgressWindow.ProcessTaskProgressBar.Value & " of " & pwProgressWindow.ProcessTaskProgressBar.Maximum
                Application.DoEvents()
                If bolGlobalCancel Then
                    Return TransferStatus.NOTHING
                End If
                For Each objTax As GETax In objTaxes
                    Application.DoEvents()
                    If bolGlobalCancel Then
                        Return TransferStatus.NOTHING
                    End If

                    ' The local internalIdField is matched against the website's externalIdField.
                    ' A code already present is counted as Skipped. Otherwise AddTaxItem's result
                    ' counts as Succeeded or Failed, and a failure sets the status to FAIL while
                    ' the loop carries on.
                    If Not d_externalIdField_items.ContainsKey(objTax.internalIdField) Then
                        If AddTaxItem(objTax) Then
                            pwProgressWindow.Succeeded += 1
                        Else
                            pwProgressWindow.Failed += 1
                            enmStatus = TransferStatus.FAIL
                        End If
                    Else
                        pwProgressWindow.Skipped += 1
                    End If
                    Application.DoEvents()
                    If bolGlobalCancel Then
                        Return TransferStatus.NOTHING
                    End If
                Next
                ' Any failure also sets bolGlobalCancel, so other transfers that poll the flag
                ' will stop.
                If pwProgressWindow.Failed > 0 Then
                    bolGlobalCancel = True
                    Return TransferStatus.FAIL
                End If

                Return enmStatus
            Catch ex As Exception
                ' Unexpected exceptions here are logged as a warning rather than as severe, but
                ' the result is still FAIL.
                _LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.Warning, "Unhandled Error", "")
                Return TransferStatus.FAIL
            End Try

        End Function

    End Class

End Namespace
