Namespace Tables.MYOB
    Public Class CostCentre
        Inherits MYOB_Table
#Region "Properties"

        ''' <summary>
        ''' Setup Field Unique ID
        ''' </summary>
        ''' <remarks>Field Name: CostCentreID</remarks>
        Protected _CostCentreID As String

        ''' <summary>
        ''' Setup Field Cost Centre Name
        ''' </summary>
        ''' <remarks>Field Name: CostCentresName</remarks>
        Protected _CostCentresName As String

        ''' <summary>
        ''' Setup Field Cost Centre Identification
        ''' </summary>
        ''' <remarks>Field Name: CostCentresIdentification</remarks>
        Protected _CostCentresIdentification As String

        ''' <summary>
        ''' Setup Field Cost Centre Description
        ''' </summary>
        ''' <remarks>Field Name: CostCentresDescription</remarks>
        Protected _CostCentresDescription As String

        ''' <summary>
        ''' Setup Field 'Is the cost centre inactive' Property Procedures
        ''' </summary>
        ''' <remarks>Field Name: IsInactive</remarks>
        Protected _IsInactive As String

        ''' <summary>
        ''' Setup Property Field Procedures
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CostCentreID() As String
            Get
                ' Each property name matches its column name exactly. That lets Load copy the
                ' column in and UpdateFieldValues read the value back by name.
                Return _CostCentreID
            End Get
            Set(ByVal strNewValue As String)
                _CostCentreID = strNewValue
            End Set
        End Property

        ''' <summary>
        ''' Setup Property Field Procedures
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CostCentresName() As String
            Get
                Return _CostCentresName
            End Get
            Set(ByVal strNewValue As String)
                _CostCentresName = strNewValue
            End Set
        End Property

        ''' <summary>
        ''' Setup Property Field Procedures
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CostCentresIdentification() As String
            Get
                Return _CostCentresIdentification
            End Get
            Set(ByVal strNewValue As String)
                _CostCentresIdentification = strNewValue
            End Set
        End Property

        ''' <summary>
        ''' Setup Property Field Procedures
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property CostCentresDescription() As String
            Get
                Return _CostCentresDescription
            End Get
            Set(ByVal strNewValue As String)
                _CostCentresDescription = strNewValue
            End Set
        End Property

        ''' <summary>
        ''' Setup Property Field Procedures
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Property IsInactive() As String
            Get
                Return _IsInactive
            End Get
            Set(ByVal strNewValue As String)
                _IsInactive = strNewValue
            End Set
        End Property

#End Region

#Region "Methods"
        ''' <summary>
        ''' Input and output default to the same MYOB.CostCentres table. Either can be replaced per
        ''' instance. The "MYOB." prefix is kept when ValidateOutputFields queries OA_COLUMNS.
        ''' </summary>
        Sub New(Optional ByVal sInputTable As String = "MYOB.CostCentres", Optional ByVal sRecordID As String = "CostCentreID", Optional ByVal sOutputTable As String = "MYOB.CostCentres")
            MyBase.New(sInputTable, sRecordID, sOutputTable)
        End Sub

        ''' <summary>
        ''' Function used to load data into the properties of the CostCentre object
        ''' </summary>
        ''' <param name="RecordID"></param>
        ''' <param name="UserID"></param>
        ''' <remarks></remarks>
        Public Shadows Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
            ' This is Shadows, not Overrides, so a call through a MYOB_Table reference runs the
            ' base Load(String) instead. The Double is turned into text with CStr: 5 becomes "5",
            ' the default 0 loads CostCentreID '0', and values from 1E15 up come out in exponent
            ' form such as "1E+15". The Boolean returned by the base Load is discarded.
            MyBase.Load(CStr(RecordID))
        End Sub
#End Region

#Region "Viewers"
        ''' <summary>
        ''' (General sub)
        ''' Used for viewing the list of selected MYOB fields from within each table
        ''' </summary>
        ''' <param name="strCriteria"> An optional parameter used to specify the criteria used to view the selected MYOB fields</param>
        ''' <param name="Ordering">An optional parameter used to specify the ordering used to view the selected MYOB fields</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function GetRecords(Optional strCriteria As String = "", Optional Ordering As String = "", Optional MakeSafe As Boolean = True) As ADODB.Recordset
            Dim strHeader As String = _INPUT_TABLE
            ' The default ordering uses SafeName on the index field rather than the bracketed form that
            ' GetSimpleRecords builds. strCriteria and Ordering carry their own WHERE and ORDER BY.
            If Ordering = "" Then Ordering = "ORDER BY " & SafeName(_INDEX_FIELD)
            Dim strSQL As String = "SELECT * FROM " & _INPUT_TABLE & " " & strCriteria & " " & Ordering & ";"
            Return GetRecordset(strSQL)
        End Function
#End Region

    End Class
End Namespace
