Namespace RegistryUpgrades
''' <summary>
''' One registry value to move when an old profile is upgraded.
''' </summary>
Public Class UpgradeMapping
    Public OldPath As String
    Public OldProperty As String
    Public NewPath As String
    Public NewProperty As String
End Class

''' <summary>
''' Base of the profile upgrade sets. Each set is a dictionary of old "Section\name" keys (under
''' OldPath) to new names; a new name may carry its own subsection, such as "Slack\webhook_url".
''' </summary>
Public Class GenericUpgrades
    Public Property OldPath As String

    ''' <summary>
    ''' Example: OldPath "Profiles\Profile1\", {"LOG\slack_webhook_url" => "Slack\webhook_url"},
    ''' sKey "Logging" and sNewPath "Profiles\Profile1\" read "Profiles\Profile1\LOG\" /
    ''' "slack_webhook_url" and write "Profiles\Profile1\Logging\Slack" / "webhook_url".
    ''' </summary>
    Public Function getMapping(sMap As Dictionary(Of String, String), sKey As String, sNewPath As String) As List(Of UpgradeMapping)
        Dim colMappings As New List(Of UpgradeMapping)
        For Each sRegSet In sMap
            Dim sOldPath As String = OldPath
            Dim sOldProperty As String = sRegSet.Key
            If InStr(sOldProperty, "\") > 0 Then
                sOldPath &= sOldProperty.Substring(0, sOldProperty.LastIndexOf("\") + 1)
                sOldProperty = sOldProperty.Substring(sOldProperty.LastIndexOf("\") + 1)
            End If
            Dim sNewKey As String = sNewPath & sKey
            Dim sNewProperty As String = sRegSet.Value
            If InStr(sNewProperty, "\") > 0 Then
                sNewKey &= "\" & sNewProperty.Substring(0, sNewProperty.LastIndexOf("\"))
                sNewProperty = sNewProperty.Substring(sNewProperty.LastIndexOf("\") + 1)
            End If
            colMappings.Add(New UpgradeMapping With {.OldPath = sOldPath, .OldProperty = sOldProperty, .NewPath = sNewKey, .NewProperty = sNewProperty})
        Next
        Return colMappings
    End Function
End Class
End Namespace
