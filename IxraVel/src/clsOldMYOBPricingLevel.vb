''' <summary>
''' The name the main window uses for clsMYOBPricingLevel.
''' </summary>
Public Class clsOldMYOBPricingLevel
    Inherits clsMYOBPricingLevel
End Class
