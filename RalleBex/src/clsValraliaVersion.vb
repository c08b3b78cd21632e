' Maps a row of the valralia_versions table and records when each application version was first
' seen. getSupportDate looks up the exact four-part version of the running assembly and returns
' its release date. When no single matching row exists, it inserts a new row dated now.
Imports RalleBex.Tables
Imports RalleBex.CodeTables

Public Class clsValraliaVersion
    Inherits MYSQL_Table


    Protected _id As Integer
    Protected _major As Integer
    Protected _minor As Integer
    Protected _build As Integer
    Protected _revision As Integer

    Protected _release_date As Date
    Protected _Connection_V2 As System.Data.Common.DbConnection

    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property major As Integer
        Get
            Return _major
        End Get
        Set(ByVal value As Integer)
            _major = value
        End Set
    End Property
    Public Property minor As Integer
        Get
            Return _minor
        End Get
        Set(ByVal value As Integer)
            _minor = value
        End Set
    End Property
    Public Property build As Integer
        Get
            Return _build
        End Get
        Set(ByVal value As Integer)
            _build = value
        End Set
    End Property
    Public Property revision As Integer
        Get
            Return _revision
        End Get
        Set(ByVal value As Integer)
            _revision = value
        End Set
    End Property
    Public Property release_date As Date
        Get
            Return _release_date
        End Get
        Set(ByVal value As Date)
            _release_date = value
        End Set
    End Property
    Public Sub New()
        MyBase.New("valralia_versions", "id", "valralia_versions")

    End Sub
    Public Overloads Sub Load(Optional RecordID As Double = 0, Optional UserID As String = "")
        ' Only RecordID is forwarded to the base Load; UserID is not used.
        Call MyBase.Load(RecordID)
    End Sub
    Public Function getSupportDate() As Date
        Dim oAppInfo = My.Application.Info
        Dim oCurrentVersion As System.Version = oAppInfo.Version
        Dim sSQL As String = "SELECT * FROM " & SafeName(_INPUT_TABLE) & " AS version  WHERE major = " & oCurrentVersion.Major & "  AND minor = " & oCurrentVersion.Minor & "  AND build = " & oCurrentVersion.Build & "  AND revision = " & oCurrentVersion.Revision & ";"
        Dim dt As DataTable = GetDataTable(sSQL)
        ' Exactly one row is required, so zero rows and several matching rows both take the insert
        ' path.
        If dt.Rows.Count = 1 Then
            Return DateTime.Parse(dt.Rows(0)("release_date").ToString)
        Else
            Dim newVersion As New clsValraliaVersion
            ' The new row shares this object's database connection, so the insert goes to the same
            ' database that was queried.
            newVersion._ConnectedDatabase = Me._ConnectedDatabase
            newVersion.major = oCurrentVersion.Major
            newVersion.minor = oCurrentVersion.Minor
            newVersion.build = oCurrentVersion.Build
            newVersion.revision = oCurrentVersion.Revision
            newVersion.release_date = Now
            If newVersion.Store Then
                Return newVersion.release_date

            Else
                ' When Store fails, Nothing becomes the default Date value, and callers receive
                ' that instead of an error.
                Return Nothing
            End If
        End If

    End Function

End Class
