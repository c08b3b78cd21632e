''' <summary>
''' Base of every step of a sync run. The run (the program's modTransfer) creates the steps, hands
''' each the connections, profile and registry key, calls SetupCustomLists, then RunFunction in
''' order, and copies each step's LogErrors entries into the run's log.
''' </summary>
Public MustInherit Class clsUSTransfer

    ''' <summary>
    ''' Raised by a step to stop its transfer with a message.
    ''' </summary>
    Public Class TransferException
        Inherits Exception

        Public Sub New(sMessage As String)
            MyBase.New(sMessage)
        End Sub
    End Class

    ''' <summary>
    ''' Shown as the step's row in the run's list.
    ''' </summary>
    Protected _Description As String = ""
    Protected _LogErrors As New RalleBex.clsErrorLogging
    Protected _MySQLDB As RalleBex.Tables.clsDatabase

    Public MYOBDB As RalleBex.Tables.clsDatabase
    Public AccessDB As RalleBex.Tables.clsDatabase
    Public NETSUITE_CONNECTION As RalleBex.clsUSNetsuiteService
    ''' <summary>
    ''' The Magento 1 or Magento 2 connection, whichever cart the profile uses.
    ''' </summary>
    Public MAGENTO_CONNECTION As Object
    Public _ConnectedAccountingProduct As RalleBex.Tables.GenericEntites.GEAccountingSystem
    Public JOOMLA_TABLE_HEADER As String = ""
    Public Overridable Property PROFILE_ID As Integer
    Public REGISTRY_KEY As String = "HKEY_CURRENT_USER"
    ''' <summary>
    ''' The 1-based position of the step in the run.
    ''' </summary>
    Public Key As Integer
    ''' <summary>
    ''' The REGISTRY_KEY of the custom step this one must run after; Nothing places it last.
    ''' </summary>
    Public Property PreviousClass As String = Nothing
    Public Property IsCancelled As Boolean = False
    Public Property RunningOnAuto As Boolean = False
    ''' <summary>
    ''' Image uploads; connected by the steps that send images.
    ''' </summary>
    Public MyFTPControl As New RalleBex.clsFTP

    Public MustOverride Function RunFunction(ByRef pwProgressWindow As RalleBex.ProgressWindow, ByRef FormProgressBar As System.Windows.Forms.ProgressBar, ByRef lblStatusLabel As System.Windows.Forms.ToolStripStatusLabel) As TransferStatus

    ''' <summary>
    ''' A disabled step is not added to the run.
    ''' </summary>
    Public Overridable ReadOnly Property IsEnabled As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property Description As String
        Get
            Return _Description
        End Get
    End Property

    Public ReadOnly Property LogErrors As RalleBex.clsErrorLogging
        Get
            Return _LogErrors
        End Get
    End Property

    Public Property MYSQLDB As RalleBex.Tables.clsDatabase
        Get
            Return _MySQLDB
        End Get
        Set(value As RalleBex.Tables.clsDatabase)
            _MySQLDB = value
        End Set
    End Property

    ''' <summary>
    ''' Called once the step has its connections and profile, before the first run; steps that
    ''' read lists from the profile load them here.
    ''' </summary>
    Public Overridable Sub SetupCustomLists()
    End Sub

End Class
