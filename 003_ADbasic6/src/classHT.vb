''' <summary>
''' Prozessortypen, für die ein reserviertes Wort gilt; ein Eintrag gilt für eine Menge davon.
''' </summary>
<Flags>
Public Enum eProzessorTyp
    Transputer_mit_Float = 1
    Transputer_ohne_Float = 2
    T9 = 4
    T10 = 8
    T11 = 16
    T12 = 32
    TiCo = 64
    T121 = 128
End Enum

''' <summary>
''' Ein reserviertes Wort mit seinem Token und den Prozessortypen, für die es gilt.
''' </summary>
Public Class cEintrag
    Public ReadOnly Wort As String
    Public ReadOnly Token As AlreviaParser.ADLexerToken
    Public ReadOnly Prozessoren As eProzessorTyp

    Public Sub New(ByVal Wort As String, ByVal Token As AlreviaParser.ADLexerToken, ByVal Prozessoren As eProzessorTyp)
        Me.Wort = Wort
        Me.Token = Token
        Me.Prozessoren = Prozessoren
    End Sub
End Class

''' <summary>
''' Tabelle der Worte eines Prozessortyps: Schlüssel ist das Wort so, wie es eingetragen wurde,
''' Wert sein Token. ADbasic unterscheidet Groß- und Kleinschreibung nicht, die Suche auch nicht.
''' </summary>
Public Class classHT
    Inherits Hashtable

    Public Sub New()
        MyBase.New(StringComparer.OrdinalIgnoreCase)
    End Sub

    Public Sub Eintragen(ByVal Wort As String, ByVal Token As AlreviaParser.ADLexerToken)
        Me(Wort) = Token
    End Sub

    ''' <summary>
    ''' Trägt die Einträge ein, die für den Prozessortyp Prozessor gelten.
    ''' </summary>
    Public Sub ResWorte_Eintragen(ByVal Eintraege() As cEintrag, ByVal Prozessor As eProzessorTyp)
        For Each E As cEintrag In Eintraege
            If (E.Prozessoren And Prozessor) <> 0 Then Eintragen(E.Wort, E.Token)
        Next
    End Sub

#Region "Prozessormengen"
    Private Const Alle As eProzessorTyp = eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float Or
        eProzessorTyp.T9 Or eProzessorTyp.T10 Or eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.TiCo Or eProzessorTyp.T121
    Public Const AlleOhneT12 As eProzessorTyp = Alle And Not eProzessorTyp.T12
    Public Const AlleOhneT12undTiCo As eProzessorTyp = AlleOhneT12 And Not eProzessorTyp.TiCo

    Public Shared Function alleTransputer() As eProzessorTyp
        Return eProzessorTyp.Transputer_mit_Float Or eProzessorTyp.Transputer_ohne_Float
    End Function
    Public Shared Function ohneTiCo() As eProzessorTyp
        Return Alle And Not eProzessorTyp.TiCo
    End Function
    Public Shared Function abT9() As eProzessorTyp
        Return eProzessorTyp.T9 Or abT11() Or eProzessorTyp.T10
    End Function
    Public Shared Function abT11() As eProzessorTyp
        Return eProzessorTyp.T11 Or eProzessorTyp.T12 Or eProzessorTyp.T121
    End Function
#End Region
End Class
