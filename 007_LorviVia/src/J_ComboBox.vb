' A combo box that joins form-wide saving and loading, remembering and restoring, and resetting to
' defaults through J_Objekt. For each of these three operations, an Auswahl setting decides
' whether the text, the item list, both or neither is included. MerkeAktuelleWerte takes a
' snapshot into private copies, and SetzeGemerkteWerte and EinstellungWurdeGeaendert then work
' against that snapshot. Saving writes numbered "ItemN" entries plus "Text" and "Index" to a
' J_Verwaltung, and loading reads them back in the same key scheme. Loading raises a cancelable
' event first and a notification after.
Imports System.ComponentModel
<ToolboxBitmap(GetType(J_ComboBox), "J_ComboBox.bmp")> Public Class J_ComboBox
    Inherits System.Windows.Forms.ComboBox
    Implements J_Objekt
    Private blnUebersetzen As Boolean = True
    ''' <summary>
    ''' IstAuswahlWert and IstAuswahlListe test these values by equality, not by bits, so
    ''' WertUndListe (3) counts for both and any other number counts for neither.
    ''' </summary>
    Public Enum Auswahl
        Nein = 0
        Wert = 1
        Liste = 2
        WertUndListe = 3
    End Enum
    ''' <summary>
    ''' This one setting governs SpeichereEinstellungen, LadeEinstellungen and SetupWurdeGeaendert.
    ''' Nein makes saving and loading return at once.
    ''' </summary>
    <Category("Jaeger"), DefaultValue(GetType(Auswahl), "Wert"), Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird.")> Public Property Speichern() As Auswahl
        Get
            Return enuSpeichern
        End Get
        Set(ByVal Value As Auswahl)
            enuSpeichern = Value
        End Set
    End Property
    Private enuSpeichern As Auswahl = Auswahl.Wert
    <Category("Jaeger"), DefaultValue(GetType(Auswahl), "Wert"), Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird.")> Public Property Merken() As Auswahl
        Get
            Return enuMerken
        End Get
        Set(ByVal Value As Auswahl)
            enuMerken = Value
        End Set
    End Property
    Private enuMerken As Auswahl = Auswahl.Wert
    <Category("Jaeger"), DefaultValue(GetType(Auswahl), "Wert"), Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird.")> Public Property SetzeStandard() As Auswahl
        Get
            Return enuStandardSetzen
        End Get
        Set(ByVal Value As Auswahl)
            enuStandardSetzen = Value
        End Set
    End Property
    Private enuStandardSetzen As Auswahl = Auswahl.Wert
    <Category("Jaeger"), DefaultValue(""), Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist.")> Public Property StandardWert() As String
        Get
            Return strStandardWert
        End Get
        Set(ByVal Value As String)
            strStandardWert = Value
        End Set
    End Property
    Private strStandardWert As String = ""
    ''' <summary>
    ''' The property is read-only but content-serialized, so the designer fills this same collection
    ''' in place instead of replacing it.
    ''' </summary>
    <Category("Jaeger"), DefaultValue(""), Description("Auf diese Werte werden die Items der Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content), Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing")> Public ReadOnly Property StandardListe() As Specialized.StringCollection
        Get
            Return stcStandardItems
        End Get
    End Property
    Private stcStandardItems As New Specialized.StringCollection

    ''' <summary>
    ''' Snapshot filled by MerkeAktuelleWerte. Until that first call it is empty, so restore and
    ''' change checks compare against empty values.
    ''' </summary>
    Private strWertMerker As String = ""
    Private stcListeMerker As New Specialized.StringCollection
    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If IstAuswahlListe(enuMerken) Then
            stcListeMerker.Clear()
            Dim strEintrag As String
            For Each strEintrag In Items
                stcListeMerker.Add(strEintrag)
            Next strEintrag
        End If
        If IstAuswahlWert(enuMerken) Then
            strWertMerker = Text
        End If

    End Sub
    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If IstAuswahlListe(enuMerken) Then
            ' The list is cleared so that restoring replaces items instead of appending them. The
            ' list goes before the text so the restored text can match a restored item.
            Items.Clear()
            Dim strEintrag As String
            For Each strEintrag In stcListeMerker
                Items.Add(strEintrag)
            Next strEintrag
        End If
        If IstAuswahlWert(enuMerken) Then
            Text = strWertMerker
        End If
    End Sub
    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        If IstAuswahlListe(enuStandardSetzen) Then
            Items.Clear()
            Dim strEintrag As String
            For Each strEintrag In stcStandardItems
                Items.Add(strEintrag)
            Next strEintrag
        End If
        If IstAuswahlWert(enuStandardSetzen) Then
            Text = strStandardWert
        End If
    End Sub
    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        If enuSpeichern = Auswahl.Nein Then Exit Sub
        ' A handler may set Cancel to leave this component out of the save.
        Dim CancelEvent As New System.ComponentModel.CancelEventArgs
        RaiseEvent VorSpeichereKomponente(Me, Verwaltung, CancelEvent)
        If CancelEvent.Cancel Then Exit Sub
        If IstAuswahlListe(enuSpeichern) Then
            Dim n As Integer
            For n = 0 To Items.Count - 1
                ' Keys follow item positions, e.g. three items give Item0, Item1 and Item2.
                Verwaltung.FuegeWertAnInt(CStr(Items.Item(n)), "Item" & n.ToString)
            Next n
        End If
        If IstAuswahlWert(enuSpeichern) Then
            Verwaltung.FuegeWertAnInt(Text, "Text")
            ' SelectedIndex is stored as text and is -1 when nothing is selected.
            Verwaltung.FuegeWertAnInt(SelectedIndex.ToString, "Index")
        End If
    End Sub
    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        If enuSpeichern = Auswahl.Nein Then Exit Sub
        Dim CancelEvent As New System.ComponentModel.CancelEventArgs
        RaiseEvent VorLadeKomponente(Me, Verwaltung, CancelEvent)
        If Not CancelEvent.Cancel Then

            If IstAuswahlListe(enuSpeichern) Then
                Dim n As Integer = 0
                Dim strEintrag As String = ""
                Items.Clear()
                ' The loop reads consecutive keys until one is missing. If Item0 and Item1 exist
                ' but Item2 does not, two items load even if Item3 exists.
                While Verwaltung.LeseWertAusInt(strEintrag, "", "Item" & n.ToString)
                    Items.Add(strEintrag)
                    n += 1
                End While
            End If
            If IstAuswahlWert(enuSpeichern) Then
                Dim strWert As String = ""
                ' A missing Index entry yields "-1", which sends the code to the text branch
                ' below.
                Verwaltung.LeseWertAusInt(strWert, "-1", "Index")
                Dim intIndex As Integer = CInt(strWert)
                ' The list is loaded first so this range check sees the restored items. With 3
                ' items, an index of 2 selects directly, while 5 falls back to reading the stored
                ' text.
                If intIndex >= 0 And intIndex < Items.Count Then
                    SelectedIndex = intIndex
                Else
                    ' Text is passed ByRef, so VB writes the value that was read back into the
                    ' property after the call, using strStandardWert when no "Text" entry exists.
                    Verwaltung.LeseWertAusInt(Text, strStandardWert, "Text")
                End If
            End If
            ' Raised only when loading was not canceled.
            RaiseEvent NachLadeKomponente(Me, Verwaltung)
        End If
    End Sub
    ''' <summary>
    ''' The text is checked first, then the list count, then the items in pairs. If Merken is Nein,
    ''' neither block runs and the function returns the default False.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        If IstAuswahlWert(enuMerken) Then
            If Text <> strWertMerker Then
                Return True
            End If
        End If
        If IstAuswahlListe(enuMerken) Then
            If Items.Count <> stcListeMerker.Count Then
                Return True
            End If
            Dim n As Integer = 0
            Dim blnUnterschied As Boolean = False
            ' The loop stops at the first differing item. The count check above guarantees that
            ' stcListeMerker has an entry at each index.
            While Not blnUnterschied And n < Items.Count
                blnUnterschied = (CStr(Items(n)) <> stcListeMerker(n))
                n += 1
            End While
            Return blnUnterschied
        End If
    End Function
    ''' <summary>
    ''' Compares the current state with the stored setup, without considering Index. Stored Item0
    ''' and Item1 against three current items ends the loop with n = 2, and the count check then
    ''' returns True.
    ''' </summary>
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        Dim strEintrag As String = ""
        If IstAuswahlWert(enuSpeichern) Then
            Verwaltung.LeseWertAusInt(strEintrag, strStandardWert, "Text")
            If Text <> strEintrag Then Return True
        End If
        If IstAuswahlListe(enuSpeichern) Then
            Dim n As Integer = 0
            While Verwaltung.LeseWertAusInt(strEintrag, "", "Item" & n.ToString)
                ' Returns True as soon as the stored data holds more items than the control or a
                ' differing item.
                If n >= Items.Count OrElse strEintrag <> CStr(Items(n)) Then Return True
                n += 1
            End While
            If Items.Count <> n Then Return True
        End If
    End Function
    ''' <summary>
    ''' True for Wert and WertUndListe.
    ''' </summary>
    Private Function IstAuswahlWert(ByVal enuProperty As Auswahl) As Boolean
        Return enuProperty = Auswahl.Wert Or enuProperty = Auswahl.WertUndListe
    End Function
    ''' <summary>
    ''' True for Liste and WertUndListe.
    ''' </summary>
    Private Function IstAuswahlListe(ByVal enuProperty As Auswahl) As Boolean
        Return enuProperty = Auswahl.Liste Or enuProperty = Auswahl.WertUndListe
    End Function
    ''' <summary>
    ''' This class only stores the flag. Nothing here reads it.
    ''' </summary>
    <Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird."), Category("Jaeger"), DefaultValue(True)> Public Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal Value As Boolean)
            blnUebersetzen = Value
        End Set
    End Property
    ''' <summary>
    ''' These events are declared by J_Objekt. The two Vor events carry a CancelEventArgs that the
    ''' save and load methods check after raising them.
    ''' </summary>
    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente
End Class
