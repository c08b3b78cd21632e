Imports System.Runtime.CompilerServices
Imports RalleBex.Common.DatabaseFunctions
Imports ADODB
Imports RalleBex.Tables.GenericEntites
Imports RalleBex.Common.Formatting_and_Mapping_Functions

Namespace Tables.CYMELIA
''' <summary>
''' Base for tax code tables. Every value is held as a String, including the rate and the threshold.
''' </summary>
Public MustInherit Class Tax
    Inherits MYOB_Table
    ''' <summary>
    ''' Each field starts as Nothing until something assigns it, and because the fields are
    ''' Protected, derived classes may write them directly without going through the properties.
    ''' </summary>
    Protected _taxcodeid As String
    Protected _taxcode As String
    Protected _taxcodedescription As String
    ''' <summary>
    ''' The rate is kept as text exactly as given, so parsing it to a number, and handling an empty
    ''' or non-numeric rate, falls to whatever code reads it.
    ''' </summary>
    Protected _taxpercentagerate As String
    Protected _taxcodetypeid As String
    Protected _taxcollectedaccountid As String
    Protected _taxpaidaccountid As String
    Protected _linkedcardid As String
    ''' <summary>
    ''' The threshold follows the same rule as the rate: it is stored as text and never converted
    ''' here.
    ''' </summary>
    Protected _taxthreshold As String

    ''' <summary>
    ''' Each derived version builds its own list of generic tax items from oParams.
    ''' </summary>
    Public MustOverride Function GetGenericItems(oParams As GEParams) As List(Of GETax)

    ''' <summary>
    ''' Every property below passes straight through to its field, with no trimming, checking or
    ''' conversion, so a value set and then read comes back as the same String, Nothing included.
    ''' </summary>
    Public Property taxcodeid As String
        Get
            Return _taxcodeid
        End Get
        Set(value As String)
            _taxcodeid = value
        End Set
    End Property
    ''' <summary>
    ''' taxcode and taxcodeid are separate fields, and setting one leaves the other unchanged.
    ''' </summary>
    Public Property taxcode As String
        Get
            Return _taxcode
        End Get
        Set(value As String)
            _taxcode = value
        End Set
    End Property
    Public Property taxcodedescription As String
        Get
            Return _taxcodedescription
        End Get
        Set(value As String)
            _taxcodedescription = value
        End Set
    End Property
    Public Property taxpercentagerate As String
        Get
            Return _taxpercentagerate
        End Get
        Set(value As String)
            _taxpercentagerate = value
        End Set
    End Property
    Public Property taxcodetypeid As String
        Get
            Return _taxcodetypeid
        End Get
        Set(value As String)
            _taxcodetypeid = value
        End Set
    End Property
    Public Property taxcollectedaccountid As String
        Get
            Return _taxcollectedaccountid
        End Get
        Set(value As String)
            _taxcollectedaccountid = value
        End Set
    End Property
    Public Property taxpaidaccountid As String
        Get
            Return _taxpaidaccountid
        End Get
        Set(value As String)
            _taxpaidaccountid = value
        End Set
    End Property
    Public Property linkedcardid As String
        Get
            Return _linkedcardid
        End Get
        Set(value As String)
            _linkedcardid = value
        End Set
    End Property
    Public Property taxthreshold As String
        Get
            Return _taxthreshold
        End Get
        Set(value As String)
            _taxthreshold = value
        End Set
    End Property

    ''' <summary>
    ''' The defaults name the source table, its key field and the import table. Derived versions may
    ''' pass other names.
    ''' </summary>
    Public Sub New(Optional InputTable As String = "MYOB.TaxCodes", Optional IndexField As String = "TaxCodeID", Optional OutputTable As String = "MYOB.Import_TaxCodes")
        ' The three names go to the base constructor in the order input table, key field, output
        ' table, so a derived class that calls New() with no arguments gets the defaults above.
        MyBase.New(InputTable, IndexField, OutputTable)
    End Sub
End Class
End Namespace
