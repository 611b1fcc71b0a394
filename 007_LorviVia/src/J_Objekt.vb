''' <summary>
''' Contract for components that remember, restore or reset their settings and save or load them
''' through a J_Verwaltung.
''' </summary>
Public Interface J_Objekt
    ''' <summary>
    ''' Aktuelle Einstellungen werden gemerkt
    ''' </summary>
    Sub MerkeAktuelleWerte()


    ''' <summary>
    ''' Alte gemerkte Werte werden wieder gesetzt
    ''' </summary>
    Sub SetzeGemerkteWerte()

    ''' <summary>
    ''' Alle Einstellungen werden auf die StandardWerte gesetzt
    ''' </summary>
    ''' <remarks>Kann benutzt werden, wenn Merkewerte noch nicht festgelegt sind.</remarks>

    Sub SetzeStandardWerte()

    ''' <summary>
    ''' Speichert ab, was der Anwender persönlich einstellt hat,
    ''' dass der nächste Konstruktor gleich die richtigen Werte lädt.
    ''' </summary>
    ''' <remarks>Der Beginn der Speicherung ist gleich in der Form NamensreservierungClass.SpeichereEinstellungen.  
    ''' </remarks>
    Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung)

    ''' <summary>
    ''' Holt die Einstellungen vom InstanzRegister vor der InitComponent (wo versucht wird, gleich den
    ''' richtigen Text hineinzuladen.
    ''' </summary>
    Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung)


    ''' <summary>
    ''' Gibt es eine Änderung gegenüber dei letzten gemerkten Werte?
    ''' </summary>
    Function EinstellungWurdeGeaendert() As Boolean


    ''' <summary>
    ''' Wurden Werte verändert, die vom nächsten Start wieder kommen sollen. (nicht.:
    ''' </summary>
    Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean


    ''' <summary>
    ''' Raised before a save. The CancelEventArgs lets a handler set e.Cancel to request that this
    ''' component's settings are not saved.
    ''' </summary>
    Event VorSpeichereKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As System.ComponentModel.CancelEventArgs)

    ''' <summary>
    ''' Aufbereiten vor den Laden
    ''' </summary>
    Event VorLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As System.ComponentModel.CancelEventArgs)


    ''' <summary>
    ''' Raised after loading, so it carries no CancelEventArgs and there is nothing left to cancel.
    ''' </summary>
    Event NachLadeKomponente(ByVal sender As Object, ByVal Verwaltung As J_Verwaltung)


End Interface
