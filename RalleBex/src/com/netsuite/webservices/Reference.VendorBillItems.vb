' Declares two data carriers that XmlSerializer maps to and from NetSuite SOAP elements:
' VendorBillItem, one line of a vendor bill in the purchases transactions namespace, and HcmJob, a
' job record in the employees lists namespace that derives from Record. Every property is a bare
' get/set over a private field, so the wire format comes entirely from the serialization
' attributes. Value-type members pair with an XmlIgnore'd Specified flag that decides whether
' their element is written, reference members are left out while Nothing, and arrays become
' wrapper elements whose items sit in the core platform namespace.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:purchases_2023_2.transactions.webservices.netsuite.com"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class VendorBillItem
        
        ''' <summary>
        ''' The item being billed, held as a reference to another record. The class has no
        ''' constructor or checks, so a new VendorBillItem serializes to an empty line element until
        ''' properties are assigned, and an item left as Nothing simply produces no item element.
        ''' </summary>
        Private itemField As RecordRef
        
        ''' <summary>
        ''' Plain text copied verbatim: Nothing omits the element, while an empty string still
        ''' writes an empty vendorName element.
        ''' </summary>
        Private vendorNameField As String
        
        ''' <summary>
        ''' Defaults to 0 and reaches the wire only when lineFieldSpecified is True, so a line
        ''' number of 0 cannot be told apart from "not set" by this field alone.
        ''' </summary>
        Private lineField As Long
        
        ''' <summary>
        ''' XmlSerializer looks for a Boolean member named lineSpecified; when it is False the line
        ''' element is skipped on write, and on read the flag becomes True whenever the element was
        ''' present. Example: line = 3 with the flag False writes nothing; setting the flag True
        ''' writes line with the text 3.
        ''' </summary>
        Private lineFieldSpecified As Boolean
        
        ''' <summary>
        ''' Each Long here has its own flag, and assigning orderDoc does not set
        ''' orderDocFieldSpecified, so callers must set both or the value is silently dropped.
        ''' </summary>
        Private orderDocField As Long
        
        Private orderDocFieldSpecified As Boolean
        
        Private orderLineField As Long
        
        Private orderLineFieldSpecified As Boolean
        
        ''' <summary>
        ''' Example: quantity = 2.5 with quantityFieldSpecified still False sends no quantity
        ''' element at all, so the server never sees the 2.5.
        ''' </summary>
        Private quantityField As Double
        
        Private quantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unit of measure reference; like the other RecordRef members it is omitted while Nothing
        ''' and needs no Specified flag.
        ''' </summary>
        Private unitsField As RecordRef
        
        ''' <summary>
        ''' Nested complex object written as a child element built from its own members; Nothing
        ''' leaves it out entirely.
        ''' </summary>
        Private inventoryDetailField As InventoryDetail
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Serial numbers and bin numbers are each held as one string rather than an array, so
        ''' whatever text is assigned goes out as a single element.
        ''' </summary>
        Private serialNumbersField As String
        
        Private binNumbersField As String
        
        ''' <summary>
        ''' A Date defaults to DateTime.MinValue; because expirationDateFieldSpecified starts False,
        ''' that default is never sent unless the flag is set.
        ''' </summary>
        Private expirationDateField As Date
        
        Private expirationDateFieldSpecified As Boolean
        
        Private taxCodeField As RecordRef
        
        ''' <summary>
        ''' The two tax rates are independent Doubles with separate flags; nothing here relates
        ''' taxRate1 to taxRate2.
        ''' </summary>
        Private taxRate1Field As Double
        
        Private taxRate1FieldSpecified As Boolean
        
        Private taxRate2Field As Double
        
        Private taxRate2FieldSpecified As Boolean
        
        ''' <summary>
        ''' The accessors only store values: nothing in this class recomputes grossAmt, tax1Amt or
        ''' amount from each other, so setting one leaves the rest unchanged.
        ''' </summary>
        Private grossAmtField As Double
        
        Private grossAmtFieldSpecified As Boolean
        
        Private tax1AmtField As Double
        
        Private tax1AmtFieldSpecified As Boolean
        
        ''' <summary>
        ''' Unlike amount, rate is a String, so the serializer writes the assigned text as is with
        ''' no numeric parsing or formatting on this side.
        ''' </summary>
        Private rateField As String
        
        ''' <summary>
        ''' Sent only when amountFieldSpecified is True; an amount of 0 with the flag True is
        ''' written as 0, while the flag False omits it.
        ''' </summary>
        Private amountField As Double
        
        Private amountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Nothing omits the options wrapper element entirely, whereas an empty array still writes
        ''' an empty wrapper.
        ''' </summary>
        Private optionsField() As CustomFieldRef
        
        ''' <summary>
        ''' Department, class, location, customer and landed cost category are all plain references,
        ''' each written only when assigned.
        ''' </summary>
        Private departmentField As RecordRef
        
        Private classField As RecordRef
        
        Private locationField As RecordRef
        
        Private customerField As RecordRef
        
        Private landedCostCategoryField As RecordRef
        
        ''' <summary>
        ''' For a Boolean the flag is what separates an explicit False from absence: isBillable
        ''' False with the flag True writes false, while the flag False writes nothing.
        ''' </summary>
        Private isBillableField As Boolean
        
        Private isBillableFieldSpecified As Boolean
        
        ''' <summary>
        ''' An enum field starts at the enum type's default value; the paired flag keeps that
        ''' default from being sent when no status was chosen.
        ''' </summary>
        Private billVarianceStatusField As TransactionBillVarianceStatus
        
        Private billVarianceStatusFieldSpecified As Boolean
        
        ''' <summary>
        ''' Receipts linked to this bill line, serialized as a wrapper holding recordRef items in
        ''' the core platform namespace.
        ''' </summary>
        Private billreceiptsListField() As RecordRef
        
        Private amortizationSchedField As RecordRef
        
        ''' <summary>
        ''' Start and end dates have separate flags and no check ties them together, so an end
        ''' before the start is stored as given.
        ''' </summary>
        Private amortizStartDateField As Date
        
        Private amortizStartDateFieldSpecified As Boolean
        
        Private amortizationEndDateField As Date
        
        Private amortizationEndDateFieldSpecified As Boolean
        
        ''' <summary>
        ''' Residual kept as text, written verbatim like rate.
        ''' </summary>
        Private amortizationResidualField As String
        
        Private taxAmountField As Double
        
        Private taxAmountFieldSpecified As Boolean
        
        Private taxDetailsReferenceField As String
        
        ''' <summary>
        ''' Nested landed cost object, serialized as a child element when not Nothing.
        ''' </summary>
        Private landedCostField As LandedCost
        
        ''' <summary>
        ''' Custom field values for the line, held in a separate array from options even though both
        ''' use customField items.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        Public Property item() As RecordRef
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        Public Property vendorName() As String
            Get
                Return Me.vendorNameField
            End Get
            Set
                Me.vendorNameField = value
            End Set
        End Property
        
        Public Property line() As Long
            Get
                Return Me.lineField
            End Get
            Set
                Me.lineField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself off the wire; XmlSerializer still reads it by name to
        ''' decide whether line is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lineSpecified() As Boolean
            Get
                Return Me.lineFieldSpecified
            End Get
            Set
                Me.lineFieldSpecified = value
            End Set
        End Property
        
        Public Property orderDoc() As Long
            Get
                Return Me.orderDocField
            End Get
            Set
                Me.orderDocField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderDocSpecified() As Boolean
            Get
                Return Me.orderDocFieldSpecified
            End Get
            Set
                Me.orderDocFieldSpecified = value
            End Set
        End Property
        
        Public Property orderLine() As Long
            Get
                Return Me.orderLineField
            End Get
            Set
                Me.orderLineField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property orderLineSpecified() As Boolean
            Get
                Return Me.orderLineFieldSpecified
            End Get
            Set
                Me.orderLineFieldSpecified = value
            End Set
        End Property
        
        Public Property quantity() As Double
            Get
                Return Me.quantityField
            End Get
            Set
                Me.quantityField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quantitySpecified() As Boolean
            Get
                Return Me.quantityFieldSpecified
            End Get
            Set
                Me.quantityFieldSpecified = value
            End Set
        End Property
        
        Public Property units() As RecordRef
            Get
                Return Me.unitsField
            End Get
            Set
                Me.unitsField = value
            End Set
        End Property
        
        Public Property inventoryDetail() As InventoryDetail
            Get
                Return Me.inventoryDetailField
            End Get
            Set
                Me.inventoryDetailField = value
            End Set
        End Property
        
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        Public Property serialNumbers() As String
            Get
                Return Me.serialNumbersField
            End Get
            Set
                Me.serialNumbersField = value
            End Set
        End Property
        
        Public Property binNumbers() As String
            Get
                Return Me.binNumbersField
            End Get
            Set
                Me.binNumbersField = value
            End Set
        End Property
        
        Public Property expirationDate() As Date
            Get
                Return Me.expirationDateField
            End Get
            Set
                Me.expirationDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property expirationDateSpecified() As Boolean
            Get
                Return Me.expirationDateFieldSpecified
            End Get
            Set
                Me.expirationDateFieldSpecified = value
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
        
        Public Property taxRate1() As Double
            Get
                Return Me.taxRate1Field
            End Get
            Set
                Me.taxRate1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRate1Specified() As Boolean
            Get
                Return Me.taxRate1FieldSpecified
            End Get
            Set
                Me.taxRate1FieldSpecified = value
            End Set
        End Property
        
        Public Property taxRate2() As Double
            Get
                Return Me.taxRate2Field
            End Get
            Set
                Me.taxRate2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property taxRate2Specified() As Boolean
            Get
                Return Me.taxRate2FieldSpecified
            End Get
            Set
                Me.taxRate2FieldSpecified = value
            End Set
        End Property
        
        Public Property grossAmt() As Double
            Get
                Return Me.grossAmtField
            End Get
            Set
                Me.grossAmtField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property grossAmtSpecified() As Boolean
            Get
                Return Me.grossAmtFieldSpecified
            End Get
            Set
                Me.grossAmtFieldSpecified = value
            End Set
        End Property
        
        Public Property tax1Amt() As Double
            Get
                Return Me.tax1AmtField
            End Get
            Set
                Me.tax1AmtField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property tax1AmtSpecified() As Boolean
            Get
                Return Me.tax1AmtFieldSpecified
            End Get
            Set
                Me.tax1AmtFieldSpecified = value
            End Set
        End Property
        
        Public Property rate() As String
            Get
                Return Me.rateField
            End Get
            Set
                Me.rateField = value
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
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amountSpecified() As Boolean
            Get
                Return Me.amountFieldSpecified
            End Get
            Set
                Me.amountFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Items are written as customField elements in the core namespace; with IsNullable False,
        ''' Nothing entries in the array are not emitted as nil elements. The getter returns the
        ''' stored array itself, so changing its elements changes this object.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property options() As CustomFieldRef()
            Get
                Return Me.optionsField
            End Get
            Set
                Me.optionsField = value
            End Set
        End Property
        
        Public Property department() As RecordRef
            Get
                Return Me.departmentField
            End Get
            Set
                Me.departmentField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The brackets escape the Visual Basic keyword Class; the serialized element name is still
        ''' class.
        ''' </summary>
        Public Property [class]() As RecordRef
            Get
                Return Me.classField
            End Get
            Set
                Me.classField = value
            End Set
        End Property
        
        Public Property location() As RecordRef
            Get
                Return Me.locationField
            End Get
            Set
                Me.locationField = value
            End Set
        End Property
        
        Public Property customer() As RecordRef
            Get
                Return Me.customerField
            End Get
            Set
                Me.customerField = value
            End Set
        End Property
        
        Public Property landedCostCategory() As RecordRef
            Get
                Return Me.landedCostCategoryField
            End Get
            Set
                Me.landedCostCategoryField = value
            End Set
        End Property
        
        Public Property isBillable() As Boolean
            Get
                Return Me.isBillableField
            End Get
            Set
                Me.isBillableField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isBillableSpecified() As Boolean
            Get
                Return Me.isBillableFieldSpecified
            End Get
            Set
                Me.isBillableFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as the XML name of the chosen enum member, and only when
        ''' billVarianceStatusSpecified is True.
        ''' </summary>
        Public Property billVarianceStatus() As TransactionBillVarianceStatus
            Get
                Return Me.billVarianceStatusField
            End Get
            Set
                Me.billVarianceStatusField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property billVarianceStatusSpecified() As Boolean
            Get
                Return Me.billVarianceStatusFieldSpecified
            End Get
            Set
                Me.billVarianceStatusFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Items are written as recordRef elements in the core namespace rather than under the
        ''' property name.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("recordRef", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property billreceiptsList() As RecordRef()
            Get
                Return Me.billreceiptsListField
            End Get
            Set
                Me.billreceiptsListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reference to an amortization schedule record, omitted while Nothing.
        ''' </summary>
        Public Property amortizationSched() As RecordRef
            Get
                Return Me.amortizationSchedField
            End Get
            Set
                Me.amortizationSchedField = value
            End Set
        End Property
        
        Public Property amortizStartDate() As Date
            Get
                Return Me.amortizStartDateField
            End Get
            Set
                Me.amortizStartDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amortizStartDateSpecified() As Boolean
            Get
                Return Me.amortizStartDateFieldSpecified
            End Get
            Set
                Me.amortizStartDateFieldSpecified = value
            End Set
        End Property
        
        Public Property amortizationEndDate() As Date
            Get
                Return Me.amortizationEndDateField
            End Get
            Set
                Me.amortizationEndDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property amortizationEndDateSpecified() As Boolean
            Get
                Return Me.amortizationEndDateFieldSpecified
            End Get
            Set
                Me.amortizationEndDateFieldSpecified = value
            End Set
        End Property
        
        Public Property amortizationResidual() As String
            Get
                Return Me.amortizationResidualField
            End Get
            Set
                Me.amortizationResidualField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent only when taxAmountSpecified is True; it is stored separately from tax1Amt and
        ''' neither is derived from the other here.
        ''' </summary>
        Public Property taxAmount() As Double
            Get
                Return Me.taxAmountField
            End Get
            Set
                Me.taxAmountField = value
            End Set
        End Property
        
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
        ''' Stored as plain text; no lookup or check is made against any tax detail when it is set.
        ''' </summary>
        Public Property taxDetailsReference() As String
            Get
                Return Me.taxDetailsReferenceField
            End Get
            Set
                Me.taxDetailsReferenceField = value
            End Set
        End Property
        
        Public Property landedCost() As LandedCost
            Get
                Return Me.landedCostField
            End Get
            Set
                Me.landedCostField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like options, a Nothing array omits the wrapper and the returned array is the same
        ''' instance held by the object.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="urn:employees_2023_2.lists.webservices.netsuite.com"),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class HcmJob
        Inherits Record
        
        ''' <summary>
        ''' Job title text; like the other String members it is omitted while Nothing.
        ''' </summary>
        Private titleField As String
        
        ''' <summary>
        ''' Paired with isInactiveFieldSpecified, so a job can be sent with an explicit false or
        ''' with no isInactive element at all.
        ''' </summary>
        Private isInactiveField As Boolean
        
        Private isInactiveFieldSpecified As Boolean
        
        ''' <summary>
        ''' Employment category reference, written as a child element only when assigned.
        ''' </summary>
        Private employmentCategoryField As RecordRef
        
        ''' <summary>
        ''' Job identifier kept as text; nothing here checks its format or uniqueness.
        ''' </summary>
        Private jobIdField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Custom fields for the job, written as customField items in the core namespace when the
        ''' array is not Nothing.
        ''' </summary>
        Private customFieldListField() As CustomFieldRef
        
        ''' <summary>
        ''' Backs an XML attribute rather than a child element, see the internalId property.
        ''' </summary>
        Private internalIdField As String
        
        Private externalIdField As String
        
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        Public Property isInactive() As Boolean
            Get
                Return Me.isInactiveField
            End Get
            Set
                Me.isInactiveField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Excluded from the XML itself; XmlSerializer reads it by name to decide whether
        ''' isInactive is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isInactiveSpecified() As Boolean
            Get
                Return Me.isInactiveFieldSpecified
            End Get
            Set
                Me.isInactiveFieldSpecified = value
            End Set
        End Property
        
        Public Property employmentCategory() As RecordRef
            Get
                Return Me.employmentCategoryField
            End Get
            Set
                Me.employmentCategoryField = value
            End Set
        End Property
        
        Public Property jobId() As String
            Get
                Return Me.jobIdField
            End Get
            Set
                Me.jobIdField = value
            End Set
        End Property
        
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing entries are skipped because of IsNullable False, and a Nothing array omits the
        ''' customFieldList wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("customField", Namespace:="urn:core_2023_2.platform.webservices.netsuite.com", IsNullable:=false)>  _
        Public Property customFieldList() As CustomFieldRef()
            Get
                Return Me.customFieldListField
            End Get
            Set
                Me.customFieldListField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlAttribute makes internalId an attribute on the HcmJob element instead of a child
        ''' element; when Nothing the attribute is not written.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property internalId() As String
            Get
                Return Me.internalIdField
            End Get
            Set
                Me.internalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Same attribute handling as internalId, giving the record an external identifier that
        ''' travels alongside it on the same element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property externalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
    End Class
    
End Namespace
