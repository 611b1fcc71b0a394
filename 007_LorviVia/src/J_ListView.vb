' A ListView that joins its form's save/load, remember/restore and reset passes through J_Objekt,
' with each pass switched on or off by one Boolean property. MerkeAktuelleWerte copies the item
' and sub-item texts into a private ListView, which SetzeGemerkteWerte copies back and
' EinstellungWurdeGeaendert compares against. SpeichereEinstellungen writes numbered Item and
' Subitem keys to a J_Verwaltung. LadeEinstellungen and SetupWurdeGeaendert walk those keys with
' their own counters and stop at the first key that is missing. SetzeStandardWerte only empties
' the list.
Imports System.ComponentModel
Imports System.Windows.Forms
<ToolboxBitmap(GetType(LorviVia.J_ListView), "J_ListView.bmp")> Partial Public Class J_ListView
    Inherits System.Windows.Forms.ListView
    Implements LorviVia.J_Objekt

    ''' <summary>
    ''' All switches default to True, so every pass includes this control unless it is turned off.
    ''' </summary>
    Private blnSpeichern As Boolean = True
    Private blnMerken As Boolean = True
    Private blnUebersetzen As Boolean = True
    Private blnStandardSetzen As Boolean = True
    Private strStandardWert As String = ""

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region " Properties "

    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird."), DefaultValue(True)> Public Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal Value As Boolean)
            blnUebersetzen = Value
        End Set
    End Property


    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird."), DefaultValue(True)> Public Property Speichern() As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal Value As Boolean)
            blnSpeichern = Value
        End Set
    End Property


    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird."), DefaultValue(True)> Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal Value As Boolean)
            blnStandardSetzen = Value
        End Set
    End Property

    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird."), DefaultValue(True)> Public Property Merken() As Boolean
        Get
            Return blnMerken
        End Get
        Set(ByVal Value As Boolean)
            blnMerken = Value
        End Set
    End Property
    <Category("Jaeger"), Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), DefaultValue("")> Public Property StandardWert() As String
        Get
            Return strStandardWert
        End Get
        Set(ByVal Value As String)
            strStandardWert = Value
        End Set
    End Property

#End Region


#Region " 'Interne' Funktionen "
    ''' <summary>
    ''' A second ListView instance used only as storage for the snapshot of item and sub-item texts.
    ''' </summary>
    Private _ListviewMerker As New System.Windows.Forms.ListView

    Private Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If blnMerken Then
            ' ListView.Clear also removes columns; only item and sub-item texts are copied into
            ' the snapshot.
            _ListviewMerker.Clear()
            For i As Integer = 0 To Me.Items.Count - 1
                _ListviewMerker.Items.Add(Me.Items(i).Text)
                ' Starts at 1 because Items.Add(text) already creates sub-item 0, which holds the
                ' item text.
                For j As Integer = 1 To Me.Items(i).SubItems.Count - 1
                    _ListviewMerker.Items(i).SubItems.Add(Me.Items(i).SubItems(j).Text)
                Next
            Next
        End If
    End Sub
    Private Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If blnMerken Then
            Items.Clear()
            For i As Integer = 0 To _ListviewMerker.Items.Count - 1
                Items.Add(_ListviewMerker.Items(i).Text)
                For j As Integer = 1 To _ListviewMerker.Items(i).SubItems.Count - 1
                    ' Items(Items.Count - 1) is the item just added, and it receives the remaining
                    ' sub-items.
                    Items(Items.Count - 1).SubItems.Add(_ListviewMerker.Items(i).SubItems(j).Text)
                Next
            Next
        End If
    End Sub

    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        If blnStandardSetzen Then
            ' Only empties the list; with SetzeStandard False the items stay.
            Items.Clear()
        End If
    End Sub

    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As LorviVia.J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        Dim e As New CancelEventArgs
        If blnSpeichern Then
            ' A handler can set e.Cancel to skip writing this control.
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)
            If e.Cancel = False Then

                Dim intItemNr As Integer = 0
                Dim intSubitemNr As Integer = 0
                ' For items A (with sub-item x) and B this writes Item0=A, Item1Subitem0=A,
                ' Item1Subitem1=x, Item1=B, Item2Subitem2=B. Sub-item 0 is the item text, the item
                ' number is already advanced when sub-items are written, and the sub-item counter
                ' is never reset.
                For Each li As ListViewItem In Items
                    Verwaltung.FuegeWertAnInt(li.Text, "Item" & intItemNr.ToString)
                    intItemNr = intItemNr + 1
                    For Each lsi As ListViewItem.ListViewSubItem In li.SubItems
                        Verwaltung.FuegeWertAnInt(lsi.Text, "Item" & intItemNr.ToString & "Subitem" & intSubitemNr.ToString)
                        intSubitemNr = intSubitemNr + 1
                    Next

                Next

            End If
        End If
    End Sub

    Friend Sub LadeEinstellungen(ByVal Verwaltung As LorviVia.J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        Dim e As New CancelEventArgs
        If blnSpeichern Then
            RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
            If e.Cancel = False Then
                Dim intItemNr As Integer = 0
                Dim intSubitemNr As Integer = 0
                Dim strItemText As String = ""
                Dim strWert As String = ""
                Items.Clear()
                ' The first read primes the loop; each pass then reads the next item's text before
                ' the current item's sub-items, so strItemText always holds the text of the item
                ' to build next.
                Dim blnItemVorhanden As Boolean = Verwaltung.LeseWertAusInt(strItemText, "", "Item" & intItemNr.ToString)
                Do While blnItemVorhanden
                    Dim li As New ListViewItem
                    li.Text = strItemText
                    intItemNr = intItemNr + 1
                    blnItemVorhanden = Verwaltung.LeseWertAusInt(strItemText, "", "Item" & intItemNr.ToString)
                    ' The sub-item counter carries on across items and is advanced before the
                    ' first read, so for the first item the lookup starts at Item1Subitem1.
                    intSubitemNr = intSubitemNr + 1
                    Dim blnSubitemVorhanden As Boolean = Verwaltung.LeseWertAusInt(strWert, "", "Item" & intItemNr.ToString & "Subitem" & intSubitemNr.ToString)
                    Do While blnSubitemVorhanden
                        Dim lsi As New ListViewItem.ListViewSubItem
                        lsi.Text = strWert
                        ' A new ListViewItem already has sub-item 0 (its text), so each loaded
                        ' value is appended after it.
                        li.SubItems.Add(lsi)
                        intSubitemNr = intSubitemNr + 1
                        blnSubitemVorhanden = Verwaltung.LeseWertAusInt(strWert, "", "Item" & intItemNr.ToString & "Subitem" & intSubitemNr.ToString)
                    Loop
                    Items.Add(li)
                Loop


            End If
        End If
    End Sub


    ''' <summary>
    ''' Compares the items and their sub-item texts with the snapshot from MerkeAktuelleWerte.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        If blnMerken Then
            ' The item and sub-item counts are checked before indexing so that the snapshot
            ' lookups stay in range.
            If Items.Count <> _ListviewMerker.Items.Count Then Return True
            For i As Integer = 0 To Items.Count - 1
                If Items(i).SubItems.Count <> _ListviewMerker.Items(i).SubItems.Count Then Return True
                ' Starts at 0, so the item text itself (sub-item 0) is compared as well.
                For j As Integer = 0 To Items(i).SubItems.Count - 1
                    If Items(i).SubItems(j).Text <> _ListviewMerker.Items(i).SubItems(j).Text Then Return True
                Next
            Next
        End If

    End Function

    ''' <summary>
    ''' Reads the stored keys the way LadeEinstellungen does and compares them with the items.
    ''' </summary>
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As LorviVia.J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        ' Returns the default False when Speichern is off or when every stored key matches.
        If blnSpeichern Then
            Dim intItemNr As Integer = 0, intSubitemNr As Integer = 0, intSub As Integer
            Dim strWert As String = ""
            Do While Verwaltung.LeseWertAusInt(strWert, "", "Item" & intItemNr.ToString)
                If intItemNr >= Items.Count OrElse strWert <> Items(intItemNr).Text Then Return True
                intItemNr = intItemNr + 1
                intSubitemNr = intSubitemNr + 1
                ' intSub indexes the current item's sub-items from 1, skipping the text, while
                ' intSubitemNr keeps counting across items in the same way as LadeEinstellungen.
                intSub = 1
                Do While Verwaltung.LeseWertAusInt(strWert, "", "Item" & intItemNr.ToString & "Subitem" & intSubitemNr.ToString)
                    If intSub >= Items(intItemNr - 1).SubItems.Count OrElse strWert <> Items(intItemNr - 1).SubItems(intSub).Text Then Return True
                    intSub = intSub + 1
                    intSubitemNr = intSubitemNr + 1
                Loop
                ' Catches current sub-items with no stored counterpart; for example, an item with
                ' sub-items {text, x, y} but one stored sub-item ends with intSub = 2 against
                ' Count 3.
                If intSub <> Items(intItemNr - 1).SubItems.Count Then Return True
            Loop
            ' Catches current items beyond the last stored Item key.
            If Items.Count <> intItemNr Then Return True
        End If

    End Function
#End Region


#Region " Eigene Ereignischen "

    Public Event NachImageClick(ByVal sender As TreeNode, ByVal e As TreeNodeMouseClickEventArgs)
    Public Event NachTextClick(ByVal sender As TreeNode, ByVal e As TreeNodeMouseClickEventArgs)
    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente

#End Region
End Class
