''' <summary>
''' The program's globals as RalleBex reads them (ModTransfer.clCommon, PROFILE, ...). A library
''' cannot see the program's own modTransfer, so the program sets these at start-up to its own
''' values: the registry helper, the profile path ("Profiles\Profile1\") and the encryption
''' settings of that profile.
''' </summary>
Public Module ModTransfer
    Public clCommon As New PrisaVel.clsPrisaVel(False)
    Public PROFILE As String = ""
    Public REGKEY_OPTIONS As PrisaVel.Crypting.EncryptionProperties
    Public clNSErrorHandler As New clsNSErrorHandler

    ''' <summary>
    ''' The name a card is filed under: the company name, or for a person "First Last".
    ''' </summary>
    Public Function GetCardName(sCompanyName As String, sFirstName As String, sLastName As String) As String
        If Not String.IsNullOrWhiteSpace(sCompanyName) Then Return sCompanyName.Trim
        Return (sFirstName & " " & sLastName).Trim
    End Function

    ''' <summary>
    ''' A setting of the program's appSettings, or Nothing. It is read from the config file itself:
    ''' under Mono the first SOAP client (NetSuite) swaps ConfigurationManager.AppSettings for the
    ''' empty web configuration.
    ''' </summary>
    Public Function AppSetting(sKey As String) As String
        Return Global.System.Configuration.ConfigurationManager.OpenExeConfiguration(Global.System.Configuration.ConfigurationUserLevel.None).AppSettings.Settings(sKey)?.Value
    End Function
End Module

''' <summary>
''' The option forms of the accounting systems read the screen scaling here; it is the one
''' modOptionFormMethods holds.
''' </summary>
Public NotInheritable Class modRalleBex
    Public Shared Property _CURRENT_SCREEN_SCALING As Double
        Get
            Return modOptionFormMethods._CURRENT_SCREEN_SCALING
        End Get
        Set(value As Double)
            modOptionFormMethods._CURRENT_SCREEN_SCALING = value
        End Set
    End Property
End Class
