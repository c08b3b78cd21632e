' Maps the plugin table that links a product to a customsforall value through a custom field,
' built directly on MYSQL_Table. The constructor prefixes the table name with the configured
' prefix and uses id as the key. GetID finds the row for a product and value pair. RemoveByProduct
' clears a product's plugin data from both the product custom-field table and this table, in that
' order.
Imports RalleBex.Tables
Imports PrisaVel.Configuration
Imports IxraVel

Public Class VM2_ProductCustomPlgCustomsforall
    Inherits MYSQL_Table

    Protected _id As Int32
    Protected _customsforall_value_id As Int32
    Protected _virtuemart_product_id As Int32
    Protected _customfield_id As Int32

    Public Property id() As Int32
        Get
            Return _id
        End Get
        Set(ByVal Value As Int32)
            _id = Value
        End Set
    End Property

    Public Property customsforall_value_id() As Int32
        Get
            Return _customsforall_value_id
        End Get
        Set(ByVal Value As Int32)
            _customsforall_value_id = Value
        End Set
    End Property

    Public Property virtuemart_product_id() As Int32
        Get
            Return _virtuemart_product_id
        End Get
        Set(ByVal Value As Int32)
            _virtuemart_product_id = Value
        End Set
    End Property

    Public Property customfield_id() As Int32
        Get
            Return _customfield_id
        End Get
        Set(ByVal Value As Int32)
            _customfield_id = Value
        End Set
    End Property

    Public Sub New()
        ' Input and output both use the same prefixed table, with id as the key field.
        MyBase.New(modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_custom_plg_customsforall", "id", modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_custom_plg_customsforall", Nothing)

    End Sub

    ''' <summary>
    ''' Loads by primary key only; UserID is accepted but not passed on.
    ''' </summary>
    Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")

        'Call load by passing the primary key of this table
        MyBase.Load(RecordID, Nothing)

    End Sub

    Public Function GetID(ByVal ivirtuemart_product_id As Int32, _
                    ByVal icustomsforall_value_id As Int32) As Integer

        Try
            Dim sSQL As String

            sSQL = "SELECT id FROM  " & SafeName(_INPUT_TABLE) & " " & _
                "WHERE virtuemart_product_id = " & ivirtuemart_product_id & " AND " & _
                "customsforall_value_id = " & icustomsforall_value_id & ";"

            Dim dt As DataTable

            dt = Me.GetDataTable(sSQL)
            ' There is no IsNothing check here: if GetDataTable returns Nothing, the Rows access
            ' throws, and the Catch turns it into 0, the same value used for "no match".
            If dt.Rows.Count > 0 Then
                Return CType(dt.Rows(0).Item("id"), Integer)

            Else
                Return 0

            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    Public Function RemoveByProduct(ByVal ivirtuemart_product_id As Int32) As Boolean

        Try
            Dim sSQL As String

            ' The first delete removes the product's custom-field rows whose value is
            ' 'customfieldsforall' from the shared custom-field table. Its result is not checked.
            ' Only the outcome of the second delete, on this class's own table, is returned.
            sSQL = "DELETE FROM " & modTransfer.VALRALIA_OPTIONS.ShoppingCart.Virtuemart.GetConnectionOpt.table_prefix & "virtuemart_product_customfields WHERE " & _
                                    "customfield_value = 'customfieldsforall' AND virtuemart_product_id = " & ivirtuemart_product_id & ";"

            Me.ExecuteSQL(sSQL, False)

            sSQL = "DELETE FROM " & SafeName(_OUTPUT_TABLE) & " WHERE " & _
                "virtuemart_product_id = " & ivirtuemart_product_id & ";"

            Return Me.ExecuteSQL(sSQL, False)

        Catch ex As Exception

            Return False
        End Try

    End Function

End Class
