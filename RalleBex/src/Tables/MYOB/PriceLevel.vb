Imports RalleBex.Common

Namespace Tables.MYOB
    Public Class PriceLevel
        Inherits MYOB_Table
#Region "Properties"

        ''' <summary>
        ''' Declarations. Set Key Default Field
        ''' </summary>
        ''' <remarks>Field Name: PriceLevelID</remarks>
        Private _PriceLevelID As String

        ''' <summary>
        ''' Price Level PriceLevelsDescription
        ''' </summary>
        ''' <remarks>Field Name: Description</remarks>
        Private _Description As String

        ''' <summary>
        ''' Specify whether the price has expired
        ''' </summary>
        ''' <remarks>Field Name: PriceLevelsIsInactive, 'Type any string. Record Y for expired</remarks>
        Private _ImportedPriceLevel As String

        ''' <summary>
        ''' Setup Properties for Tax Code Property
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks>Used for choosing the tax calculation method for each customer.</remarks>
        Private _ImportSalesTaxCalcMethod As String

        ''' <summary>
        ''' Setup Field Unique ID
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property PriceLevelID() As String
            Get
                ' PriceLevelID and Description have setters, so Load can clear them and fill
                ' them from the table.
                Return _PriceLevelID
            End Get
            Set(ByVal strNewValue As String)
                _PriceLevelID = strNewValue
            End Set
        End Property

        ''' <summary>
        ''' Setup Property Field Procedures
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal strNewValue As String)
                _Description = strNewValue
            End Set
        End Property

        ''' <summary>
        ''' Setup Properties for 'IsInactive' Property
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property IsInactive() As String
            Get
                ' IsInactive is backed by _ImportedPriceLevel, so Load fills that field from the
                ' IsInactive column.
                Return _ImportedPriceLevel
            End Get
            Set(ByVal strNewValue As String)
                _ImportedPriceLevel = strNewValue
            End Set
        End Property

        Public Property ImportSalesTaxCalcMethod() As String
            Get
                Return _ImportSalesTaxCalcMethod
            End Get
            Set(ByVal strNewValue As String)
                _ImportSalesTaxCalcMethod = strNewValue
            End Set
        End Property

#End Region

#Region "Methods"
        ''' <summary>
        ''' Sets the default MYOB table to be used
        ''' </summary>
        ''' <remarks>Default Table: Sets the default table for the each MYOB table the class maps to, along with the primary identifier.
        ''' In this case ‘MYOB.PriceLevels’ is the priceLevel table being used and sending information gathered from the Linked WooCommerce Shop Database to the MYOB table.</remarks>
        Sub New()
            ' Input and output are the same MYOB.PriceLevels table. The prefix is "MYOB.", so
            ' ValidateOutputFields keeps it when querying OA_COLUMNS.
            MyBase.New("MYOB.PriceLevels", "PriceLevelID", "MYOB.PriceLevels", Nothing)
        End Sub

#End Region

#Region "Viewry"

        ''' <summary>
        '''   (General sub)
        ''' Used for viewing the list of selected MYOB fields from within each table
        ''' </summary>
        ''' <param name="strCriteria"> An optional parameter used to specify the criteria used to view the selected MYOB fields</param>
        ''' <param name="Ordering">An optional parameter used to specify the ordering used to view the selected MYOB fields</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            ' The default ordering is ORDER BY [PriceLevelID]. strCriteria is inserted as given,
            ' so it must bring its own WHERE.
            If Ordering = "" Then
                Ordering = "ORDER BY " & _FIELD_HEADER_START & _INDEX_FIELD & _FIELD_HEADER_END
            End If

            Dim strSQL As String
            strSQL = "SELECT * FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"

            Return GetMYOBRecordset(strSQL, 0)

        End Function

#End Region

    End Class

End Namespace
