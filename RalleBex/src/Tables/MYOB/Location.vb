' Maps one row of the MYOB.Locations table onto string properties and reads rows through the
' MYOB_Table base class. The constructor fixes the input and output table and the
' LocationIdentification field for the base. Load forwards a numeric record ID as text, and
' GetRecords returns every row ordered by the base's index field. Every column, the flags
' included, is held as a String with no conversion.
Namespace Tables.MYOB

	Public Class Location
		Inherits MYOB_Table

#Region " Class Globals "

		''' <summary>
		''' Backing fields hold column values as raw text, so IsInactive and CanBeSold are never
		''' parsed into Booleans and callers must compare the stored text themselves.
		''' </summary>
		Private _LocationID As String
		Private _IsInactive As String
		Private _CanBeSold As String
		Private _LocationIdentification As String
		Private _LocationName As String
		Private _Street As String
		Private _City As String
		Private _State As String
		Private _PostCode As String
		Private _Country As String
		Private _Contact As String
		Private _ContactPhone As String
		Private _Notes As String

#End Region

#Region " Properties "

		Public Property LocationID() As String
			Get
				Return _LocationID
			End Get
			Set(ByVal Value As String)
				_LocationID = Value
			End Set
		End Property

		Public Property IsInactive() As String
			Get
				Return _IsInactive
			End Get
			Set(ByVal Value As String)
				_IsInactive = Value
			End Set
		End Property

		Public Property CanBeSold() As String
			Get
				Return _CanBeSold
			End Get
			Set(ByVal Value As String)
				_CanBeSold = Value
			End Set
		End Property

		Public Property LocationIdentification() As String
			Get
				Return _LocationIdentification
			End Get
			Set(ByVal Value As String)
				_LocationIdentification = Value
			End Set
		End Property

		Public Property LocationName() As String
			Get
				Return _LocationName
			End Get
			Set(ByVal Value As String)
				_LocationName = Value
			End Set
		End Property

		Public Property Street() As String
			Get
				Return _Street
			End Get
			Set(ByVal Value As String)
				_Street = Value
			End Set
		End Property

		Public Property City() As String
			Get
				Return _City
			End Get
			Set(ByVal Value As String)
				_City = Value
			End Set
		End Property

		Public Property State() As String
			Get
				Return _State
			End Get
			Set(ByVal Value As String)
				_State = Value
			End Set
		End Property

		Public Property PostCode() As String
			Get
				Return _PostCode
			End Get
			Set(ByVal Value As String)
				_PostCode = Value
			End Set
		End Property

		Public Property Country() As String
			Get
				Return _Country
			End Get
			Set(ByVal Value As String)
				_Country = Value
			End Set
		End Property

		Public Property Contact() As String
			Get
				Return _Contact
			End Get
			Set(ByVal Value As String)
				_Contact = Value
			End Set
		End Property

		Public Property ContactPhone() As String
			Get
				Return _ContactPhone
			End Get
			Set(ByVal Value As String)
				_ContactPhone = Value
			End Set
		End Property

		Public Property Notes() As String
			Get
				Return _Notes
			End Get
			Set(ByVal Value As String)
				_Notes = Value
			End Set
		End Property

#End Region

#Region "Constructors"

		Public Sub New()
			' Reads from and writes to the same MYOB.Locations table, and passes Nothing as the
			' fourth base argument, where ServiceSale passes its sale-line object.
			MyBase.New("MYOB.Locations", "LocationIdentification", "MYOB.Locations", Nothing)
		End Sub

#End Region

#Region " Load Functions "

		''' <summary>
		''' RecordID goes through CStr before the base Load, so an omitted ID loads record "0" and
		''' 12 becomes "12"; UserID is accepted but not passed on.
		''' </summary>
		Public Overloads Sub Load(Optional ByVal RecordID As Double = 0, Optional ByVal UserID As String = "")
			MyBase.Load(CStr(RecordID), Nothing)

		End Sub

#End Region

#Region " GetRecords Functions "

		Public Function GetRecords() As ADODB.Recordset
			' No WHERE clause is added, so every row of the input table comes back, sorted by the
			' base's index field.
			Dim sSQL As String = "SELECT * FROM " & _INPUT_TABLE & " ORDER BY " & _INDEX_FIELD & ";"
			Return GetRecordset(sSQL, "")
		End Function

#End Region

	End Class
End Namespace
