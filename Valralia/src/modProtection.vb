''' <summary>
''' Holds a single shared flag, FunctionalitiesEnabled, which starts out False.
''' </summary>
Module modProtection

    Public FunctionalitiesEnabled As Boolean = False

End Module
