' A ListBox that joins its form's save/load, remember/restore and reset-to-defaults passes through
' the J_Objekt members. The Speichern and Merken properties each use Auswahl to choose whether the
' selected indices, the item texts or both are handled. MerkeAktuelleWerte takes a snapshot into
' intWertMerker and stcListeMerker, which SetzeGemerkteWerte restores and
' EinstellungWurdeGeaendert compares against, so it has to run before either of them.
' SpeichereEinstellungen writes numbered Item and SelIndex keys through a J_Verwaltung, and
' LadeEinstellungen and SetupWurdeGeaendert read the same keys back until the first key that is
' missing.
Imports System.ComponentModel
Imports System.Windows.Forms

<ToolboxBitmap(GetType(LorviVia.J_ListBox), "J_ListBox.bmp")> Public Class J_ListBox
    Inherits System.Windows.Forms.ListBox
    Implements LorviVia.J_Objekt
    ''' <summary>
    ''' Wert=1 and Liste=2 add up to WertUndListe=3, but IstAuswahlWert and IstAuswahlListe test for
    ''' equality, not bits; Nein makes both of them False.
    ''' </summary>
    Public Enum Auswahl
        Nein = 0
        Wert = 1
        Liste = 2
        WertUndListe = 3
    End Enum
    ''' <summary>
    ''' Both default to Wert, so by default only the selection is saved and remembered, not the item
    ''' list.
    ''' </summary>
    Private enuSpeichern As Auswahl = Auswahl.Wert
    Private enuMerken As Auswahl = Auswahl.Wert
    Private blnStandardSetzen As Boolean = False
    Private blnUebersetzen As Boolean = True

#Region " Ereignis für Items "
    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente
#End Region

#Region " Properties "
    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird."), DefaultValue(True)> Public Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal Value As Boolean)
            blnUebersetzen = Value
        End Set
    End Property

    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird."), DefaultValue(GetType(Auswahl), "Wert")> Public Property Speichern() As Auswahl
        Get
            Return enuSpeichern
        End Get
        Set(ByVal Value As Auswahl)
            enuSpeichern = Value
        End Set
    End Property

    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird."), DefaultValue(False)> _
    Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal Value As Boolean)
            blnStandardSetzen = Value
        End Set
    End Property

    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird."), DefaultValue(GetType(Auswahl), "Wert")> _
    Public Property Merken() As Auswahl
        Get
            Return enuMerken
        End Get
        Set(ByVal Value As Auswahl)
            enuMerken = Value
        End Set
    End Property

  ''' <summary>
  ''' Used by SetzeStandardWerte; the property is read-only, so the designer fills this one
  ''' collection (serialized as content) instead of replacing it.
  ''' </summary>
  Private stcStandardItems As New System.Collections.Specialized.StringCollection
  <Category("Jaeger"), Description("Auf diese Werte werden die Items der Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design", "System.Drawing.Design.UITypeEditor, System.Drawing"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), DefaultValue("")> _
  Public ReadOnly Property StandardListe() As System.Collections.Specialized.StringCollection
    Get
      Return stcStandardItems
    End Get
  End Property
#End Region

