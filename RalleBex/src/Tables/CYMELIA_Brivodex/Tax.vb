' Reads tax codes from the AccountRight company file and turns them into generic GETax entities.
' GetDataObject fetches a single unpaged range, while GetGenericItems builds an OData query string
' and pages through the codes 500 at a time. Each page goes through the same flag-and-result
' handshake with ProcessMYOBBrivodexOutput before oMYOBBrivodexObject is read. convertToGETax
' wraps each SDK TaxCode in a GEMYOBBrivodexTax and drops the ones that fail to load.
Imports MYOB.AccountRight.SDK.Services.GeneralLedger
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports RalleBex.Tables.GenericEntites.MYOBBrivodex

Namespace Tables.CYMELIA_Brivodex
    Public Class Tax : Inherits Tables.CYMELIA.Tax


        Public Sub New()
            MyBase.New("MYOB.TaxCodes", "TaxCodeID", "MYOB.Import_TaxCodes")
        End Sub

        Public Overrides Function Load(strIndex As String, Optional ExtraParams() As String = Nothing) As Boolean
        End Function

        Public Overrides Function GetDataObject(Optional sCriteria As String = "", Optional sOrdering As String = "") As Object

            Dim oService As TaxCodeService
            ' The localhost check decides, as in the account table, whether the OAuth key service
            ' is passed.
            If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                oService = New TaxCodeService(_ConnectedDatabase._configuration, Nothing, Nothing)
            Else
                oService = New TaxCodeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
            End If

            ' The flag is raised before every GetRange call. The result is read from
            ' oMYOBBrivodexObject only after ProcessMYOBBrivodexOutput returns True.
            bMYOBBrivodexStillRunning = True

            oService.GetRange(_ConnectedDatabase._company_file, Nothing, _ConnectedDatabase._credentials, Sub(code, y) MYOBHuxleyonGetComplete(code, y), AddressOf MYOBBrivodexOnError)

            If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "", LogErrors.LogEntries) Then
                Return False
            End If

            Return CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode))

        End Function

        Public Overrides Function GetGenericItems(oParams As GEParams) As List(Of Tables.GenericEntites.GETax)


            Try
                Dim sCriteria As String = oParams.getSQLCriteria
                ' Ordering is appended to the criteria with "&", so criteria "A" and ordering "B"
                ' become "A&B", while ordering alone stands by itself.
                If Not IsNothing(oParams.Ordering) AndAlso oParams.Ordering.Length > 0 Then
                    If sCriteria = "" Then
                        sCriteria = oParams.Ordering
                    Else
                        sCriteria = sCriteria & "&" & oParams.Ordering
                    End If
                End If
                Dim oService As TaxCodeService
                If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
                    oService = New TaxCodeService(_ConnectedDatabase._configuration, Nothing, Nothing)
                Else
                    oService = New TaxCodeService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
                End If

                Dim iSkip As Integer = 0
                Dim oList As New List(Of Tables.GenericEntites.GETax)

                If Trim(sCriteria).Length > 0 Then
                    sCriteria = Trim(sCriteria)
                Else
                    ' With no criteria or ordering, results default to being sorted by Code.
                    sCriteria = "$orderby=Code"
                End If
                Dim taxes As MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode)
                Do
                    ' Each page request is "?<criteria>&$skip=<n>&$top=500", so the pages start at
                    ' 0, 500, 1000 and so on.
                    Dim sCriteria_extension As String = "?" & Trim(sCriteria) & "&$skip=" & iSkip & "&$top=500"
                    bMYOBBrivodexStillRunning = True

                    oService.GetRange(_ConnectedDatabase._company_file, sCriteria_extension, _ConnectedDatabase._credentials, Sub(code, y) MYOBHuxleyonGetComplete(code, y), AddressOf MYOBBrivodexOnError)

                    If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, "", LogErrors.LogEntries) Then
                        ' A failed page returns Nothing for the whole call, and the items gathered
                        ' from earlier pages are dropped.
                        Return Nothing
                    End If


                    taxes = CType(oMYOBBrivodexObject, MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode))

                    For Each tax As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode In taxes.Items
                        ' convertToGETax returns Nothing when a code cannot be loaded; such a code
                        ' is left out of the list.
                        Dim oGETax As Tables.GenericEntites.GETax = convertToGETax(tax, oParams)
                        If Not IsNothing(oGETax) Then oList.Add(oGETax)
                        ' Keeps the Windows Forms message loop running while a long list is
                        ' converted.
                        System.Windows.Forms.Application.DoEvents()
                    Next

                    ' The loop stops once the skip reaches the Count of the latest page. With 1200
                    ' codes, pages at 0, 500 and 1000 are read, and the skip of 1500 ends the
                    ' loop. A count of 0 stops after one request.
                    iSkip += 500

                Loop While iSkip < taxes.Count


                Return oList
            Catch ex As Exception
                LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            End Try

        End Function

        Protected Overridable Function convertToGETax(clTax As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.TaxCode, oparams As GEParams) As Tables.GenericEntites.GETax
            Try
                Dim oTax As New Tables.GenericEntites.MYOBBrivodex.GEMYOBBrivodexTax
                ' The wrapper decides whether a code is usable; a False result or an exception
                ' both yield Nothing, and exceptions are also logged as minor errors.
                If Not oTax.LoadMYOBTax(clTax, oparams) Then
                    Return Nothing
                End If

                Return oTax


            Catch ex As Exception
                LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodBase.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
                Return Nothing
            End Try
        End Function
    End Class


End Namespace
