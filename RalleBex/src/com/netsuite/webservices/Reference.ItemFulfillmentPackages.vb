' Defines the data classes that carry package rows and item rows of an item fulfillment for the
' NetSuite web services transactions namespace. There are five list classes:
' ItemFulfillmentPackageList, ItemFulfillmentPackageUpsList, ItemFulfillmentPackageUspsList,
' ItemFulfillmentPackageFedExList and ItemFulfillmentItemList. Each one wraps an array of row
' objects plus a replaceAll attribute, and the row classes hold plain fields behind pass-through
' properties. XmlSerializer does all the work: its attributes decide element names, attribute
' placement and omission, and it pairs each non-string row property with a same-named Specified
' flag that must be True for the value to be written. No member validates, converts or computes
' anything, so ranges and consistency between fields are left to callers.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.netsuite.webservices
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillmentPackageList
        
        ''' <summary>
        ''' Holds the caller's array as is, with no copy, size limit or null check. Both Nothing and
        ''' a zero-length array produce no package elements when serialized, and the order of
        ''' entries becomes the order of the written elements.
        ''' </summary>
        Private packageField() As ItemFulfillmentPackage
        
        ''' <summary>
        ''' Starts True from this initializer. XmlSerializer only assigns members it actually finds,
        ''' so this is also the value kept after reading XML that has no replaceAll attribute.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' XmlElementAttribute on an array makes each entry a package element placed directly
        ''' inside the list's element, with no wrapping array element. For example, a list of three
        ''' packages serializes as three sibling package elements, in index order 0, 1, 2.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("package")>  _
        Public Property [package]() As ItemFulfillmentPackage()
            Get
                ' Returns the stored array reference itself, so changing an element through the
                ' returned array changes what will be serialized. DebuggerStepThroughAttribute on
                ' the class makes the debugger step over this accessor.
                Return Me.packageField
            End Get
            Set
                ' Replaces the whole array reference; to add one package, a caller must build a
                ' new, longer array and assign it here.
                Me.packageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an XML attribute of the list's element rather than as a child element.
        ''' Because DefaultValueAttribute(true) matches the initial field value, XmlSerializer omits
        ''' the attribute while the value is True. It emits replaceAll="false" only after a caller
        ''' sets False, and setting True again makes the attribute disappear.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillmentPackage
        
        ''' <summary>
        ''' One row of ItemFulfillmentPackageList, holding a weight, a description and a tracking
        ''' number. A Double defaults to 0, and that default cannot be told apart from a real zero
        ''' weight, so the weight travels with packageWeightFieldSpecified. The two strings need no
        ''' flag because Nothing already means absent.
        ''' </summary>
        Private packageWeightField As Double
        
        ''' <summary>
        ''' Starts False, so a newly constructed package writes no packageWeight element until this
        ''' flag is raised. Because the class is marked Serializable, formatters that copy fields
        ''' carry this flag along with the weight it governs.
        ''' </summary>
        Private packageWeightFieldSpecified As Boolean
        
        Private packageDescrField As String
        
        Private packageTrackingNumberField As String
        
        ''' <summary>
        ''' Setting this property does not raise packageWeightSpecified. For example, assigning 2.5
        ''' and leaving the flag False sends no weight at all, so the 2.5 is dropped from the XML;
        ''' setting both writes a packageWeight element with 2.5. A negative value is stored just
        ''' the same, since nothing here checks the range.
        ''' </summary>
        Public Property packageWeight() As Double
            Get
                Return Me.packageWeightField
            End Get
            Set
                Me.packageWeightField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnoreAttribute keeps the flag itself out of the XML. The serializer still finds it
        ''' through its name pattern: it checks the flag before writing packageWeight, and it sets
        ''' the flag to True when a packageWeight element is read.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageWeightSpecified() As Boolean
            Get
                Return Me.packageWeightFieldSpecified
            End Get
            Set
                Me.packageWeightFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reference-typed, so it has no companion flag. A Nothing value produces no packageDescr
        ''' element, and any other value is written exactly as given, with no trimming or length
        ''' check here.
        ''' </summary>
        Public Property packageDescr() As String
            Get
                Return Me.packageDescrField
            End Get
            Set
                Me.packageDescrField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored and returned unchanged; the class neither formats nor validates the value. When a
        ''' response is read, this holds whatever text the element contained, or Nothing if the
        ''' element was absent.
        ''' </summary>
        Public Property packageTrackingNumber() As String
            Get
                Return Me.packageTrackingNumberField
            End Get
            Set
                Me.packageTrackingNumberField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillmentPackageUpsList
        
        ''' <summary>
        ''' Same shape as ItemFulfillmentPackageList, but its entries are ItemFulfillmentPackageUps
        ''' rows written as repeated packageUps elements. The getter hands back this exact array
        ''' reference, and Nothing yields no packageUps elements.
        ''' </summary>
        Private packageUpsField() As ItemFulfillmentPackageUps
        
        ''' <summary>
        ''' Initially True, just as in the other list classes. On write, an untouched value is left
        ''' out of the XML; on read, a missing attribute leaves it True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each array entry becomes its own packageUps element directly under the list's element,
        ''' in array order, with no extra wrapper element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("packageUps")>  _
        Public Property packageUps() As ItemFulfillmentPackageUps()
            Get
                Return Me.packageUpsField
            End Get
            Set
                Me.packageUpsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only the value False ever reaches the XML, as an attribute on the element that holds
        ''' this list. DefaultValueAttribute(true) suppresses the attribute whenever the value
        ''' equals True.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillmentPackageUps
        
        ''' <summary>
        ''' One row of ItemFulfillmentPackageUpsList with Ups-suffixed fields for weight,
        ''' description, tracking number, packaging, insured value, two references, three
        ''' dimensions, additional handling, cod and deliveryConf. Every non-string field has a
        ''' FieldSpecified Boolean beside it, so a caller must raise the matching flag for each
        ''' value it wants sent. Values left unflagged stay at their type defaults and are not
        ''' written.
        ''' </summary>
        Private packageWeightUpsField As Double
        
        ''' <summary>
        ''' Paired with packageWeightUpsField. XmlSerializer decides whether to write the weight
        ''' only from this flag, not from the weight value, so even a weight of 0 is sent once this
        ''' is True.
        ''' </summary>
        Private packageWeightUpsFieldSpecified As Boolean
        
        Private packageDescrUpsField As String
        
        Private packageTrackingNumberUpsField As String
        
        ''' <summary>
        ''' Holds an ItemFulfillmentPackageUpsPackagingUps. Until a value is assigned, it keeps that
        ''' type's default, and that default is written only if packagingUpsSpecified is raised.
        ''' </summary>
        Private packagingUpsField As ItemFulfillmentPackageUpsPackagingUps
        
        Private packagingUpsFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Boolean with its own flag can express three states: not sent (flag False), sent as
        ''' false, and sent as true. The default False here only means "not chosen" while the flag
        ''' is also False.
        ''' </summary>
        Private useInsuredValueUpsField As Boolean
        
        Private useInsuredValueUpsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Independent of useInsuredValueUpsField, since nothing in the class links the two.
        ''' Sending an amount without the Boolean, or the Boolean without an amount, depends only on
        ''' which flags the caller raises.
        ''' </summary>
        Private insuredValueUpsField As Double
        
        Private insuredValueUpsFieldSpecified As Boolean
        
        ''' <summary>
        ''' The two reference strings have no flags; each one is written when it is not Nothing, and
        ''' either can be sent without the other.
        ''' </summary>
        Private reference1UpsField As String
        
        Private reference2UpsField As String
        
        ''' <summary>
        ''' Dimensions are Long, so they hold whole numbers only. If a Double is assigned under
        ''' Option Strict Off, Visual Basic rounds half to even before storing: 10.5 becomes 10 and
        ''' 11.5 becomes 12.
        ''' </summary>
        Private packageLengthUpsField As Long
        
        Private packageLengthUpsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Width is flagged separately from length and height. Raising only
        ''' packageLengthUpsSpecified sends a length with no width or height, because the class does
        ''' not require the three to appear together.
        ''' </summary>
        Private packageWidthUpsField As Long
        
        Private packageWidthUpsFieldSpecified As Boolean
        
        Private packageHeightUpsField As Long
        
        Private packageHeightUpsFieldSpecified As Boolean
        
        ''' <summary>
        ''' A flagged Boolean, like the other switches in this row; leaving
        ''' additionalHandlingUpsFieldSpecified False omits it no matter what this field holds.
        ''' </summary>
        Private additionalHandlingUpsField As Boolean
        
        Private additionalHandlingUpsFieldSpecified As Boolean
        
        ''' <summary>
        ''' The cod group (useCodUps, codAmountUps, codMethodUps) has three independent flags. For
        ''' example, setting useCodUps True and codAmountUps 50 but raising only useCodUpsSpecified
        ''' sends the Boolean and drops the 50.
        ''' </summary>
        Private useCodUpsField As Boolean
        
        Private useCodUpsFieldSpecified As Boolean
        
        Private codAmountUpsField As Double
        
        Private codAmountUpsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds an ItemFulfillmentPackageUpsCodMethodUps value. It is written only when
        ''' codMethodUpsFieldSpecified is True, whether or not useCodUpsField is set.
        ''' </summary>
        Private codMethodUpsField As ItemFulfillmentPackageUpsCodMethodUps
        
        Private codMethodUpsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds an ItemFulfillmentPackageUpsDeliveryConfUps value that is sent only under its own
        ''' flag. The row keeps no rule tying it to the cod or insurance fields.
        ''' </summary>
        Private deliveryConfUpsField As ItemFulfillmentPackageUpsDeliveryConfUps
        
        Private deliveryConfUpsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Plain pass-through to packageWeightUpsField. Writing a value here leaves
        ''' packageWeightUpsSpecified unchanged, so callers set both together.
        ''' </summary>
        Public Property packageWeightUps() As Double
            Get
                Return Me.packageWeightUpsField
            End Get
            Set
                Me.packageWeightUpsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Ignored as XML content but read by XmlSerializer through the name pattern. After
        ''' deserialization it is True only if a packageWeightUps element was present.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageWeightUpsSpecified() As Boolean
            Get
                Return Me.packageWeightUpsFieldSpecified
            End Get
            Set
                Me.packageWeightUpsFieldSpecified = value
            End Set
        End Property
        
        Public Property packageDescrUps() As String
            Get
                Return Me.packageDescrUpsField
            End Get
            Set
                Me.packageDescrUpsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Returns Nothing when a read response had no packageTrackingNumberUps element; callers
        ''' should test for Nothing before using the text.
        ''' </summary>
        Public Property packageTrackingNumberUps() As String
            Get
                Return Me.packageTrackingNumberUpsField
            End Get
            Set
                Me.packageTrackingNumberUpsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning a packaging value does not mark it for sending; packagingUpsSpecified below
        ''' must also be set to True.
        ''' </summary>
        Public Property packagingUps() As ItemFulfillmentPackageUpsPackagingUps
            Get
                Return Me.packagingUpsField
            End Get
            Set
                Me.packagingUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packagingUpsSpecified() As Boolean
            Get
                Return Me.packagingUpsFieldSpecified
            End Get
            Set
                Me.packagingUpsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read together with useInsuredValueUpsSpecified to tell "false" apart from "not given":
        ''' after a read, a False value with a False flag means the element was absent.
        ''' </summary>
        Public Property useInsuredValueUps() As Boolean
            Get
                Return Me.useInsuredValueUpsField
            End Get
            Set
                Me.useInsuredValueUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useInsuredValueUpsSpecified() As Boolean
            Get
                Return Me.useInsuredValueUpsFieldSpecified
            End Get
            Set
                Me.useInsuredValueUpsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' No sign or range check is made on the stored amount. Like other Double values, it is
        ''' written with full precision, so 19.999 is sent unrounded.
        ''' </summary>
        Public Property insuredValueUps() As Double
            Get
                Return Me.insuredValueUpsField
            End Get
            Set
                Me.insuredValueUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property insuredValueUpsSpecified() As Boolean
            Get
                Return Me.insuredValueUpsFieldSpecified
            End Get
            Set
                Me.insuredValueUpsFieldSpecified = value
            End Set
        End Property
        
        Public Property reference1Ups() As String
            Get
                Return Me.reference1UpsField
            End Get
            Set
                Me.reference1UpsField = value
            End Set
        End Property
        
        Public Property reference2Ups() As String
            Get
                Return Me.reference2UpsField
            End Get
            Set
                Me.reference2UpsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored exactly as assigned. Zero is a valid stored value, and it is sent only if
        ''' packageLengthUpsSpecified is True.
        ''' </summary>
        Public Property packageLengthUps() As Long
            Get
                Return Me.packageLengthUpsField
            End Get
            Set
                Me.packageLengthUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageLengthUpsSpecified() As Boolean
            Get
                Return Me.packageLengthUpsFieldSpecified
            End Get
            Set
                Me.packageLengthUpsFieldSpecified = value
            End Set
        End Property
        
        Public Property packageWidthUps() As Long
            Get
                Return Me.packageWidthUpsField
            End Get
            Set
                Me.packageWidthUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageWidthUpsSpecified() As Boolean
            Get
                Return Me.packageWidthUpsFieldSpecified
            End Get
            Set
                Me.packageWidthUpsFieldSpecified = value
            End Set
        End Property
        
        Public Property packageHeightUps() As Long
            Get
                Return Me.packageHeightUpsField
            End Get
            Set
                Me.packageHeightUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageHeightUpsSpecified() As Boolean
            Get
                Return Me.packageHeightUpsFieldSpecified
            End Get
            Set
                Me.packageHeightUpsFieldSpecified = value
            End Set
        End Property
        
        Public Property additionalHandlingUps() As Boolean
            Get
                Return Me.additionalHandlingUpsField
            End Get
            Set
                Me.additionalHandlingUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property additionalHandlingUpsSpecified() As Boolean
            Get
                Return Me.additionalHandlingUpsFieldSpecified
            End Get
            Set
                Me.additionalHandlingUpsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning True here does not imply or set codAmountUps or codMethodUps; each keeps its
        ''' own value and flag.
        ''' </summary>
        Public Property useCodUps() As Boolean
            Get
                Return Me.useCodUpsField
            End Get
            Set
                Me.useCodUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useCodUpsSpecified() As Boolean
            Get
                Return Me.useCodUpsFieldSpecified
            End Get
            Set
                Me.useCodUpsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Double, so a fractional amount such as 12.75 is kept exactly as assigned; the class
        ''' rounds nothing.
        ''' </summary>
        Public Property codAmountUps() As Double
            Get
                Return Me.codAmountUpsField
            End Get
            Set
                Me.codAmountUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property codAmountUpsSpecified() As Boolean
            Get
                Return Me.codAmountUpsFieldSpecified
            End Get
            Set
                Me.codAmountUpsFieldSpecified = value
            End Set
        End Property
        
        Public Property codMethodUps() As ItemFulfillmentPackageUpsCodMethodUps
            Get
                Return Me.codMethodUpsField
            End Get
            Set
                Me.codMethodUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property codMethodUpsSpecified() As Boolean
            Get
                Return Me.codMethodUpsFieldSpecified
            End Get
            Set
                Me.codMethodUpsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sent only when deliveryConfUpsSpecified is True; otherwise the default of
        ''' ItemFulfillmentPackageUpsDeliveryConfUps is held but never written.
        ''' </summary>
        Public Property deliveryConfUps() As ItemFulfillmentPackageUpsDeliveryConfUps
            Get
                Return Me.deliveryConfUpsField
            End Get
            Set
                Me.deliveryConfUpsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property deliveryConfUpsSpecified() As Boolean
            Get
                Return Me.deliveryConfUpsFieldSpecified
            End Get
            Set
                Me.deliveryConfUpsFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillmentPackageUspsList
        
        ''' <summary>
        ''' List wrapper for ItemFulfillmentPackageUsps rows, which are written as repeated
        ''' packageUsps elements. It follows the same null, empty and ordering behavior as the other
        ''' package lists.
        ''' </summary>
        Private packageUspsField() As ItemFulfillmentPackageUsps
        
        ''' <summary>
        ''' True until changed. On write, True is omitted from the XML; on read, an absent attribute
        ''' leaves True.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("packageUsps")>  _
        Public Property packageUsps() As ItemFulfillmentPackageUsps()
            Get
                Return Me.packageUspsField
            End Get
            Set
                Me.packageUspsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DefaultValueAttribute(true) means only False is ever written as an attribute of the
        ''' element holding this list.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillmentPackageUsps
        
        ''' <summary>
        ''' A row parallel to ItemFulfillmentPackageUps but using Usps-suffixed names, and it has no
        ''' additional handling or cod fields. Its weight, packaging, insurance, dimension and
        ''' deliveryConf values each travel with a Specified flag. Its description, tracking and
        ''' reference strings do not.
        ''' </summary>
        Private packageWeightUspsField As Double
        
        ''' <summary>
        ''' False by default, so a new row sends no weight until the caller raises this flag
        ''' alongside the weight.
        ''' </summary>
        Private packageWeightUspsFieldSpecified As Boolean
        
        Private packageDescrUspsField As String
        
        Private packageTrackingNumberUspsField As String
        
        ''' <summary>
        ''' Holds an ItemFulfillmentPackageUspsPackagingUsps value, a different type from the Ups
        ''' packaging. Values cannot be assigned across rows without a conversion.
        ''' </summary>
        Private packagingUspsField As ItemFulfillmentPackageUspsPackagingUsps
        
        Private packagingUspsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Three-state switch together with its flag, just like the Ups counterpart: unset, false,
        ''' or true.
        ''' </summary>
        Private useInsuredValueUspsField As Boolean
        
        Private useInsuredValueUspsFieldSpecified As Boolean
        
        Private insuredValueUspsField As Double
        
        Private insuredValueUspsFieldSpecified As Boolean
        
        Private reference1UspsField As String
        
        Private reference2UspsField As String
        
        ''' <summary>
        ''' Whole-number dimensions again. Each of length, width and height has a separate flag and
        ''' no rule requires them together.
        ''' </summary>
        Private packageLengthUspsField As Long
        
        Private packageLengthUspsFieldSpecified As Boolean
        
        Private packageWidthUspsField As Long
        
        Private packageWidthUspsFieldSpecified As Boolean
        
        Private packageHeightUspsField As Long
        
        Private packageHeightUspsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds an ItemFulfillmentPackageUspsDeliveryConfUsps value, written only when
        ''' deliveryConfUspsFieldSpecified is True.
        ''' </summary>
        Private deliveryConfUspsField As ItemFulfillmentPackageUspsDeliveryConfUsps
        
        Private deliveryConfUspsFieldSpecified As Boolean
        
        ''' <summary>
        ''' Setting this without packageWeightUspsSpecified leaves the element out of the XML, even
        ''' for a non-zero weight such as 3.2.
        ''' </summary>
        Public Property packageWeightUsps() As Double
            Get
                Return Me.packageWeightUspsField
            End Get
            Set
                Me.packageWeightUspsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' After reading XML, True only if the packageWeightUsps element was present, even when its
        ''' value was 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageWeightUspsSpecified() As Boolean
            Get
                Return Me.packageWeightUspsFieldSpecified
            End Get
            Set
                Me.packageWeightUspsFieldSpecified = value
            End Set
        End Property
        
        Public Property packageDescrUsps() As String
            Get
                Return Me.packageDescrUspsField
            End Get
            Set
                Me.packageDescrUspsField = value
            End Set
        End Property
        
        Public Property packageTrackingNumberUsps() As String
            Get
                Return Me.packageTrackingNumberUspsField
            End Get
            Set
                Me.packageTrackingNumberUspsField = value
            End Set
        End Property
        
        Public Property packagingUsps() As ItemFulfillmentPackageUspsPackagingUsps
            Get
                Return Me.packagingUspsField
            End Get
            Set
                Me.packagingUspsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packagingUspsSpecified() As Boolean
            Get
                Return Me.packagingUspsFieldSpecified
            End Get
            Set
                Me.packagingUspsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Meaningful only together with useInsuredValueUspsSpecified: the flag says whether the
        ''' element exists, and this says its value.
        ''' </summary>
        Public Property useInsuredValueUsps() As Boolean
            Get
                Return Me.useInsuredValueUspsField
            End Get
            Set
                Me.useInsuredValueUspsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useInsuredValueUspsSpecified() As Boolean
            Get
                Return Me.useInsuredValueUspsFieldSpecified
            End Get
            Set
                Me.useInsuredValueUspsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored independently of useInsuredValueUsps and sent only under
        ''' insuredValueUspsSpecified; no check ties the amount to the switch.
        ''' </summary>
        Public Property insuredValueUsps() As Double
            Get
                Return Me.insuredValueUspsField
            End Get
            Set
                Me.insuredValueUspsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property insuredValueUspsSpecified() As Boolean
            Get
                Return Me.insuredValueUspsFieldSpecified
            End Get
            Set
                Me.insuredValueUspsFieldSpecified = value
            End Set
        End Property
        
        Public Property reference1Usps() As String
            Get
                Return Me.reference1UspsField
            End Get
            Set
                Me.reference1UspsField = value
            End Set
        End Property
        
        Public Property reference2Usps() As String
            Get
                Return Me.reference2UspsField
            End Get
            Set
                Me.reference2UspsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' As in the Ups row, a fractional Double assigned here under Option Strict Off is rounded
        ''' half to even before it is stored.
        ''' </summary>
        Public Property packageLengthUsps() As Long
            Get
                Return Me.packageLengthUspsField
            End Get
            Set
                Me.packageLengthUspsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageLengthUspsSpecified() As Boolean
            Get
                Return Me.packageLengthUspsFieldSpecified
            End Get
            Set
                Me.packageLengthUspsFieldSpecified = value
            End Set
        End Property
        
        Public Property packageWidthUsps() As Long
            Get
                Return Me.packageWidthUspsField
            End Get
            Set
                Me.packageWidthUspsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageWidthUspsSpecified() As Boolean
            Get
                Return Me.packageWidthUspsFieldSpecified
            End Get
            Set
                Me.packageWidthUspsFieldSpecified = value
            End Set
        End Property
        
        Public Property packageHeightUsps() As Long
            Get
                Return Me.packageHeightUspsField
            End Get
            Set
                Me.packageHeightUspsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageHeightUspsSpecified() As Boolean
            Get
                Return Me.packageHeightUspsFieldSpecified
            End Get
            Set
                Me.packageHeightUspsFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assigning a value is not enough to send it; deliveryConfUspsSpecified must also be True.
        ''' </summary>
        Public Property deliveryConfUsps() As ItemFulfillmentPackageUspsDeliveryConfUsps
            Get
                Return Me.deliveryConfUspsField
            End Get
            Set
                Me.deliveryConfUspsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property deliveryConfUspsSpecified() As Boolean
            Get
                Return Me.deliveryConfUspsFieldSpecified
            End Get
            Set
                Me.deliveryConfUspsFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillmentPackageFedExList
        
        ''' <summary>
        ''' List wrapper for ItemFulfillmentPackageFedEx rows, written as repeated packageFedEx
        ''' elements. The stored array is returned without copying.
        ''' </summary>
        Private packageFedExField() As ItemFulfillmentPackageFedEx
        
        ''' <summary>
        ''' Starts True. On write, that value is left out of the XML; on read, a missing attribute
        ''' keeps it.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        <System.Xml.Serialization.XmlElementAttribute("packageFedEx")>  _
        Public Property packageFedEx() As ItemFulfillmentPackageFedEx()
            Get
                Return Me.packageFedExField
            End Get
            Set
                Me.packageFedExField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Only False reaches the XML, as an attribute, because DefaultValueAttribute(true)
        ''' suppresses a value of True.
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
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillmentPackageFedEx
        
        ''' <summary>
        ''' The largest row class. Besides weight, tracking number, packaging and dimensions, it
        ''' carries dryIce weight, adm package type, container, alcohol, NonHazLithium, priority
        ''' alert, cod, deliveryConf and signature settings. Unlike the Ups and Usps rows, it has no
        ''' description and only one reference field. The five strings (tracking number, reference1,
        ''' priorityAlertContent, signatureRelease and authorizationNumber) have no flag; every
        ''' other field does.
        ''' </summary>
        Private packageWeightFedExField As Double
        
        Private packageWeightFedExFieldSpecified As Boolean
        
        ''' <summary>
        ''' A second Double weight, independent of packageWeightFedExField. Nothing here compares or
        ''' sums the two, so a dryIce weight of 2.0 with a package weight of 1.5 is stored as given.
        ''' </summary>
        Private dryIceWeightFedExField As Double
        
        Private dryIceWeightFedExFieldSpecified As Boolean
        
        Private packageTrackingNumberFedExField As String
        
        Private packagingFedExField As ItemFulfillmentPackageFedExPackagingFedEx
        
        Private packagingFedExFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds an ItemFulfillmentPackageFedExAdmPackageTypeFedEx value, written only when
        ''' admPackageTypeFedExFieldSpecified is True.
        ''' </summary>
        Private admPackageTypeFedExField As ItemFulfillmentPackageFedExAdmPackageTypeFedEx
        
        Private admPackageTypeFedExFieldSpecified As Boolean
        
        Private isNonStandardContainerFedExField As Boolean
        
        Private isNonStandardContainerFedExFieldSpecified As Boolean
        
        ''' <summary>
        ''' isAlcoholFedExField and alcoholRecipientTypeFedExField are flagged separately. The
        ''' recipient type is sent whenever its own flag is raised, regardless of isAlcoholFedEx.
        ''' </summary>
        Private isAlcoholFedExField As Boolean
        
        Private isAlcoholFedExFieldSpecified As Boolean
        
        ''' <summary>
        ''' Uses AlcoholRecipientType, a type without the row-specific prefix that the other
        ''' enumerated fields here carry.
        ''' </summary>
        Private alcoholRecipientTypeFedExField As AlcoholRecipientType
        
        Private alcoholRecipientTypeFedExFieldSpecified As Boolean
        
        Private isNonHazLithiumFedExField As Boolean
        
        Private isNonHazLithiumFedExFieldSpecified As Boolean
        
        Private insuredValueFedExField As Double
        
        Private insuredValueFedExFieldSpecified As Boolean
        
        Private useInsuredValueFedExField As Boolean
        
        Private useInsuredValueFedExFieldSpecified As Boolean
        
        Private reference1FedExField As String
        
        ''' <summary>
        ''' The priority alert type is flagged, but priorityAlertContentFedExField is not. Content
        ''' set without raising priorityAlertTypeFedExSpecified is therefore sent alone.
        ''' </summary>
        Private priorityAlertTypeFedExField As ItemFulfillmentPackageFedExPriorityAlertTypeFedEx
        
        Private priorityAlertTypeFedExFieldSpecified As Boolean
        
        Private priorityAlertContentFedExField As String
        
        Private packageLengthFedExField As Long
        
        Private packageLengthFedExFieldSpecified As Boolean
        
        Private packageWidthFedExField As Long
        
        Private packageWidthFedExFieldSpecified As Boolean
        
        Private packageHeightFedExField As Long
        
        Private packageHeightFedExFieldSpecified As Boolean
        
        ''' <summary>
        ''' The cod group here has four separately flagged members: useCod, codAmount, codMethod and
        ''' codFreightType. Each one is written only if its own flag is True.
        ''' </summary>
        Private useCodFedExField As Boolean
        
        Private useCodFedExFieldSpecified As Boolean
        
        Private codAmountFedExField As Double
        
        Private codAmountFedExFieldSpecified As Boolean
        
        Private codMethodFedExField As ItemFulfillmentPackageFedExCodMethodFedEx
        
        Private codMethodFedExFieldSpecified As Boolean
        
        Private codFreightTypeFedExField As ItemFulfillmentPackageFedExCodFreightTypeFedEx
        
        Private codFreightTypeFedExFieldSpecified As Boolean
        
        Private deliveryConfFedExField As ItemFulfillmentPackageFedExDeliveryConfFedEx
        
        Private deliveryConfFedExFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds an ItemFulfillmentPackageFedExSignatureOptionsFedEx value under its own flag.
        ''' signatureReleaseFedExField beside it is a flagless string, sent whenever it is not
        ''' Nothing.
        ''' </summary>
        Private signatureOptionsFedExField As ItemFulfillmentPackageFedExSignatureOptionsFedEx
        
        Private signatureOptionsFedExFieldSpecified As Boolean
        
        Private signatureReleaseFedExField As String
        
        ''' <summary>
        ''' Last field of the row; a flagless string that is written as given when it is not
        ''' Nothing.
        ''' </summary>
        Private authorizationNumberFedExField As String
        
        ''' <summary>
        ''' Raising packageWeightFedExSpecified is required for this weight to be written; otherwise
        ''' the value stays only in memory.
        ''' </summary>
        Public Property packageWeightFedEx() As Double
            Get
                Return Me.packageWeightFedExField
            End Get
            Set
                Me.packageWeightFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageWeightFedExSpecified() As Boolean
            Get
                Return Me.packageWeightFedExFieldSpecified
            End Get
            Set
                Me.packageWeightFedExFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of packageWeightFedEx. To send both weights, both flags must be raised.
        ''' </summary>
        Public Property dryIceWeightFedEx() As Double
            Get
                Return Me.dryIceWeightFedExField
            End Get
            Set
                Me.dryIceWeightFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dryIceWeightFedExSpecified() As Boolean
            Get
                Return Me.dryIceWeightFedExFieldSpecified
            End Get
            Set
                Me.dryIceWeightFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property packageTrackingNumberFedEx() As String
            Get
                Return Me.packageTrackingNumberFedExField
            End Get
            Set
                Me.packageTrackingNumberFedExField = value
            End Set
        End Property
        
        Public Property packagingFedEx() As ItemFulfillmentPackageFedExPackagingFedEx
            Get
                Return Me.packagingFedExField
            End Get
            Set
                Me.packagingFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packagingFedExSpecified() As Boolean
            Get
                Return Me.packagingFedExFieldSpecified
            End Get
            Set
                Me.packagingFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property admPackageTypeFedEx() As ItemFulfillmentPackageFedExAdmPackageTypeFedEx
            Get
                Return Me.admPackageTypeFedExField
            End Get
            Set
                Me.admPackageTypeFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property admPackageTypeFedExSpecified() As Boolean
            Get
                Return Me.admPackageTypeFedExFieldSpecified
            End Get
            Set
                Me.admPackageTypeFedExFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read with its flag to tell an explicit false apart from an absent element.
        ''' </summary>
        Public Property isNonStandardContainerFedEx() As Boolean
            Get
                Return Me.isNonStandardContainerFedExField
            End Get
            Set
                Me.isNonStandardContainerFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isNonStandardContainerFedExSpecified() As Boolean
            Get
                Return Me.isNonStandardContainerFedExFieldSpecified
            End Get
            Set
                Me.isNonStandardContainerFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property isAlcoholFedEx() As Boolean
            Get
                Return Me.isAlcoholFedExField
            End Get
            Set
                Me.isAlcoholFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isAlcoholFedExSpecified() As Boolean
            Get
                Return Me.isAlcoholFedExFieldSpecified
            End Get
            Set
                Me.isAlcoholFedExFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Assignment alone does not send the value; alcoholRecipientTypeFedExSpecified must also
        ''' be True.
        ''' </summary>
        Public Property alcoholRecipientTypeFedEx() As AlcoholRecipientType
            Get
                Return Me.alcoholRecipientTypeFedExField
            End Get
            Set
                Me.alcoholRecipientTypeFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property alcoholRecipientTypeFedExSpecified() As Boolean
            Get
                Return Me.alcoholRecipientTypeFedExFieldSpecified
            End Get
            Set
                Me.alcoholRecipientTypeFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property isNonHazLithiumFedEx() As Boolean
            Get
                Return Me.isNonHazLithiumFedExField
            End Get
            Set
                Me.isNonHazLithiumFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property isNonHazLithiumFedExSpecified() As Boolean
            Get
                Return Me.isNonHazLithiumFedExFieldSpecified
            End Get
            Set
                Me.isNonHazLithiumFedExFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The amount and useInsuredValueFedEx below are flagged separately, so either can be sent
        ''' without the other.
        ''' </summary>
        Public Property insuredValueFedEx() As Double
            Get
                Return Me.insuredValueFedExField
            End Get
            Set
                Me.insuredValueFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property insuredValueFedExSpecified() As Boolean
            Get
                Return Me.insuredValueFedExFieldSpecified
            End Get
            Set
                Me.insuredValueFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property useInsuredValueFedEx() As Boolean
            Get
                Return Me.useInsuredValueFedExField
            End Get
            Set
                Me.useInsuredValueFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useInsuredValueFedExSpecified() As Boolean
            Get
                Return Me.useInsuredValueFedExFieldSpecified
            End Get
            Set
                Me.useInsuredValueFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property reference1FedEx() As String
            Get
                Return Me.reference1FedExField
            End Get
            Set
                Me.reference1FedExField = value
            End Set
        End Property
        
        Public Property priorityAlertTypeFedEx() As ItemFulfillmentPackageFedExPriorityAlertTypeFedEx
            Get
                Return Me.priorityAlertTypeFedExField
            End Get
            Set
                Me.priorityAlertTypeFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property priorityAlertTypeFedExSpecified() As Boolean
            Get
                Return Me.priorityAlertTypeFedExFieldSpecified
            End Get
            Set
                Me.priorityAlertTypeFedExFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flagless string, sent whenever it is not Nothing, even if no priority alert type is
        ''' sent.
        ''' </summary>
        Public Property priorityAlertContentFedEx() As String
            Get
                Return Me.priorityAlertContentFedExField
            End Get
            Set
                Me.priorityAlertContentFedExField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Long length. Width and height follow with their own flags, and any subset of the three
        ''' can be sent.
        ''' </summary>
        Public Property packageLengthFedEx() As Long
            Get
                Return Me.packageLengthFedExField
            End Get
            Set
                Me.packageLengthFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageLengthFedExSpecified() As Boolean
            Get
                Return Me.packageLengthFedExFieldSpecified
            End Get
            Set
                Me.packageLengthFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property packageWidthFedEx() As Long
            Get
                Return Me.packageWidthFedExField
            End Get
            Set
                Me.packageWidthFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageWidthFedExSpecified() As Boolean
            Get
                Return Me.packageWidthFedExFieldSpecified
            End Get
            Set
                Me.packageWidthFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property packageHeightFedEx() As Long
            Get
                Return Me.packageHeightFedExField
            End Get
            Set
                Me.packageHeightFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property packageHeightFedExSpecified() As Boolean
            Get
                Return Me.packageHeightFedExFieldSpecified
            End Get
            Set
                Me.packageHeightFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property useCodFedEx() As Boolean
            Get
                Return Me.useCodFedExField
            End Get
            Set
                Me.useCodFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property useCodFedExSpecified() As Boolean
            Get
                Return Me.useCodFedExFieldSpecified
            End Get
            Set
                Me.useCodFedExFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as given. An amount of 0 with its flag raised is written as 0, while 0 with the
        ''' flag False is omitted.
        ''' </summary>
        Public Property codAmountFedEx() As Double
            Get
                Return Me.codAmountFedExField
            End Get
            Set
                Me.codAmountFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property codAmountFedExSpecified() As Boolean
            Get
                Return Me.codAmountFedExFieldSpecified
            End Get
            Set
                Me.codAmountFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property codMethodFedEx() As ItemFulfillmentPackageFedExCodMethodFedEx
            Get
                Return Me.codMethodFedExField
            End Get
            Set
                Me.codMethodFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property codMethodFedExSpecified() As Boolean
            Get
                Return Me.codMethodFedExFieldSpecified
            End Get
            Set
                Me.codMethodFedExFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Holds an ItemFulfillmentPackageFedExCodFreightTypeFedEx value, sent only under
        ''' codFreightTypeFedExSpecified.
        ''' </summary>
        Public Property codFreightTypeFedEx() As ItemFulfillmentPackageFedExCodFreightTypeFedEx
            Get
                Return Me.codFreightTypeFedExField
            End Get
            Set
                Me.codFreightTypeFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property codFreightTypeFedExSpecified() As Boolean
            Get
                Return Me.codFreightTypeFedExFieldSpecified
            End Get
            Set
                Me.codFreightTypeFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property deliveryConfFedEx() As ItemFulfillmentPackageFedExDeliveryConfFedEx
            Get
                Return Me.deliveryConfFedExField
            End Get
            Set
                Me.deliveryConfFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property deliveryConfFedExSpecified() As Boolean
            Get
                Return Me.deliveryConfFedExFieldSpecified
            End Get
            Set
                Me.deliveryConfFedExFieldSpecified = value
            End Set
        End Property
        
        Public Property signatureOptionsFedEx() As ItemFulfillmentPackageFedExSignatureOptionsFedEx
            Get
                Return Me.signatureOptionsFedExField
            End Get
            Set
                Me.signatureOptionsFedExField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property signatureOptionsFedExSpecified() As Boolean
            Get
                Return Me.signatureOptionsFedExFieldSpecified
            End Get
            Set
                Me.signatureOptionsFedExFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flagless string, independent of signatureOptionsFedEx; it is written when it is not
        ''' Nothing.
        ''' </summary>
        Public Property signatureReleaseFedEx() As String
            Get
                Return Me.signatureReleaseFedExField
            End Get
            Set
                Me.signatureReleaseFedExField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Flagless string returned exactly as stored; this class makes no format check.
        ''' </summary>
        Public Property authorizationNumberFedEx() As String
            Get
                Return Me.authorizationNumberFedExField
            End Get
            Set
                Me.authorizationNumberFedExField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9032.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:sales_2023_2.transactions.webservices.netsuite.com")>  _
    Partial Public Class ItemFulfillmentItemList
        
        ''' <summary>
        ''' The same list pattern applied to ItemFulfillmentItem rows, written as repeated item
        ''' elements. Nothing and empty arrays produce no item elements, and the getter returns this
        ''' exact array.
        ''' </summary>
        Private itemField() As ItemFulfillmentItem
        
        ''' <summary>
        ''' True until changed, and omitted from the XML while True, just like the package lists'
        ''' replaceAll.
        ''' </summary>
        Private replaceAllField As Boolean = true
        
        ''' <summary>
        ''' Each entry becomes an item element directly under the list's element, in array order,
        ''' with no wrapper.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("item")>  _
        Public Property item() As ItemFulfillmentItem()
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute only when False, because DefaultValueAttribute(true) suppresses
        ''' the attribute whenever the value is True.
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
    
End Namespace
