''' <summary>
''' Adds no members; everything comes from welneZaSystemCtl.
''' </summary>
Public Class welneZaPreferences
    Inherits welneZaSystemCtl

End Class
