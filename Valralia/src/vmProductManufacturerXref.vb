''' <summary>
''' Maps rows of the prefixed vm_product_mf_xref table, each of which links one product to one
''' manufacturer. It follows the same pattern as the category link class: Store looks up an existing
''' row with the same manufacturer_id and product_id when ToString matches a fresh instance. It
''' inserts if none is found and loads the match otherwise. Here, though, any exception in Store
''' returns False.
''' </summary>
Public Class vmProductManufacturerXref
    Inherits RalleBex.Tables.vmTable

#Region "Field Declarations..."

	''' <summary>
	''' The ids are text and are concatenated unquoted into SQL, so they must be numeric strings.
	''' </summary>
	Protected _id As String
    Protected _manufacturer_id As String
    Protected _product_id As String

#End Region


    Public Overridable Property id As String
        Get
            Return _id
        End Get
        Set(ByVal Value As String)
            _id = Value
        End Set
    End Property


    Public Overridable Property manufacturer_id As String
        Get
            Return _manufacturer_id
        End Get
        Set(ByVal Value As String)
            _manufacturer_id = Value
        End Set
    End Property


    Public Overridable Property product_id As String
        Get
            Return _product_id
        End Get
        Set(ByVal Value As String)
            _product_id = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New(VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_mf_xref", "id", VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "vm_product_mf_xref", Nothing)

    Me._INDEX_FIELD = "id"
    Me._IN_MYOB_FIELD_NAME = ""
    Me._JOOMLA_HEADER = VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix

  End Sub

  Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")


    MyBase.Load(RecordID, Nothing)


  End Sub

  ''' <summary>
  ''' strCriteria must carry its own WHERE keyword and Ordering its ORDER BY keyword; an empty
  ''' Ordering sorts by the index field.
  ''' </summary>
  Public Overrides Function GetRecords(Optional ByVal strCriteria As String = "", Optional ByVal Ordering As String = "", Optional ByVal MakeSafe As Boolean = True) As ADODB.Recordset

    Dim SQL As String
    Dim strTableName As String

    If Ordering = "" Then
      Ordering = "ORDER BY " & SafeName(Me._INDEX_FIELD)
    End If

    strTableName = _INPUT_TABLE
    If MakeSafe = True Then
      strTableName = SafeName(_INPUT_TABLE)
    End If


    SQL = (("SELECT * FROM " & strTableName & " ") + strCriteria + " " + Ordering) & ";"

    Return GetRecordset(SQL, "")

  End Function


  Public Overridable Function Store(Optional bolUpdateDuplicates As Boolean = False) As Boolean

    Try

      Dim dtMatches As DataTable
      Dim blankItem As vmProductManufacturerXref

      blankItem = New vmProductManufacturerXref()

      Dim SQL As String

      If Me.ToString() = blankItem.ToString Then

        dtMatches = New DataTable()
        SQL = "SELECT * FROM " & Me.SafeName(_INPUT_TABLE) _
                  & " WHERE manufacturer_id = " & _manufacturer_id & " AND product_id = " & _product_id & " ORDER BY " & Me.SafeName(_INDEX_FIELD) & ";"

        dtMatches = GetDataTable(SQL)

        If dtMatches.Rows.Count = 0 Then
          'No Match... Create New Link
          Return MyBase.Store(bolUpdateDuplicates, "", False)
        Else
          'Record matches, load it.
          MyBase.Load(Val(dtMatches.Rows(0).Item(_INDEX_FIELD).ToString()), Nothing)
        End If
        ' This is reached only after an existing link was loaded, so True here means a match was
        ' found, not that anything was saved.
        Return True

      Else
        ' In this branch bolUpdateDuplicates is ignored and False is passed.
        Return MyBase.Store(False, "", False)
      End If
    Catch ex As Exception
      ' A failed query, for example from empty ids, or a failed save ends here as False.
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Deletes every manufacturer link for the product; the result of ExecuteSQL is discarded.
  ''' </summary>
  Public Overridable Sub RemoveProductEntries(ByVal ProductID As Integer)

    Dim SQL As String

    SQL = "DELETE FROM " & SafeName(Me._OUTPUT_TABLE) & " WHERE product_id = " & ProductID & ";"
    ExecuteSQL(SQL, False)

  End Sub

End Class