#Region " 'Interne' Eigenschaften und Funktionen "
    ''' <summary>
    ''' Starts as an empty array (LBound 0, UBound -1), so the loops in SetzeGemerkteWerte and
    ''' EinstellungWurdeGeaendert run zero times before the first snapshot.
    ''' </summary>
    Private intWertMerker() As Integer = {}
    Private stcListeMerker As New System.Collections.Specialized.StringCollection
    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If IstAuswahlListe(enuMerken) Then
            stcListeMerker.Clear()
            For Each strTemp As String In Items
                stcListeMerker.Add(strTemp)
            Next
        End If
        If IstAuswahlWert(enuMerken) Then
            Dim i As Integer
            ' With nothing selected this is ReDim intWertMerker(-1), an empty array; with indices
            ' 2 and 5 selected it becomes a two-element array holding 2 and 5.
            ReDim intWertMerker(SelectedIndices.Count - 1)
            For i = 0 To SelectedIndices.Count - 1
                intWertMerker(i) = SelectedIndices(i)
            Next
        End If

    End Sub

    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If IstAuswahlListe(enuMerken) Then
            ' The list is restored before the selection, so the remembered indices are checked
            ' against the restored item count.
            Items.Clear()
            For Each strTemp As String In stcListeMerker
                Items.Add(strTemp)
            Next
        End If
        If IstAuswahlWert(enuMerken) Then
            Dim i As Integer
            ClearSelected()
            For i = LBound(intWertMerker) To UBound(intWertMerker)
                ' Indices that are out of range after a list change are skipped instead of
                ' throwing; for example, a snapshot {1, 4} on a 3-item list selects only index 1.
                If intWertMerker(i) >= 0 And intWertMerker(i) < Items.Count Then
                    SetSelected(intWertMerker(i), True)
                End If
            Next
        End If
    End Sub

    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        ' Only the items are replaced from StandardListe; with SetzeStandard at its default False
        ' nothing happens.
        If blnStandardSetzen Then
            Items.Clear()
            For Each strTemp As String In stcStandardItems
                Items.Add(strTemp)
            Next
        End If
    End Sub


    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As LorviVia.J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        ' Nein returns before the event is raised, so handlers never see this control.
        If enuSpeichern = Auswahl.Nein Then Exit Sub
        Dim e As New CancelEventArgs
        ' A handler can set e.Cancel to stop this control's values from being written.
        RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)
        If e.Cancel Then Exit Sub

        If IstAuswahlListe(enuSpeichern) Then
            Dim i As Integer
            For i = 0 To Items.Count - 1
                ' Keys are Item0 to ItemN-1 with no gaps, because LadeEinstellungen stops at the
                ' first number it cannot read.
                Verwaltung.FuegeWertAnInt(CType(Items(i), String), "Item" & i.ToString)
            Next
        End If
        If IstAuswahlWert(enuSpeichern) Then
            Dim i As Integer
            For i = 0 To SelectedIndices.Count - 1
                ' Selection {0, 3} is written as SelIndex0=0 and SelIndex1=3.
                Verwaltung.FuegeWertAnInt(SelectedIndices(i).ToString, "SelIndex" & i.ToString)
            Next
        End If

    End Sub

    Friend Sub LadeEinstellungen(ByVal Verwaltung As LorviVia.J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        If enuSpeichern = Auswahl.Nein Then Exit Sub
        Dim e As New CancelEventArgs
        RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
        ' NachLadeKomponente is raised only when no handler cancelled the load.
        If e.Cancel = False Then
            Dim i As Integer = 0
            Dim strWert As String = ""
            If IstAuswahlListe(enuSpeichern) Then
                ' Items are loaded before the selection, so the index check below compares against
                ' the freshly loaded count.
                Items.Clear()
                ' Reads Item0, Item1, ... for as long as LeseWertAusInt returns True, so the first
                ' missing number ends the list.
                Do While Verwaltung.LeseWertAusInt(strWert, "", "Item" & i.ToString)
                    Items.Add(strWert)
                    i = i + 1
                Loop
            End If
            If IstAuswahlWert(enuSpeichern) Then
                i = 0
                ClearSelected()
                Do While Verwaltung.LeseWertAusInt(strWert, "", "SelIndex" & i.ToString)
                    ' Each stored value must be numeric, CType throws on non-numeric text. Indices
                    ' outside the list are skipped, as in SetzeGemerkteWerte.
                    If CType(strWert, Integer) < Items.Count Then SetSelected(CType(strWert, Integer), True)
                    i = i + 1
                Loop
            End If
            RaiseEvent NachLadeKomponente(Me, Verwaltung)
        End If
    End Sub

    ''' <summary>
    ''' Returns True at the first difference from the last snapshot, otherwise the function's
    ''' default False; with WertUndListe a selection difference returns before the list is checked.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        If IstAuswahlWert(enuMerken) Then
            ' The counts are compared first so that the indexed loop below stays in range for both
            ' sides.
            If intWertMerker.Length <> SelectedIndices.Count Then
                Return True
            End If
            Dim i As Integer
            For i = LBound(intWertMerker) To UBound(intWertMerker)
                ' The comparison depends on order: snapshot {1, 3} against current {1, 4} returns
                ' True at i = 1.
                If intWertMerker(i) <> SelectedIndices(i) Then
                    Return True
                End If
            Next
        End If
        If IstAuswahlListe(enuMerken) Then
            If Items.Count <> stcListeMerker.Count Then
                Return True
            End If
            Dim i As Integer = 0, blnUnterschied As Boolean = False
            ' Stops at the first differing text; if every text matches, blnUnterschied stays False
            ' and becomes the result.
            Do While blnUnterschied = False And i < Items.Count
                blnUnterschied = CType(Items(i), String) <> stcListeMerker(i)
                i = i + 1
            Loop
            EinstellungWurdeGeaendert = blnUnterschied
        End If
    End Function
    ''' <summary>
    ''' Compares the stored keys with the current state without changing anything; returns True at
    ''' the first mismatch, otherwise the default False.
    ''' </summary>
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As LorviVia.J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        Dim strWert As String = ""
        Dim i As Integer = 0
        If IstAuswahlWert(enuSpeichern) Then
            Do While Verwaltung.LeseWertAusInt(strWert, "", "SelIndex" & i.ToString)
                ' OrElse keeps SelectedIndices(i) from being read when more indices are stored
                ' than are currently selected.
                If i >= SelectedIndices.Count OrElse CType(strWert, Integer) <> SelectedIndices(i) Then
                    Return True
                End If
                i = i + 1
            Loop
            ' After the loop, i is the number of stored indices, so extra current selections are
            ' caught here; for example, stored {2} against current {2, 5} gives True.
            If SelectedIndices.Count <> i Then
                Return True
            End If
        End If
        ' The counter is reset so the item keys are read from Item0.
        i = 0
        If IstAuswahlListe(enuSpeichern) Then
            Do While Verwaltung.LeseWertAusInt(strWert, "", "Item" & i.ToString)
                If i >= Items.Count OrElse strWert <> CType(Items(i), String) Then
                    Return True
                End If
                i = i + 1
            Loop
            If Items.Count <> i Then
                Return True
            End If

        End If

    End Function

    Private Function IstAuswahlWert(ByVal enuProperty As Auswahl) As Boolean
        ' True for Wert and WertUndListe, that is, whenever the selected indices take part.
        Return enuProperty = Auswahl.Wert Or enuProperty = Auswahl.WertUndListe
    End Function
    Private Function IstAuswahlListe(ByVal enuProperty As Auswahl) As Boolean
        Return enuProperty = Auswahl.Liste Or enuProperty = Auswahl.WertUndListe
    End Function
#End Region

End Class
