' Loads every tax code from MYOB.TaxCodes into generic GEMYOB19Tax entities, ordered by TaxCodeID.
' GetGenericItems reads the whole table and lets each entity load itself from the current row. It
' logs a minor error for a row that fails to load but still keeps that row. The recordset is
' closed whatever happens, and any failure is rethrown wrapped in a new exception.
Imports System.Windows.Forms
Imports RalleBex.Common.DatabaseFunctions
Imports RalleBex.Common
Imports RalleBex.USMySQLLib
Imports System.Reflection
Imports RalleBex.Tables.GenericEntites.MYOB19
Namespace Tables.CYMELIA_19 

Public Class Tax
    Inherits CYMELIA.Tax

    Sub New()
        MyBase.New("MYOB.TaxCodes", "TaxCodeID", "MYOB.Import_TaxCodes")

    End Sub

#Region "Generic Methods"


    Public Overrides Function GetGenericItems(oParams As GEParams) As List(Of GenericEntites.GETax)

        Try
            Dim sCriteria As String = oParams.getSQLCriteria
            Dim oTaxes As New List(Of GenericEntites.GETax)
            ' The SQL is fixed, so every tax code is returned in TaxCodeID order.
            Dim sSQL As String = "SELECT * FROM MYOB.TaxCodes ORDER BY TaxCodeID"

            Dim rs As ADODB.Recordset = GetRecordset(sSQL, "")
            Try

            Do While rs.EOF = False
                Dim oTax As New GEMYOB19Tax
                ' A row that fails to load is logged and still added, so the list has one entry
                ' per row.
                If oTax.LoadRecordset(rs) = False Then
                    _LogErrors.AddGenericError(Nothing, Me.GetType.Name, MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Error Loading MYOB Record", "")
                End If
                oTaxes.Add(oTax)
                ' DoEvents keeps the Windows Forms message loop running while a long table is
                ' read.
                Application.DoEvents()
                rs.MoveNext()
            Loop
            Finally
                ' The Finally closes the recordset only if it is still open, on both success and
                ' error.
                If rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            End Try

            Return oTaxes

        Catch ex As Exception
            ' The original exception is kept as the InnerException of the new one.
            Throw New Exception("Error retrieving item prices", ex)
        End Try

    End Function

#End Region

End Class

End Namespace
