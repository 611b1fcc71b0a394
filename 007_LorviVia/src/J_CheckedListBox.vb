' Extends the Windows Forms checked list box so that callers holding it as J_Objekt can remember,
' restore, reset, save and load both its item texts and which positions are checked. The Auswahl
' values act as two bits, Wert for checked positions and Liste for item texts, and IstAuswahlWert
' and IstAuswahlListe test them. Speichern and Merken each select which parts take part. Saved
' data goes to a J_Verwaltung object under numbered keys Item0, Item1, … and ChkIndex0, ChkIndex1,
' …. Each reading loop stops at the first key for which LeseWertAusInt returns False. Wherever
' both parts are handled, the item list is rebuilt before check marks are applied, so the indexes
' refer to the new list.
Option Explicit On

Imports System.ComponentModel

<ToolboxBitmap(GetType(J_CheckedListBox), "J_CheckedListBox.bmp")> _
Public Class J_CheckedListBox
    Inherits CheckedListBox
    Implements J_Objekt

    Public Event VorSpeichereKomponente(ByVal Sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As CancelEventArgs) Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente(ByVal Sender As Object, ByVal Verwaltung As J_Verwaltung, ByVal e As CancelEventArgs) Implements J_Objekt.VorLadeKomponente
    Public Event NachLadeKomponente(ByVal Sender As Object, ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.NachLadeKomponente

    <Category("Jaeger")> _
    <Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird.")> _
    <DefaultValue(True)> _
    Public Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal Value As Boolean)
            blnUebersetzen = Value
        End Set
    End Property

    ''' <summary>
    ''' Wert = 1 and Liste = 2 combine into WertUndListe = 3, and Nein switches the operation off.
    ''' For example, Speichern = Liste saves and loads item texts only.
    ''' </summary>
    Public Enum Auswahl
        Nein = 0
        Wert = 1
        Liste = 2
        WertUndListe = 3
    End Enum

    <Category("Jaeger")> _
    <Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird.")> _
    <DefaultValue(GetType(J_CheckedListBox.Auswahl), "Wert")> _
    Public Property Speichern() As J_CheckedListBox.Auswahl
        Get
            Return enuSpeichern
        End Get
        Set(ByVal Value As J_CheckedListBox.Auswahl)
            enuSpeichern = Value
        End Set
    End Property


    <Category("Jaeger")> _
    <Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird.")> _
    <DefaultValue(False)> _
    Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal Value As Boolean)
            blnStandardSetzen = Value
        End Set
    End Property

    <Category("Jaeger")> _
    <Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird.")> _
    <DefaultValue(GetType(J_CheckedListBox.Auswahl), "Wert")> _
    Public Property Merken() As J_CheckedListBox.Auswahl
        Get
            Return enuMerken
        End Get
        Set(ByVal Value As J_CheckedListBox.Auswahl)
            enuMerken = Value
        End Set
    End Property

    ''' <summary>
    ''' With Content serialization the designer fills this existing StringCollection in place, so
    ''' the property needs no setter.
    ''' </summary>
    <Category("Jaeger")> _
    <Description( _
     "Auf diese Werte werden die Items der Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt " _
     & "wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist." _
    )> _
    <DefaultValue("")> _
    <DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Content)> _
    <Editor("System.Windows.Forms.Design.StringCollectionEditor, System.Design", _
           "System.Drawing.Design.UITypeEditor, System.Drawing")> _
  Public ReadOnly Property StandardListe() As System.Collections.Specialized.StringCollection
        Get
            Return stcStandardItems
        End Get
    End Property
    Private enuSpeichern As J_CheckedListBox.Auswahl = J_CheckedListBox.Auswahl.Wert
    Private enuMerken As J_CheckedListBox.Auswahl = J_CheckedListBox.Auswahl.Wert
    Private blnStandardSetzen As Boolean = False
    Private blnUebersetzen As Boolean = True
    Private stcStandardItems As New Specialized.StringCollection
    ''' <summary>
    ''' Snapshot of checked positions. It is declared with upper bound -1, so it starts as an empty
    ''' array and a restore before the first snapshot checks nothing.
    ''' </summary>
    Private intWertMerker(-1) As Integer
    Private stcListeMerker As New Specialized.StringCollection

    ''' <summary>
    ''' Copies the item texts, then the checked positions, into the two snapshot fields according to
    ''' Merken. ReDim with iEnd = -1 when nothing is checked leaves an empty array. For example,
    ''' items A, B, C with B checked give stcListeMerker = A, B, C and intWertMerker = {1}.
    ''' </summary>
    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If IstAuswahlListe(enuMerken) Then
            Dim strItem As String
            stcListeMerker.Clear()
            For Each strItem In MyBase.Items
                stcListeMerker.Add(strItem)
            Next
        End If
        If IstAuswahlWert(enuMerken) Then
            Dim iCounter As Integer
            Dim iEnd As Integer = CheckedIndices.Count - 1
            ReDim intWertMerker(iEnd)
            For iCounter = 0 To iEnd
                intWertMerker(iCounter) = CheckedIndices(iCounter)
            Next
        End If
    End Sub

    ''' <summary>
    ''' The list is restored first so the remembered positions index into it. Positions outside 0 to
    ''' Items.Count - 1 are skipped, so {1, 4} over three items checks only position 1.
    ''' </summary>
    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If IstAuswahlListe(enuMerken) Then
            Dim strItem As String
            Me.Items.Clear()
            For Each strItem In stcListeMerker
                Me.Items.Add(strItem)
            Next
        End If

        If IstAuswahlWert(enuMerken) Then
            Dim iCounter As Integer
            Me.ClearChecked()
            For iCounter = LBound(intWertMerker) To UBound(intWertMerker)
                If intWertMerker(iCounter) >= 0 And intWertMerker(iCounter) < Me.Items.Count Then
                    SetItemChecked(intWertMerker(iCounter), True)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces the items with StandardListe only when SetzeStandard is on, and the items added
    ''' here start unchecked. The default for SetzeStandard is False, unlike in the other settings.
    ''' </summary>
    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        If blnStandardSetzen Then
            Dim strItem As String
            Me.Items.Clear()
            For Each strItem In stcStandardItems
                Me.Items.Add(strItem)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Nein returns before the cancelable event is raised. With items A, B, C, where B and C are
    ''' checked, and WertUndListe, the keys written are Item0=A, Item1=B, Item2=C, ChkIndex0=1 and
    ''' ChkIndex1=2. No entry count is stored, which is why loading reads numbered keys until
    ''' LeseWertAusInt returns False.
    ''' </summary>
    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        If enuSpeichern = Auswahl.Nein Then
            Exit Sub
        End If
        Dim e As New CancelEventArgs
        RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)

        If Not e.Cancel Then
            If IstAuswahlListe(enuSpeichern) Then
                Dim iCounter As Integer
                For iCounter = 0 To MyBase.Items.Count - 1 Step 1
                    Verwaltung.FuegeWertAnInt(CStr(MyBase.Items(iCounter)), "Item" & iCounter.ToString)
                Next
            End If
            If IstAuswahlWert(enuSpeichern) Then
                Dim iWert As Integer
                Dim iCounter As Integer = 0
                For Each iWert In MyBase.CheckedIndices
                    Verwaltung.FuegeWertAnInt(iWert.ToString, "ChkIndex" & iCounter.ToString)
                    iCounter += 1
                Next
            End If
        End If
    End Sub

    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        If enuSpeichern = Auswahl.Nein Then
            Exit Sub
        End If
        Dim e As New CancelEventArgs
        RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
        If Not e.Cancel Then

            Dim strItem As String
            Dim iCounter As Integer = 0
            strItem = ""
            ' Items are loaded before checked positions so the range test below uses the new item
            ' count. strItem is reused for both loops.
            If IstAuswahlListe(enuSpeichern) Then
                MyBase.Items.Clear()
                Do While Verwaltung.LeseWertAusInt(strItem, "", "Item" & iCounter.ToString)
                    MyBase.Items.Add(strItem)
                    iCounter += 1
                Loop
            End If
            If IstAuswahlWert(enuSpeichern) Then
                iCounter = 0
                Me.ClearChecked()
                ' Each stored value must parse as an integer, otherwise CInt throws. Positions
                ' beyond the item count are skipped, as in SetzeGemerkteWerte.
                Do While Verwaltung.LeseWertAusInt(strItem, "", "ChkIndex" & iCounter.ToString)
                    If CInt(strItem) < MyBase.Items.Count Then MyBase.SetItemChecked(CInt(strItem), True)
                    iCounter += 1
                Loop
            End If

            RaiseEvent NachLadeKomponente(Me, Verwaltung)
        End If
    End Sub

    ''' <summary>
    ''' Checked positions are compared first, position by position, and any difference returns True
    ''' at once. When Liste is selected, the comparison of item texts then decides the result alone.
    ''' With Merken = Nein, or no difference in the selected parts, the function returns False.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        If IstAuswahlWert(enuMerken) Then
            If Not intWertMerker.Length = CheckedIndices.Count Then
                EinstellungWurdeGeaendert = True
                Exit Function
            End If
            Dim iCounter As Integer
            For iCounter = LBound(intWertMerker) To UBound(intWertMerker)
                If Not intWertMerker(iCounter) = CheckedIndices(iCounter) Then
                    EinstellungWurdeGeaendert = True
                    Exit Function
                End If
            Next
        End If
        If IstAuswahlListe(enuMerken) Then
            If Not MyBase.Items.Count = stcListeMerker.Count Then
                EinstellungWurdeGeaendert = True
            Else
                Dim iCounter As Integer = 0
                Dim blnUnterschied As Boolean = False
                Do While Not blnUnterschied And iCounter < MyBase.Items.Count
                    blnUnterschied = CStr(MyBase.Items(iCounter)) <> stcListeMerker(iCounter)
                    iCounter += 1
                Loop
                EinstellungWurdeGeaendert = blnUnterschied
            End If
        Else
        End If
    End Function

    ''' <summary>
    ''' Walks the stored ChkIndex keys against CheckedIndices. The result is True if there are more
    ''' stored entries than checked positions, if a value differs, or if there are fewer stored
    ''' entries (tested after the loop). For example, stored 1, 2 against checked {1} returns True
    ''' at the second key. Item texts are then checked the same way. With Speichern = Nein neither
    ''' part runs and the result is False. Stored indexes must parse as integers.
    ''' </summary>
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        Dim strWert As String = ""
        Dim iCounter As Integer = 0

        If IstAuswahlWert(enuSpeichern) Then
            Do While Verwaltung.LeseWertAusInt(strWert, "", "ChkIndex" & iCounter.ToString)
                If iCounter >= MyBase.CheckedIndices.Count OrElse CType(strWert, Integer) <> MyBase.CheckedIndices(iCounter) Then
                    SetupWurdeGeaendert = True
                    Exit Function
                End If
                iCounter = iCounter + 1
            Loop
            If MyBase.CheckedIndices.Count <> iCounter Then
                SetupWurdeGeaendert = True
                Exit Function
            End If
        End If

        iCounter = 0
        If IstAuswahlListe(enuSpeichern) Then
            Do While Verwaltung.LeseWertAusInt(strWert, "", "Item" & iCounter.ToString)
                If iCounter >= MyBase.Items.Count OrElse strWert <> CStr(MyBase.Items(iCounter)) Then
                    SetupWurdeGeaendert = True
                    Exit Function
                End If
                iCounter = iCounter + 1
            Loop
            If MyBase.Items.Count <> iCounter Then
                SetupWurdeGeaendert = True
            End If
        Else
        End If
    End Function

    Private Function IstAuswahlWert(ByVal enuProperty As J_CheckedListBox.Auswahl) As Boolean
        Return enuProperty = J_CheckedListBox.Auswahl.Wert Or _
                     enuProperty = J_CheckedListBox.Auswahl.WertUndListe
    End Function

    Private Function IstAuswahlListe(ByVal enuProperty As J_CheckedListBox.Auswahl) As Boolean
        Return enuProperty = J_CheckedListBox.Auswahl.Liste Or _
                     enuProperty = J_CheckedListBox.Auswahl.WertUndListe
    End Function

    ''' <summary>
    ''' CheckedIndices changes as items are unchecked, so the indexes are first copied into an
    ''' ArrayList and the loop runs over the copy.
    ''' </summary>
    Private Sub ClearChecked()
        Dim iNr As Integer
        For Each iNr In New ArrayList(MyBase.CheckedIndices)
            MyBase.SetItemChecked(iNr, False)
        Next
    End Sub
End Class
