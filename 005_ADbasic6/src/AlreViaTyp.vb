''' <summary>
''' Holds two type name strings and two integer values as shared constants.
''' </summary>
Public Class AlreViaTyp
    Public Const GoldII As String = "AlreVia-Gold II"
    Public Const ProII As String = "AlreVia-Pro II"

    Public Const GoldII_Wert As Integer = 5000
    Public Const ProII_Wert As Integer = 6000
End Class
