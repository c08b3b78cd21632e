' Defines data holders that XmlSerializer turns into landed-cost and tax-detail XML under the
' service's common platform namespace. LandedCostSummary items are gathered into
' PurchLandedCostList, and TaxDetails items into TaxDetailsList. Each list also carries a
' replaceAll attribute. LandedCostData stands alone as a category-and-amount pair. Each property
' only reads or writes its backing field, so nothing here validates or calculates. Each Double or
' LandedCostSource value has an ignored ...Specified flag: the value is written only when its flag
' is True, and reading XML sets the flag when the element is present.
Option Strict Off
Option Explicit On

Imports System

Namespace com.netsuite.webservices
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class LandedCostData
        
        ''' <summary>
        ''' Reference-typed, so no Specified flag is needed: leaving it Nothing omits the
        ''' costCategory element.
        ''' </summary>
        Private costCategoryField As RecordRef
        
        ''' <summary>
        ''' A Double can't be Nothing, so without amountFieldSpecified a 0 and a value never set
        ''' would serialize the same way.
        ''' </summary>
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        Public Property costCategory() As RecordRef
            Get
                Return Me.costCategoryField
            End Get
            Set
                Me.costCategoryField = value
            End Set
        End Property
        
        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML, but XmlSerializer still finds it by its
        ''' name pattern. For example, setting amount to 12.5 and leaving amountSpecified False
        ''' sends no amount element at all.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class PurchLandedCostList
        
        ''' <summary>
        ''' Each item is written as its own landedCost element directly inside the list, with no
        ''' wrapper element. Nothing or an empty array writes no items.
        ''' </summary>
        Private landedCostField() As LandedCostSummary
        
        ''' <summary>
        ''' Starts True to match the DefaultValueAttribute on replaceAll, so a new list leaves the
        ''' attribute out.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("landedCost")>  _
        Public Property landedCost() As LandedCostSummary()
            Get
                Return Me.landedCostField
            End Get
            Set
                Me.landedCostField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlSerializer skips an attribute whose value equals its DefaultValue, so only
        ''' replaceAll="false" ever appears in the output. When reading, a missing attribute leaves
        ''' the initializer's True in place.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class LandedCostSummary
        
        Private categoryField As RecordRef
        
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Value-typed like amount, so it has its own flag. If sourceSpecified stays False, source
        ''' is omitted even when it holds a non-default member.
        ''' </summary>
        Private sourceField As LandedCostSource
        
        Private sourceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Leaving this Nothing omits the transaction element.
        ''' </summary>
        Private transactionField As RecordRef
        
        ''' <summary>
        ''' Elements are written in the order these properties are declared, so reordering them
        ''' changes the element order in the XML.
        ''' </summary>
        Public Property category() As RecordRef
            Get
                Return Me.categoryField
            End Get
            Set
                Me.categoryField = value
            End Set
        End Property
        
        Public Property amount() As Double
            Get
                Return Me.amountField
            End Get
            Set
                Me.amountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set this to True together with amount when sending. After deserialization, it tells a
        ''' received 0 apart from an amount that was never sent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = value
            End Set
        End Property
        
        Public Property source() As LandedCostSource
            Get
                Return Me.sourceField
            End Get
            Set
                Me.sourceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Without this flag, source is not serialized, whatever sourceField holds.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property sourceSpecified() As Boolean
            Get
                Return Me.sourceFieldSpecified
            End Get
            Set
                Me.sourceFieldSpecified = value
            End Set
        End Property
        
        Public Property transaction() As RecordRef
            Get
                Return Me.transactionField
            End Get
            Set
                Me.transactionField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TaxDetailsList
        
        ''' <summary>
        ''' Items are written as repeated taxDetails elements with no wrapper. Nothing writes no
        ''' items.
        ''' </summary>
        Private taxDetailsField() As TaxDetails
        
        ''' <summary>
        ''' Kept equal to the DefaultValueAttribute below, so a new list serializes without
        ''' replaceAll.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("taxDetails")>  _
        Public Property taxDetails() As TaxDetails()
            Get
                Return Me.taxDetailsField
            End Get
            Set
                Me.taxDetailsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only False is written. A document without the attribute reads back as True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(true)>  _
        Public Property replaceAll() As Boolean
            Get
                Return Me.replaceAllField
            End Get
            Set
                Me.replaceAllField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:common_2023_2.platform.webservices.netsuite.com")>  _
    Partial Public Class TaxDetails
        
        ''' <summary>
        ''' String fields need no Specified flag. Nothing omits the element, while an empty string
        ''' writes an empty element.
        ''' </summary>
        Private taxDetailsReferenceField As String
        
        Private lineTypeField As String
        
        Private lineNameField As String
        
        ''' <summary>
        ''' netAmount, grossAmount, taxBasis, taxRate and taxAmount each pair with a flag. The class
        ''' doesn't link them, so none is derived from the others here.
        ''' </summary>
        Private netAmountField As Double
        
        Private netAmountFieldSpecified As Boolean
        
        Private grossAmountField As Double
        
        Private grossAmountFieldSpecified As Boolean
        
        Private taxTypeField As RecordRef
        
        Private taxCodeField As RecordRef
        
        Private taxBasisField As Double
        
        Private taxBasisFieldSpecified As Boolean
        
        Private taxRateField As Double
        
        Private taxRateFieldSpecified As Boolean
        
        Private taxAmountField As Double
        
        Private taxAmountFieldSpecified As Boolean
        
        Private calcDetailField As String
        
        Public Property taxDetailsReference() As String
            Get
                Return Me.taxDetailsReferenceField
            End Get
            Set
                Me.taxDetailsReferenceField = value
            End Set
        End Property
        
        Public Property lineType() As String
            Get
                Return Me.lineTypeField
            End Get
            Set
                Me.lineTypeField = value
            End Set
        End Property
        
        Public Property lineName() As String
            Get
                Return Me.lineNameField
            End Get
            Set
                Me.lineNameField = value
            End Set
        End Property
        
        Public Property netAmount() As Double
            Get
                Return Me.netAmountField
            End Get
            Set
                Me.netAmountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Deserialization sets this when a netAmount element arrives. Callers should check it
        ''' before trusting a 0 in netAmount.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property netAmountSpecified() As Boolean
            Get
                Return Me.netAmountFieldSpecified
            End Get
            Set
                Me.netAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property grossAmount() As Double
            Get
                Return Me.grossAmountField
            End Get
            Set
                Me.grossAmountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' If this stays False, grossAmount is dropped from the output even when nonzero.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property grossAmountSpecified() As Boolean
            Get
                Return Me.grossAmountFieldSpecified
            End Get
            Set
                Me.grossAmountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like taxCode, this is a reference whose Nothing value omits the element, so it needs no
        ''' flag.
        ''' </summary>
        Public Property taxType() As RecordRef
            Get
                Return Me.taxTypeField
            End Get
            Set
                Me.taxTypeField = value
            End Set
        End Property
        
        Public Property taxCode() As RecordRef
            Get
                Return Me.taxCodeField
            End Get
            Set
                Me.taxCodeField = value
            End Set
        End Property
        
        Public Property taxBasis() As Double
            Get
                Return Me.taxBasisField
            End Get
            Set
                Me.taxBasisField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A basis of 0 is sent only when this flag is True; otherwise the element is absent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxBasisSpecified() As Boolean
            Get
                Return Me.taxBasisFieldSpecified
            End Get
            Set
                Me.taxBasisFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored exactly as given. This class doesn't scale or round it.
        ''' </summary>
        Public Property taxRate() As Double
            Get
                Return Me.taxRateField
            End Get
            Set
                Me.taxRateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Gates taxRate the same way the other flags gate their Doubles.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRateSpecified() As Boolean
            Get
                Return Me.taxRateFieldSpecified
            End Get
            Set
                Me.taxRateFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' taxAmount isn't computed from taxBasis and taxRate here. Whatever the caller sets is
        ''' what gets serialized.
        ''' </summary>
        Public Property taxAmount() As Double
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' For example, a caller that sets taxAmount to 7.5 must also set taxAmountSpecified to
        ''' True, or the serialized TaxDetails carries no taxAmount.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxAmountSpecified() As Boolean
            Get
                Return Me.taxAmountFieldSpecified
            End Get
            Set
                Me.taxAmountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Passed through unchanged. Nothing omits the calcDetail element.
        ''' </summary>
        Public Property calcDetail() As String
            Get
                Return Me.calcDetailField
            End Get
            Set
                Me.calcDetailField = value
            End Set
        End Property
    End Class
    
End Namespace
