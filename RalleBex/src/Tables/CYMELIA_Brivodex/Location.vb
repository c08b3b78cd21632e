' Moves inventory location records between this table type and the MYOB AccountRight SDK, reading
' them with a criteria string and saving them by insert or update. Each service call uses the
' company file, configuration and credentials held in _ConnectedDatabase. A host of "localhost"
' gets a service without the OAuth key service. Every request raises bMYOBBrivodexStillRunning,
' passes the shared completion and error callbacks, and then asks ProcessMYOBBrivodexOutput
' whether it worked before reading oMYOBBrivodexObject. Values move between the SDK object and
' this class by reflection on matching property names.
Imports System.Reflection

Imports MYOB.AccountRight.SDK.Services
Imports MYOB.AccountRight.SDK.Services.Inventory
Imports MYOB.AccountRight.SDK.Services.GeneralLedger
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger
Imports MYOB.AccountRight.SDK.Contracts.Version2.Inventory
Imports MYOB.AccountRight.SDK.Contracts.Version2.Reports
Imports System.Web

Imports RalleBex.Tables.CYMELIA


Namespace Tables.CYMELIA_Brivodex
Public Class Location
	Inherits CYMELIA.Location

	Protected Property _Linked_Customer As MYOB.AccountRight.SDK.Contracts.Version2.Contact.CustomerLink

	''' <summary>
	''' These wrappers expose the inherited fields under the SDK's property names, so the
	''' name-matching copies in getLocations and Store can reach them.
	''' </summary>
	Public Property Identifier As String
		Get
			Return _LocationIdentification
		End Get
		Set(value As String)
			_LocationIdentification = value
		End Set
	End Property

	Public Property Name As String
		Get
			Return _LocationName
		End Get
		Set(value As String)
			_LocationName = value
		End Set
	End Property

	Public Property IsActive As Boolean?
		Get
			' An unset flag, or "N" in any letter case, counts as active.
			If String.IsNullOrEmpty(_IsInactive) Then Return True
			Return _IsInactive.ToUpper = "N"
		End Get
		Set(value As Boolean?)
			' A Nothing value makes this comparison Nothing, so the Else branch runs and Nothing
			' is stored as active ("N").
			If value = False Then
				_IsInactive = "Y"
			Else
				_IsInactive = "N"
			End If
		End Set
	End Property

	Public Property TrackReimbursables As Boolean?
	''' <summary>
	''' An empty field reads as Nothing, and a non-empty field that is not a valid GUID makes
	''' Guid.Parse throw. Setting Nothing stores "" so that the two directions match.
	''' </summary>
	Public Property UID As Guid?
		Get
			If String.IsNullOrEmpty(_LocationID) Then Return Nothing
			Return Guid.Parse(_LocationID)
		End Get
		Set(value As Guid?)
			If Not IsNothing(value) Then
				_LocationID = value.ToString
			Else
				_LocationID = ""
			End If
		End Set
	End Property

	Public Overrides Function GetDataObject(Optional sCriteria As String = "", Optional sOrdering As String = "") As Object
		Try
			Dim resource As LocationService
			' A local company file is reached without the OAuth key service, while any other host
			' passes it.
			If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
				resource = New LocationService(_ConnectedDatabase._configuration, Nothing, Nothing)
			Else
				resource = New LocationService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
			End If

			' Raised before each request. oMYOBBrivodexObject is read only after
			' ProcessMYOBBrivodexOutput reports success.
			bMYOBBrivodexStillRunning = True
			resource.GetRange(_ConnectedDatabase._company_file, sCriteria, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
			If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "", LogErrors.LogEntries) Then
				Return Nothing
			End If


			' If the result does not fit this cast, the exception is caught and the caller gets
			' Nothing, the same as a failed request.
			Return CType(oMYOBBrivodexObject, PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Location))
		Catch ex As Exception
			Return Nothing
		End Try

	End Function

	Public Overrides Function getLocations(oLocationParams As GEParams) As List(Of RalleBex.Tables.CYMELIA.Location)
		Dim oRetVal As List(Of RalleBex.Tables.CYMELIA.Location)
		Try
			' When GetDataObject returns Nothing, reading oTmp.Items throws, and the outer Catch
			' turns this into a Nothing result.
			Dim oTmp As PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Location) = GetDataObject(oLocationParams.GetBrivodexCriteria, oLocationParams.Ordering)
			oRetVal = New List(Of RalleBex.Tables.CYMELIA.Location)

			For Each oTmpFile As MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Location In oTmp.Items
				Dim oNewFile As New Location
				' For each SDK property, a public writable property here with the same name, in
				' any letter case, gets the value as it is. A value that cannot be assigned throws
				' and drops the whole list.
				For Each oItemProp As PropertyInfo In oTmpFile.GetType.GetProperties
					If IsNothing(oNewFile.GetType.GetProperty(oItemProp.Name, BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.Public)) Then
							' does not exist
						Else
							If oNewFile.GetType.GetProperty(oItemProp.Name, BindingFlags.IgnoreCase Or BindingFlags.Instance Or BindingFlags.Public).CanWrite Then
								CallByName(oNewFile, oItemProp.Name, CallType.Set, CallByName(oTmpFile, oItemProp.Name, CallType.Get))
							End If
						End If

				Next

				Try

					' If the parse fails, the method returns Nothing instead of skipping this one
					' location, so any locations already built are lost.
					oNewFile.CanBeSold = Boolean.Parse(oTmpFile.CanSell)
				Catch ex As Exception
					Return Nothing
				End Try

				oRetVal.Add(oNewFile)
			Next

			Return oRetVal
		Catch ex As Exception
			Return Nothing
		End Try
	End Function

	Public Overrides Function Store(Optional bolUpdateDuplicates As Boolean = False, Optional SpecifiedKeyValue As String = "", Optional SaveParent As Boolean = False) As Boolean
		Try
			Dim resource As LocationService
			If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
				resource = New LocationService(_ConnectedDatabase._configuration, Nothing, Nothing)
			Else
				resource = New LocationService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
			End If

			Dim oNewLocation As New MYOB.AccountRight.SDK.Contracts.Version2.Inventory.Location

			' Each readable SDK property takes this object's value of the same name. Nothing
			' values are skipped so the SDK default stays. A missing or unassignable property
			' throws into the empty Catch and is ignored.
			For Each oItemProp As PropertyInfo In oNewLocation.GetType.GetProperties
				If oItemProp.CanRead Then
					Try
						If Not IsNothing(CallByName(Me, oItemProp.Name, CallType.Get)) Then
							CallByName(oNewLocation, oItemProp.Name, CallType.Set, CallByName(Me, oItemProp.Name, CallType.Get))
						End If
					Catch e As Exception
					End Try
				End If
			Next

			Dim bEnablePatch As Boolean = False


			' A missing or empty UID means the record is new: true selects Insert and false
			' selects Update.
			If IsNothing(oNewLocation.UID) Or oNewLocation.UID.Equals(Guid.Empty) Then
				bEnablePatch = True
			End If

			bMYOBBrivodexStillRunning = True
			If bEnablePatch Then
				resource.Insert(_ConnectedDatabase._company_file, oNewLocation, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, 1)
			Else
				resource.Update(_ConnectedDatabase._company_file, oNewLocation, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonSaveComplete, AddressOf MYOBBrivodexOnError, 1)
			End If

			' Store reports success only as ProcessMYOBBrivodexOutput judges it. The display ID is
			' passed as context.
			Return ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "DisplayID: " & LocationIdentification, LogErrors.LogEntries)


		Catch ex As Exception
			' Any other exception is logged as a minor error and reported as a failed save.
			LogErrors.AddGenericError(ex, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Unhandled Error", "")
			Return False
		End Try
	End Function

	Public Function GetJobByNumber(sNumber As String) As MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job
		Try
			Dim resource As JobService
			If _ConnectedDatabase._company_file.Uri.Host = "localhost" Then
				resource = New JobService(_ConnectedDatabase._configuration, Nothing, Nothing)
			Else
				resource = New JobService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
			End If

			Dim oJobs As PagedCollection(Of MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job)
			' Single quotes are doubled before URL encoding, so A'B is sent as A''B inside the
			' quoted filter value.
			Dim sFilter As String = "$filter=Number eq '" & HttpUtility.UrlEncode(Replace(sNumber, "'", "''")) & "'"
			Dim iCounter As Integer = 0

			' A failed request, a Nothing result or an exception each adds one to iCounter. On the
			' third failure the method returns Nothing, and only the failed-request case logs an
			' error.
			skipback:
			Try

			bMYOBBrivodexStillRunning = True
				resource.GetRange(_ConnectedDatabase._company_file, sFilter, _ConnectedDatabase._credentials, AddressOf MYOBHuxleyonGetComplete, AddressOf MYOBBrivodexOnError, Nothing)
				If Not ProcessMYOBBrivodexOutput(Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, "Number: " & sNumber, LogErrors.LogEntries) Then
					iCounter += 1
					If iCounter < 3 Then
						GoTo skipback
					Else
						LogErrors.AddGenericError(Nothing, Me.GetType.Name, System.Reflection.MethodInfo.GetCurrentMethod.Name, ErrorSeverity.MinorError, "Caught: Unable to search for job", "Number: " & sNumber)
						Return Nothing
					End If
				Else
					oJobs = oMYOBBrivodexObject
					If IsNothing(oMYOBBrivodexObject) Then
						iCounter += 1
						If iCounter >= 3 Then
							Return Nothing
						Else
							GoTo skipback
						End If
					Else
						' This leaves the retry block with oJobs set, and the match count is
						' checked below.
						Exit Try
					End If
				End If

			Catch ex As Exception
				iCounter += 1
				If iCounter < 3 Then
					GoTo skipback
				Else
					Return Nothing
				End If
			End Try

			' Only one exact match is returned. No match or several matches give Nothing.
			If oJobs.Items.Count = 1 Then Return oJobs.Items(0) Else Return Nothing

		Catch ex As Exception
			Return Nothing
		End Try
	End Function
End Class
End Namespace
