''' <summary>
''' The shop integrations' shared PrisaVel helper (registry, SQL text, combo filling).
''' </summary>
Module modUnifiedMagento
    Public clCommon As New PrisaVel.clsPrisaVel(True)
End Module
