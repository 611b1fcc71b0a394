' Extends the WinForms TreeView so a form's settings framework can save, load, remember and reset
' its state: which nodes are checked, which are expanded, the selected node and, when Baumstruktur
' is on, the node structure itself. All of this state is stored as FullPath strings. The recursive
' helpers at the end collect these strings, and NodeOfPath turns them back into nodes. Save writes
' the numbered series Path0.., CheckedPath0.. and ExpandedPath0.., plus Auswahl, through
' J_Verwaltung, and load reads each series until the first missing index. MerkeAktuelleWerte fills
' the three in-memory lists that SetzeGemerkteWerte and EinstellungWurdeGeaendert read, so it has
' to run before them for their results to mean anything.
Option Explicit On
Imports System.Drawing
Imports System.Windows.Forms
Imports System.ComponentModel


''' <summary>
''' Uses J_TreeView.bmp, a resource stored beside this type, as the toolbox icon in the designer.
''' </summary>
<ToolboxBitmap(GetType(LorviVia.J_TreeView), "J_TreeView.bmp")> _
Public Class J_TreeView
    Inherits TreeView
    Implements J_Objekt


#Region "Felder, Deklarationen"

    ''' <summary>
    ''' These switches gate the J_Objekt actions: Speichern gates save, load and
    ''' SetupWurdeGeaendert, Merken gates remember, restore and the change check, and StandardSetzen
    ''' gates reset.
    ''' </summary>
    Private blnSpeichern As Boolean = True
    Private blnUebersetzen As Boolean = True
    Private blnMerken As Boolean = True
    Private blnStandardSetzen As Boolean = True
    Private strStandardWert As String = ""

    ''' <summary>
    ''' Off by default. In that case only check, expand and selection state travel, and the nodes
    ''' stay as the form built them.
    ''' </summary>
    Private blnBaumstruktur As Boolean = False
    Private blnAuswahlMerker As Boolean = True

    ''' <summary>
    ''' Snapshots taken by MerkeAktuelleWerte, held as FullPath strings in pre-order. arrPathMerker
    ''' is refreshed only while Baumstruktur is on; otherwise it keeps its earlier content, which is
    ''' empty at start.
    ''' </summary>
    Private arrPathCheckedMerker As New ArrayList
    Private arrExpandedMerker As New ArrayList
    Private arrPathMerker As New ArrayList

#End Region


#Region "Sonstiges 1"
    'wird ausgeloest, direkt vordem eine Kompnente in der Setupdateo gespeichert wird
    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente

    'wird ausgeloest, direkt bevor eine Kompnente in die Setupdateo geladen wird
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente

    'wird ausgeloest, direkt nachdem alle Komponenten einer Form geladen wurden
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente

#End Region


#Region "Sonstiges 2"

#End Region


#Region "Properties: Propertygrid-Eintrage"

    ''' <summary>
    ''' Each DefaultValue here must equal the field initializer, or the designer serializes the
    ''' value even when it was never changed.
    ''' </summary>
    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird."), _
    DefaultValue(True)> _
   Public Property Uebersetzen As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal value As Boolean)
            blnUebersetzen = value
        End Set
    End Property


    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird."), _
    DefaultValue(True)> _
    Public Property Speichern As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal value As Boolean)
            blnSpeichern = value
        End Set
    End Property

    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird."), _
    DefaultValue(True)> _
    Public Property SetzeStandard As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(value As Boolean)
            blnStandardSetzen = value
        End Set
    End Property


    <Category("Jaeger"), Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird."), _
    DefaultValue(True)> _
    Public Property Merken As Boolean
        Get
            Return blnMerken
        End Get
        Set(value As Boolean)
            blnMerken = value
        End Set
    End Property

    <Category("Jaeger"), Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), _
    DefaultValue("")> _
    Public Property StandardWert As String
        Get
            Return strStandardWert
        End Get
        Set(value As String)
            strStandardWert = value
        End Set
    End Property

    ''' <summary>
    ''' Read by save and load: when on, the selected node's FullPath is written under the key
    ''' Auswahl and selected again on load.
    ''' </summary>
    <Category("Jaeger"), Description("Gibt an ob sich die Aktionen wie Laden, Speichern,... auch auf die aktuelle Auswahl bezieht."), _
    DefaultValue(True)>
    Public Property Auswahl() As Boolean
        Get
            Return blnAuswahlMerker
        End Get
        Set(value As Boolean)
            blnAuswahlMerker = value
        End Set
    End Property

    ''' <summary>
    ''' When on, save writes every node's FullPath, and load and restore clear the tree and rebuild
    ''' it from those paths before they apply checks and expansion.
    ''' </summary>
    <Category("Jaeger"), Description("Gibt an ob sich die Aktionen wie Laden, Speichern,... auch auf die Struktur und die Texte bezieht."), _
    DefaultValue(False)> _
    Public Property Baumstruktur() As Boolean
        Get
            Return blnBaumstruktur
        End Get
        Set(value As Boolean)
            blnBaumstruktur = value
        End Set
    End Property


#End Region


#Region "Merken/Wiederherstellen"

    ''' <summary>
    ''' Takes the snapshot that SetzeGemerkteWerte restores and EinstellungWurdeGeaendert compares
    ''' against. With Merken on, checked and expanded paths are captured; the structure is captured
    ''' only when Baumstruktur is on as well.
    ''' </summary>
    Friend Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If blnMerken Then
            arrPathCheckedMerker = CheckedFullPathes(Me)
        End If
        If blnMerken Then
            arrExpandedMerker = ExpandedFullPathes(Me)
        End If

        ' Strukur merken
        If blnMerken Then
            If blnBaumstruktur Then
                arrPathMerker = FullPathes(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Restores in a fixed order: rebuild, clear all checks, re-check, collapse all, re-expand.
    ''' Checking and expanding come after the rebuild because NodeOfPath only finds nodes that
    ''' exist. Clearing and collapsing first keeps state from before the restore from surviving.
    ''' </summary>
    Friend Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If blnMerken Then
            If blnBaumstruktur Then
                Dim intI As Integer = 0, intI2 As Integer = 0
                ' CheckBoxes is read before Nodes.Clear and written back after it, so the tree
                ' keeps its checkbox mode across the rebuild.
                Dim CBmerker As Boolean

                ' CHeckboxen merken

                CBmerker = Me.CheckBoxes

                ' Vorhandene Einträge entfernen
                Me.Nodes.Clear()
                ' Checkboxen wiederherstellen
                Me.CheckBoxes = CBmerker

                ' Builds each path segment by segment and relies on every parent path coming
                ' earlier in the list, as the pre-order of FullPathes provides. Example with "A"
                ' then "A\B": A already exists, so at segment 0 aNo becomes A and the compare path
                ' grows to "A\B". At segment 1 that path is missing, so B is added under A.
                For Each strPath As String In arrPathMerker
                    intI += 1
                    ' The first path is a root without a backslash, so adding it whole equals
                    ' adding its one segment. The loop below then finds it and adds nothing more.
                    If intI = 1 Then
                        Me.Nodes.Add(strPath)
                    End If
                    Dim arrSplit As String()
                    Dim strComparePath As String = ""
                    Dim aNo As TreeNode
                    ' Splitting on a backslash matches FullPath only while the tree's
                    ' PathSeparator stays at its default.
                    arrSplit = Split(strPath, "\")
                    strComparePath = arrSplit(0)
                    aNo = Nothing
                    For intI2 = 0 To arrSplit.Length - 1
                        ' NodeOfPath returns the first node in pre-order with this path, so
                        ' siblings with equal text all map onto that one node.
                        If NodeOfPath(strComparePath) Is Nothing Then
                            If intI2 = 0 Then
                                ' Nodes added here carry text only and no Name; LadeEinstellungen
                                ' gives each node its text as Name too.
                                Me.Nodes.Add(arrSplit(intI2))
                            Else
                                aNo.Nodes.Add(arrSplit(intI2))
                            End If
                        Else
                            aNo = NodeOfPath(strComparePath)
                        End If
                        If intI2 < arrSplit.Length - 1 Then
                            strComparePath = strComparePath & "\" & arrSplit(intI2 + 1)
                        End If
                    Next
                Next
                intI = 0

            End If

            ' erst alle CB leeren
            clearAllCheckboxes(Me)

            ' A remembered path that names no node in the current tree is skipped.
            For Each strPath As String In arrPathCheckedMerker
                If Not NodeOfPath(strPath) Is Nothing Then
                    NodeOfPath(strPath).Checked = True
                End If
            Next

            ' Collapsing every level first means only the remembered nodes end up open.
            CollapsAll(Me)
            For Each strPath As String In arrExpandedMerker
                If Not NodeOfPath(strPath) Is Nothing Then
                    NodeOfPath(strPath).Expand()
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Leaves the tree as loading a setup without entries for it does: no structure when
    ''' Baumstruktur is on, nothing checked, everything collapsed.
    ''' </summary>
    Friend Sub SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        If blnStandardSetzen Then
            If blnBaumstruktur Then
                ' As in SetzeGemerkteWerte, CheckBoxes is carried across Nodes.Clear so the
                ' checkbox mode survives the reset.
                Dim Cbmerker As Boolean = Me.CheckBoxes
                Me.Nodes.Clear()
                Me.CheckBoxes = Cbmerker
            End If
            clearAllCheckboxes(Me)
            CollapsAll(Me)
        End If
    End Sub

#End Region


#Region "Speichern/Laden"

    ''' <summary>
    ''' Writes the tree to Verwaltung unless Speichern is off or a VorSpeichereKomponente handler
    ''' sets Cancel. Each series is numbered from 0 without gaps, which lets the readers stop at the
    ''' first missing index. Example: for tree A\B with B checked and A expanded, the entries are
    ''' Path0=A, Path1=A\B, CheckedPath0=A\B and ExpandedPath0=A.
    ''' </summary>
    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As LorviVia.J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        Dim e As New System.ComponentModel.CancelEventArgs

        If blnSpeichern Then
            '-----------------------------
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                Dim intI As Integer = 0
                ' Baumstruktur speichern
                If blnBaumstruktur Then
                    For Each strPath As String In FullPathes(Me)
                        Verwaltung.FuegeWertAnInt(strPath, "Path" & intI.ToString)
                        intI += 1
                    Next
                End If

                ' Selectierten Knoten setzen
                If blnAuswahlMerker Then
                    ' With no selection no Auswahl entry is written, and a later load reads the
                    ' default empty string instead.
                    If Not SelectedNode Is Nothing Then
                        Verwaltung.FuegeWertAnInt(SelectedNode.FullPath, "Auswahl")
                    End If
                End If

                ' Vorhandenen CheckPathes ausgeben
                intI = 0
                For Each strPath As String In CheckedFullPathes(Me)
                    Verwaltung.FuegeWertAnInt(strPath, "CheckedPath" & intI.ToString)
                    intI += 1
                Next

                ' Vorhandene ExpandedPathes ausgeben
                intI = 0
                For Each strPath As String In ExpandedFullPathes(Me)
                    Verwaltung.FuegeWertAnInt(strPath, "ExpandedPath" & intI.ToString)
                    intI += 1
                Next

            End If

            '----------------------------

        End If
    End Sub


    ''' <summary>
    ''' Reverses SpeichereEinstellungen in the order structure, checks, expansion, selection, so
    ''' each step finds the nodes the earlier one built. A VorLadeKomponente handler can cancel all
    ''' of it, including the selection. NachLadeKomponente fires only for a load that was not
    ''' cancelled, before the selection is restored.
    ''' </summary>
    Friend Sub LadeEinstellungen(ByVal Verwaltung As LorviVia.J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        Dim e As New System.ComponentModel.CancelEventArgs

        If blnSpeichern Then
            Dim blnVorhanden As Boolean

            '-----------------------------
            RaiseEvent VorLadeKomponente(Me, Verwaltung, e)
            If Not e.Cancel Then
                Dim intI As Integer = 0, intI2 As Integer = 0
                Dim strPath As String = ""
                If blnBaumstruktur Then
                    ' Path0 is read before clearing, but the tree is cleared whether or not Path0
                    ' exists, so a setup without structure entries leaves an empty tree.
                    blnVorhanden = Verwaltung.LeseWertAusInt(strPath, "", "Path" & intI.ToString)
                    ' Vorhandene Einträge entfernen aber Checkboxen beibehalten!!!
                    Dim Cbmerker As Boolean = Me.CheckBoxes
                    Me.Nodes.Clear()
                    Me.CheckBoxes = Cbmerker

                    ' intI is raised before the body so that the read at the end of the loop asks
                    ' for the next index. The series ends at the first missing entry. The rebuild
                    ' matches SetzeGemerkteWerte, except that each node gets its text as Name too,
                    ' which Nodes.Find in the selection step needs.
                    While blnVorhanden
                        intI += 1

                        If blnVorhanden Then
                            If intI = 1 Then
                                Me.Nodes.Add(strPath, strPath)
                            End If
                            Dim arrSplit As String()
                            Dim strComparePath As String = ""
                            Dim aNo As TreeNode
                            arrSplit = Split(strPath, "\")
                            strComparePath = arrSplit(0)
                            aNo = Nothing
                            For intI2 = 0 To arrSplit.Length - 1
                                If NodeOfPath(strComparePath) Is Nothing Then
                                    If intI2 = 0 Then
                                        Me.Nodes.Add(arrSplit(intI2), arrSplit(intI2))
                                    Else
                                        aNo.Nodes.Add(arrSplit(intI2), arrSplit(intI2))
                                    End If
                                Else
                                    aNo = NodeOfPath(strComparePath)
                                End If
                                If intI2 < arrSplit.Length - 1 Then
                                    strComparePath = strComparePath & "\" & arrSplit(intI2 + 1)
                                End If
                            Next
                        End If
                        blnVorhanden = Verwaltung.LeseWertAusInt(strPath, "", "Path" & intI.ToString)
                    End While
                    intI = 0

                End If

                'Zustand aller Checkboxen wieder auf "nicht angehakt" da sonst immer die alten Einträge zusätzliche angekreuzt waren
                clearAllCheckboxes(Me)

                ' Einträge überschreiben
                blnVorhanden = Verwaltung.LeseWertAusInt(strPath, "", "CheckedPath" & intI.ToString)
                ' A saved checked path that names no node in the tree is skipped without error.
                While blnVorhanden
                    intI += 1
                    If blnVorhanden Then
                        If Not NodeOfPath(strPath) Is Nothing Then
                            NodeOfPath(strPath).Checked = True
                        End If
                    End If
                    blnVorhanden = Verwaltung.LeseWertAusInt(strPath, "", "CheckedPath" & intI.ToString)
                End While

                ' Vorhandene ExpandedPathes einlesen
                CollapsAll(Me)
                intI = 0
                strPath = ""
                ' strPath and the counter were reset just above, so the expanded series starts
                ' again at ExpandedPath0.
                blnVorhanden = Verwaltung.LeseWertAusInt(strPath, "", "ExpandedPath" & intI.ToString)
                While blnVorhanden
                    intI += 1
                    If blnVorhanden Then
                        If Not NodeOfPath(strPath) Is Nothing Then
                            NodeOfPath(strPath).Expand()
                        End If
                    End If
                    blnVorhanden = Verwaltung.LeseWertAusInt(strPath, "", "ExpandedPath" & intI.ToString)
                End While

                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If
            '----------------------------

            ' Aktuellen Knoten selektieren:
            If blnAuswahlMerker AndAlso Not e.Cancel Then
                ' Selection is restored only when VorLadeKomponente did not cancel the load.
                Dim strAuswahl As String = ""
                ' Auswahl holds a FullPath such as "A\B\C". It is split so that each segment can
                ' be looked up by node Name.
                blnVorhanden = Verwaltung.LeseWertAusInt(strAuswahl, "", "Auswahl")
                Dim string_array As String()
                string_array = strAuswahl.Split(New Char() {"\"c})
                For Each strPath As String In string_array
                    strAuswahl = strPath
                    ' Find matches node names, not FullPath, at any depth. The last segment that
                    ' is found wins. For "A\B\C", the selection ends on the first node named C
                    ' anywhere in the tree, unless the node at the saved path exists (below). An
                    ' empty segment, e.g. no Auswahl key, is not searched.
                    If strAuswahl <> "" AndAlso Nodes.Find(strAuswahl, True).Length > 0 Then
                        SelectedNode = Nodes.Find(strAuswahl, True)(0)
                    End If
                Next
                ' When the exact saved path exists it overrides the name search; joining the split
                ' segments gives back the saved string.
                If Not NodeOfPath(String.Join("\", string_array)) Is Nothing Then SelectedNode = NodeOfPath(String.Join("\", string_array))
            End If


        End If
    End Sub

#End Region


#Region "Funktionen:"

    ''' <summary>
    ''' Compares the tree with the MerkeAktuelleWerte snapshot list by list, entry by entry in
    ''' order, and jumps to ENDE at the first difference. Checked paths are compared only when the
    ''' structure lists agree, and expanded paths only when the checked lists agree too. With Merken
    ''' off it returns False.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        Dim blnEinstWured As Boolean
        Dim intI1, intI2 As Integer

        If blnMerken Then
            ' Baumstruktur auf Aenderung prüfen
            Dim arrPfeadAktuell As New ArrayList
            arrPfeadAktuell.Clear()
            ' With Baumstruktur off the current list stays empty, so this step passes only while
            ' arrPathMerker is empty as well.
            If blnBaumstruktur Then arrPfeadAktuell = FullPathes(Me)
            If arrPfeadAktuell.Count <> arrPathMerker.Count Then
                blnEinstWured = True
            Else
                For intI1 = 0 To arrPfeadAktuell.Count - 1
                    ' Order counts: the same paths in a different order report a change.
                    If arrPfeadAktuell(intI1).ToString() <> arrPathMerker(intI1).ToString() Then
                        blnEinstWured = True
                        GoTo ENDE
                    End If
                Next
                ' Checked Fulnodes auf Aenderung prüfen
                arrPfeadAktuell.Clear()
                arrPfeadAktuell = CheckedFullPathes(Me)
                If arrPfeadAktuell.Count <> arrPathCheckedMerker.Count Then
                    blnEinstWured = True
                Else
                    For intI1 = 0 To arrPfeadAktuell.Count - 1
                        If arrPfeadAktuell(intI1).ToString() <> arrPathCheckedMerker(intI1).ToString() Then
                            blnEinstWured = True
                            GoTo ENDE
                        End If
                    Next
                    ' Expanded  Fulnodes auf Aenderung prüfen
                    arrPfeadAktuell.Clear()
                    arrPfeadAktuell = ExpandedFullPathes(Me)
                    If arrPfeadAktuell.Count <> arrExpandedMerker.Count Then
                        blnEinstWured = True
                    Else
                        For intI1 = 0 To arrPfeadAktuell.Count - 1
                            If arrPfeadAktuell(intI1).ToString() <> arrExpandedMerker(intI1).ToString() Then
                                blnEinstWured = True
                                GoTo ENDE
                            End If
                        Next
                    End If
                End If
            End If
        End If
ENDE:
        Return blnEinstWured
    End Function


    ''' <summary>
    ''' Checks only from the stored side. It returns True at once for a saved path with no node, a
    ''' saved checked node that is unchecked, or a saved expanded node that is collapsed. Extra
    ''' checked or expanded nodes not in the setup do not count, nor do saved checked or expanded
    ''' paths without a node. Leaving the loops returns the Boolean default, False.
    ''' </summary>
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As LorviVia.J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        Dim Wert As String = "", blnVorhanden As Boolean
        Dim intI As Integer = 0, intI2 As Integer = 0
        If blnSpeichern Then
            ' Baumstruktur auf Aenderung prüfen
            If blnBaumstruktur Then
                blnVorhanden = Verwaltung.LeseWertAusInt(Wert, "", "Path" & intI.ToString)
                Do While blnVorhanden
                    intI += 1
                    If blnVorhanden Then
                        Dim arrSplit As String()
                        Dim strComparePath As String = ""
                        arrSplit = Split(Wert, "\")
                        strComparePath = arrSplit(0)
                        ' Every prefix is tested, so for "A\B\C" a missing A, A\B or A\B\C each
                        ' reports a change.
                        For intI2 = 0 To arrSplit.Length - 1
                            If NodeOfPath(strComparePath) Is Nothing Then
                                Return True
                            End If
                            If intI2 < arrSplit.Length - 1 Then
                                strComparePath = strComparePath & "\" & arrSplit(intI2 + 1)
                            End If
                        Next
                    End If
                    blnVorhanden = Verwaltung.LeseWertAusInt(Wert, "", "Path" & intI.ToString)
                Loop
                intI = 0
            End If

            ' Checked Fulnodes auf Aenderung prüfen
            intI = 0
            ' The counter restarts at 0 so the checked series is read from CheckedPath0.
            blnVorhanden = Verwaltung.LeseWertAusInt(Wert, "", "CheckedPath" & intI.ToString)
            Do While blnVorhanden
                intI += 1
                If blnVorhanden Then
                    If Not NodeOfPath(Wert) Is Nothing AndAlso NodeOfPath(Wert).Checked = False Then
                        Return True
                    End If
                End If
                blnVorhanden = Verwaltung.LeseWertAusInt(Wert, "", "CheckedPath" & intI.ToString)
            Loop
            ' Expanded  Fulnodes auf Aenderung prüfen
            intI = 0
            blnVorhanden = Verwaltung.LeseWertAusInt(Wert, "", "ExpandedPath" & intI.ToString)
            Do While blnVorhanden
                intI += 1
                If blnVorhanden Then
                    If Not NodeOfPath(Wert) Is Nothing AndAlso NodeOfPath(Wert).IsExpanded = False Then
                        Return True
                    End If
                End If
                blnVorhanden = Verwaltung.LeseWertAusInt(Wert, "", "ExpandedPath" & intI.ToString)
            Loop
        End If
    End Function

#End Region


#Region "Pfade"

    ''' <summary>
    ''' Pre-order walk: a node's path is added before those of its children, here for the roots and
    ''' in CheckedNode for deeper levels.
    ''' </summary>
    Private Function CheckedFullPathes(ByVal TV As TreeView) As ArrayList
        Dim aNode As TreeNode
        Dim Merker As New ArrayList

        Merker.Clear()
        For Each aNode In TV.Nodes
            If aNode.Checked Then
                Merker.Add(aNode.FullPath)
            End If
            Merker.AddRange(CheckedNode(aNode))
        Next

        Return Merker

    End Function

    Private Function CheckedNode(ByVal TV As TreeNode) As ArrayList
        Dim aNode As TreeNode
        Dim Merker As New ArrayList

        Merker.Clear()
        For Each aNode In TV.Nodes
            If aNode.Checked Then
                Merker.Add(aNode.FullPath)
            End If
            Merker.AddRange(CheckedNode(aNode))
        Next

        Return Merker

    End Function

    ' Pfade aller Nodes und Untern, Einträge sind nur die Full-Pfade, Checkbox eigenschaft wird nicht abgefragt
    Private Function FullPathes(ByVal TV As TreeView) As ArrayList
        Dim aNode As TreeNode
        Dim Merker As New ArrayList

        Merker.Clear()
        For Each aNode In TV.Nodes
            Merker.Add(aNode.FullPath)
            Merker.AddRange(FullNode(aNode))
        Next

        Return Merker

    End Function

    ''' <summary>
    ''' Recursive part of FullPathes. It yields parents before children, the order the rebuild loops
    ''' depend on.
    ''' </summary>
    Private Function FullNode(ByVal TV As TreeNode) As ArrayList
        Dim aNode As TreeNode
        Dim Merker As New ArrayList

        Merker.Clear()
        For Each aNode In TV.Nodes
            Merker.Add(aNode.FullPath)
            Merker.AddRange(FullNode(aNode))
        Next

        Return Merker

    End Function

    ' Liefert den Knoten für einen Pfad
    Private Function NodeOfPath(ByVal fullpath As String) As TreeNode
        ' Searches depth-first, roots in order, and returns the first node whose FullPath equals
        ' the argument, or Nothing. Each call walks the tree, so the callers that call it twice
        ' walk it twice.
        Dim _node As TreeNode
        For Each _node In Me.Nodes
            If _node.FullPath = fullpath Then
                Return _node
            End If
            If Not intNodeOfPath(fullpath, _node) Is Nothing Then
                Return intNodeOfPath(fullpath, _node)
            End If
        Next
        Return Nothing
    End Function

    Private Function intNodeOfPath(ByVal fullpath As String, ByVal _node As TreeNode) As TreeNode
        Dim aNode As TreeNode
        For Each aNode In _node.Nodes
            If aNode.FullPath = fullpath Then
                Return aNode
            End If
            ' On a hit the recursive call runs again to return the node, so a match deep in the
            ' tree is searched for once per level on the way back.
            If Not intNodeOfPath(fullpath, aNode) Is Nothing Then
                Return intNodeOfPath(fullpath, aNode)
            End If
        Next
        Return Nothing
    End Function

    ' Alle Checkboxen aushaken
    Private Sub clearAllCheckboxes(ByVal TV As TreeView)
        Dim aNode As TreeNode

        For Each aNode In TV.Nodes
            aNode.Checked = False
            intClearAllCheckboxes(aNode)
        Next
    End Sub

    Private Sub intClearAllCheckboxes(ByVal _node As TreeNode)
        Dim aNode As TreeNode
        For Each aNode In _node.Nodes
            aNode.Checked = False
            intClearAllCheckboxes(aNode)
        Next
    End Sub

    ''' <summary>
    ''' Same pre-order walk as CheckedFullPathes, but it tests IsExpanded instead of Checked.
    ''' </summary>
    Private Function ExpandedFullPathes(ByVal TV As TreeView) As ArrayList
        Dim aNode As TreeNode
        Dim Merker As New ArrayList

        Merker.Clear()
        For Each aNode In TV.Nodes
            If aNode.IsExpanded Then
                Merker.Add(aNode.FullPath)
            End If
            Merker.AddRange(ExpandedNode(aNode))
        Next

        Return Merker

    End Function

    Private Function ExpandedNode(ByVal TV As TreeNode) As ArrayList
        Dim aNode As TreeNode
        Dim Merker As New ArrayList

        Merker.Clear()
        For Each aNode In TV.Nodes
            If aNode.IsExpanded Then
                Merker.Add(aNode.FullPath)
            End If
            Merker.AddRange(ExpandedNode(aNode))
        Next

        Return Merker

    End Function

    ''' <summary>
    ''' Collapses nodes at every level, not only the roots, so the re-expansion that follows opens
    ''' exactly the listed nodes.
    ''' </summary>
    Private Sub CollapsAll(ByVal TV As TreeView)
        Dim aNode As TreeNode

        For Each aNode In TV.Nodes
            aNode.Collapse()
            intCollapsAll(aNode)
        Next
    End Sub

    Private Sub intCollapsAll(ByVal _node As TreeNode)
        Dim aNode As TreeNode
        For Each aNode In _node.Nodes
            aNode.Collapse()
            intCollapsAll(aNode)
        Next
    End Sub


#End Region


End Class
