Option Strict On
Option Explicit On

Imports System.Data.SqlClient
Imports System.Web
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports MYOB.AccountRight.SDK.Contracts.Version2
Imports MYOB.AccountRight.SDK.Services.GeneralLedger

Namespace Tables.MYOB_Brivodex
 ''' <summary>
 ''' Reads jobs through the AccountRight SDK's JobService, taking configuration, OAuth key service,
 ''' company file and credentials from the inherited _ConnectedDatabase, which must already hold a
 ''' connected company file.
 ''' </summary>
 Public Class Job
    Inherits RalleBex.Tables.MYOB.Job

    Public Sub New()
        MyBase.New()
    End Sub 

    Public Overrides Function Load(ByVal strIndex As String, Optional ByVal ExtraParams() As String = Nothing) As Boolean
    End Function

    ''' <summary>
    ''' The criteria and ordering are ignored. It returns only what one unfiltered GetRange call
    ''' gives, as a PagedCollection that callers must cast.
    ''' </summary>
    Public Overrides Function GetDataObject(Optional ByVal sCriteria As String = "", Optional ByVal sOrdering As String = "") As Object

        ' Each call builds a fresh service, so no state carries between calls.
        Dim oJobs As New Global.MYOB.AccountRight.SDK.Services.GeneralLedger.JobService(_ConnectedDatabase._configuration, Nothing, _ConnectedDatabase._oAuthKeyService)
        Dim oJobsPaged As Global.MYOB.AccountRight.SDK.Contracts.Version2.PagedCollection(Of Global.MYOB.AccountRight.SDK.Contracts.Version2.GeneralLedger.Job)
        ' The company file and credentials come from the same connection as the service, so they
        ' refer to one company file.
        oJobsPaged = oJobs.GetRange(_ConnectedDatabase._company_file, Nothing, _ConnectedDatabase._credentials)
        Return oJobsPaged
    End Function

End Class

End Namespace
