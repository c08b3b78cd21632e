' Maps GESale field names (keys) to source column names (values) for sales, covering ids, numbers,
' dates, freight, totals and notes. The constructor replaces the base class's
' nvcRecordsetMapString with a new collection, so only these pairs remain.
Imports System.Web
Imports Xero.Api.Core.Model
Imports Xero.Api.Infrastructure.OAuth
Imports Xero.NetStandard.OAuth2.Model.Accounting


Namespace Tables.GenericEntites.Xero
Public Class GEXeroSale
        Inherits GESale

    Public Sub New()
        MyBase.nvcRecordsetMapString = New System.Collections.Specialized.NameValueCollection
        MyBase.nvcRecordsetMapString.Add("internal_id", "SaleID")

        MyBase.nvcRecordsetMapString.Add("document_number", "InvoiceNumber")
        MyBase.nvcRecordsetMapString.Add("cust_po_number", "CustomerPONumber")

        MyBase.nvcRecordsetMapString.Add("sale_date", "InvoiceDate")

        ' Freight is mapped twice, tax-exclusive and tax-inclusive, each from its own column.
        MyBase.nvcRecordsetMapString.Add("freight_exclusive_amount", "TaxExclusiveFreight")

        MyBase.nvcRecordsetMapString.Add("freight_inclusive_amount", "TaxInclusiveFreight")

        MyBase.nvcRecordsetMapString.Add("sale_exclusive_total_lines", "TotalLines")

        MyBase.nvcRecordsetMapString.Add("sale_memo", "Memo")

        MyBase.nvcRecordsetMapString.Add("sale_comment", "Comment")
    End Sub
End Class
End Namespace
