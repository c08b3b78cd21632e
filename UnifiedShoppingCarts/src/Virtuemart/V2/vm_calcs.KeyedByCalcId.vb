' Maps rows of the prefixed virtuemart_calcs table onto public fields, keyed by calc_id, with the
' same prefixed name given to the base constructor as both input and output table.
Option Compare Text

Imports RalleBex.Tables

Namespace Virtuemart.V2

    Public Class vm_calcs
        Inherits vmTable

        Public calc_id As Integer?
        Public calc_value As Integer?
        Public virtuemart_shoppergroup_id As String
        Public variant_mod As String
        Public calc_kind As String
        Public calc_mathop As String
        Public publish_up As Date?
        Public publish_down As Date?

        Public vm_calc_country_property As vm_calc_country

        Public Sub New(sTableHeader As String)
            ' With a prefix of "jos_", both table arguments become "jos_virtuemart_calcs".
            MyBase.New(sTableHeader & "virtuemart_calcs", "calc_id", sTableHeader & "virtuemart_calcs")
            GenericTable._NAME_FIELD = "calc_mathop"
        End Sub


    End Class

End Namespace
