' A TreeView whose nodes carry a state image that cycles on click, with the states grouped into
' one block per tree level. The control also saves and restores its structure, checks, expansion,
' selection and states through J_Verwaltung. GetLevel and GetFirstStateOfLevel map between a state
' index and a level using ZustandsListenLaengen, and OnNodeMouseClick uses them to keep each click
' inside one block. The J_Objekt members work through two channels: MerkeAktuelleWerte,
' SetzeGemerkteWerte and EinstellungWurdeGeaendert keep an in-memory snapshot in the three
' ArrayList fields, while SpeichereEinstellungen, LadeEinstellungen and SetupWurdeGeaendert write
' and read numbered keys. Every channel identifies a node by its FullPath. The recursive helpers
' collect paths in preorder, so parents come before children, and NodeOfPath looks them up again.
Option Explicit On 

Imports System.ComponentModel
Imports System.Windows.Forms

<ToolboxBitmap(GetType(J_TreeView), "J_MultiStateTreeView.bmp")> _
Public Class J_MultiStateTreeView
    Inherits TreeView
    Implements J_Objekt

    ''' <summary>
    ''' Pairs a node's FullPath with its StateImageIndex, so MultiStateFullPathes can return both
    ''' for saving; LadeEinstellungen reuses the same shape as a buffer when reading the pairs back.
    ''' </summary>
    Private Class Multinode
        Public intMultiState As Integer
        Public FullPath As String
    End Class
    Dim blnSpeichern As Boolean = True
    Dim blnMerken As Boolean = True
    Dim blnStandardSetzen As Boolean = True
    Dim strStandardWert As String = ""
    Dim blnBaumstruktur As Boolean = False
    Dim blnUebersetzen As Boolean = True
    Dim blnAuswahlMerker As Boolean = True

    ''' <summary>
    ''' In-memory snapshot filled by MerkeAktuelleWerte and read by SetzeGemerkteWerte and
    ''' EinstellungWurdeGeaendert, each list holding FullPath strings in preorder. The lists start
    ''' empty, and arrPathMerker keeps its last content while Baumstruktur is off.
    ''' </summary>
    Dim arrPathMerker As New ArrayList
    Dim arrPathCheckedMerker As New ArrayList
    Dim arrExpandedMerker As New ArrayList

    ''' <summary>
    ''' Shown by OnNodeMouseClick when a click's next state lies beyond the image list, that is,
    ''' when ZustandsListenLaengen promises more states than ZustandsListe has images.
    ''' </summary>
    Dim strMessageImageListError As String = "Die zugewiesene Imagelist passt nicht zur Baumstruktur." & vbCrLf & "The assigned Imagelist does not match the tree structure."

#Region "Events"
    ''' <summary>
    ''' Raised before saving and before loading with a CancelEventArgs; a handler that sets Cancel
    ''' skips that component's whole save or load.
    ''' </summary>
    Public Event VorSpeichereKomponente As J_Objekt.VorSpeichereKomponenteEventHandler Implements J_Objekt.VorSpeichereKomponente
    Public Event VorLadeKomponente As J_Objekt.VorLadeKomponenteEventHandler Implements J_Objekt.VorLadeKomponente
    ''' <summary>
    ''' Raised after structure, checks, expansion and states are loaded, but before the selection is
    ''' restored.
    ''' </summary>
    Public Event NachLadeKomponente As J_Objekt.NachLadeKomponenteEventHandler Implements J_Objekt.NachLadeKomponente
    ''' <summary>
    ''' Raised from OnNodeMouseClick after the state has advanced, before the base class raises
    ''' NodeMouseClick.
    ''' </summary>
    Public Event NachImageClick(ByVal sender As TreeNode, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
    ''' <summary>
    ''' Raised for clicks on or right of the node's label; the node's state stays unchanged.
    ''' </summary>
    Public Event NachTextClick(ByVal sender As TreeNode, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    <Description("Gibt an ob diese Komponente beim Uebersetzten einbezogen wird."), _
    Category("Jaeger"), DefaultValue(True)> _
    Public Property Uebersetzen() As Boolean
        Get
            Return blnUebersetzen
        End Get
        Set(ByVal value As Boolean)
            blnUebersetzen = value
        End Set
    End Property

    ''' <summary>
    ''' Also gates loading and SetupWurdeGeaendert, not only saving.
    ''' </summary>
    <Description("Gibt an ob diese Komponente beim Speichern/Laden der Inhalte der übergeordneten Form einbezogen wird."), _
    Category("Jaeger"), DefaultValue(True)> _
    Public Property Speichern() As Boolean
        Get
            Return blnSpeichern
        End Get
        Set(ByVal value As Boolean)
            blnSpeichern = value
        End Set
    End Property

    <Description("Gibt an ob diese Komponente beim Rücksetzen der Inhalte der übergeordneten Form auf Standardwerte einbezogen wird."), _
    Category("Jaeger"), DefaultValue(True)> _
    Public Property SetzeStandard() As Boolean
        Get
            Return blnStandardSetzen
        End Get
        Set(ByVal value As Boolean)
            blnStandardSetzen = value
        End Set
    End Property

    ''' <summary>
    ''' Gates the snapshot methods and EinstellungWurdeGeaendert; with it off,
    ''' EinstellungWurdeGeaendert returns False.
    ''' </summary>
    <Description("Gibt an ob diese Komponente beim Merken/Wiederherstellen der Inhalte der übergeordneten Form einbezogen wird."), _
    Category("Jaeger"), DefaultValue(True)> _
    Public Property Merken() As Boolean
        Get
            Return blnMerken
        End Get
        Set(ByVal value As Boolean)
            blnMerken = value
        End Set
    End Property

    <Description("Auf diesen Wert wird die Komponente gesetzt, wenn die übergeordnete Form zurückgesetzt wird oder der Wert in der aktuellen Setupdatei nicht vorhanden ist."), _
    Category("Jaeger"), DefaultValue("")> _
    Public Property StandardWert() As String
        Get
            Return strStandardWert
        End Get
        Set(ByVal value As String)
            strStandardWert = value
        End Set
    End Property

    ''' <summary>
    ''' Only the saved settings carry the selection; the in-memory snapshot never does.
    ''' </summary>
    <Description("Gibt an ob sich die Aktionen wie Laden, Speichern,... auch auf die aktuelle Auswahl bezieht."), _
    Category("Jaeger"), DefaultValue(True)> _
    Public Property Auswahl() As Boolean
        Get
            Return blnAuswahlMerker
        End Get
        Set(ByVal value As Boolean)
            blnAuswahlMerker = value
        End Set
    End Property

    ''' <summary>
    ''' When on, loading and restoring clear the tree and rebuild it from stored paths. When off,
    ''' checks, expansion, states and selection are applied to the existing nodes, and paths naming
    ''' missing nodes are skipped.
    ''' </summary>
    <Description("Gibt an ob sich die Aktionen wie Laden, Speichern,... auch auf die Struktur und die Texte bezieht."), _
    Category("Jaeger"), DefaultValue(False)> _
    Public Property Baumstruktur() As Boolean
        Get
            Return blnBaumstruktur
        End Get
        Set(ByVal value As Boolean)
            blnBaumstruktur = value
        End Set
    End Property

    Dim _imagelist As ImageList
    <Description("Imageliste, die die möglichen Zustände der Nodes reprädsentiert. Die Anzahl der Images entspricht auch der Anzahl der möglichen Zustände."), _
    Category("Jaeger"), DefaultValue("")> _
    Public Property ZustandsListe() As ImageList
        Get
            Return _imagelist
        End Get
        Set(ByVal value As ImageList)
            _imagelist = value
            ' Also becomes the TreeView's StateImageList, so the base control draws it.
            ' OnNodeMouseClick reads only _imagelist, so an image list assigned straight to
            ' StateImageList does not make the states clickable.
            Me.StateImageList = _imagelist
        End Set
    End Property

    ''' <summary>
    ''' Number of states per tree level, laid out back to back in the image list. With the default,
    ''' level 0 owns states 0-3, level 1 owns 4-7, level 2 owns 8-11 and level 3 owns 12-15.
    ''' </summary>
    Dim _imagelistcounts() As Integer = {4, 4, 4, 4}
    <Description("In Kombination mit der Zustandsliste kann für jedes Level des TreeView die Anzahl der möglichen Zustände angegeben werden. Dabei entspricht der erste Index dem höchsten Level (0) des TreeView. Die entsprechenden Zustände müssen in der Zustandsliste nacheinander abgelegt sein."), _
    Category("Jaeger"), DefaultValue("")> _
    Public Property ZustandsListenLaengen() As Integer()
        Get
            Return _imagelistcounts
        End Get
        Set(ByVal value As Integer())
            ' The array is kept by reference, so later changes the caller makes to its elements
            ' take effect here too.
            _imagelistcounts = value
        End Set
    End Property

    ''' <summary>
    ''' Takes the snapshot that EinstellungWurdeGeaendert compares and SetzeGemerkteWerte replays;
    ''' the selection and the state indices are not part of it.
    ''' </summary>
    Private Sub MerkeAktuelleWerte() Implements J_Objekt.MerkeAktuelleWerte
        If blnMerken Then
            arrPathCheckedMerker = CheckedFullPathes(Me)
        End If
        If blnMerken Then
            arrExpandedMerker = ExpandedFullPathes(Me)
        End If
        If blnMerken Then
            If Me.blnBaumstruktur Then
                arrPathMerker = FullPathes(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replays the snapshot. With Baumstruktur on, the tree is cleared and rebuilt from
    ''' arrPathMerker before checks and expansion are reapplied; rebuilt nodes get their text but,
    ''' unlike those built in LadeEinstellungen, no key.
    ''' </summary>
    Private Sub SetzeGemerkteWerte() Implements J_Objekt.SetzeGemerkteWerte
        If blnMerken Then
            If Me.blnBaumstruktur Then
                Dim strtemp As String
                Dim tempnode As TreeNode
                Dim strsplit() As String
                Dim strtest As String
                Dim i As Integer = 0
                Dim j As Integer = 0
                Dim blnCheck As Boolean = CheckBoxes

                Me.Nodes.Clear()
                CheckBoxes = blnCheck
                For Each strtemp In arrPathMerker
                    i += 1
                    ' The first entry is the first root's text, since FullPathes lists roots
                    ' first, so it is added directly; the segment walk below then finds it by path
                    ' and adds nothing more.
                    If i = 1 Then tempnode = Me.Nodes.Add(strtemp)
                    ' Splitting on "\" matches the TreeView's default PathSeparator, so a node
                    ' text that contains a backslash splits into extra levels.
                    strsplit = Split(strtemp, "\")
                    strtest = ""
                    strtest = strsplit(0)
                    tempnode = Nothing
                    For j = 0 To strsplit.Length - 1
                        ' Walks the path one segment at a time. An existing prefix becomes the
                        ' parent for the next segment, and a missing one is added under the last
                        ' parent found. For "A\B" with A present, j=0 finds A and j=1 adds B under
                        ' A. A duplicate sibling path finds the existing node, so no second node
                        ' is added.
                        If Me.NodeOfPath(strtest) Is Nothing Then
                            If j = 0 Then Me.Nodes.Add(strsplit(j)) Else tempnode.Nodes.Add(strsplit(j))
                        Else
                            tempnode = Me.NodeOfPath(strtest)
                        End If
                        If j < strsplit.Length - 1 Then strtest += "\" & strsplit(j + 1)

                    Next
                Next
                i = 0
            End If

            ' Checks are cleared and the tree is collapsed first, so only the remembered paths end
            ' up checked or expanded; paths with no matching node are skipped.
            Me.clearAllCheckboxes(Me)
            Dim strtemp2 As String
            For Each strtemp2 In arrPathCheckedMerker
                If Not (Me.NodeOfPath(strtemp2) Is Nothing) Then NodeOfPath(strtemp2).Checked = True
            Next
            Me.CollapsAll(Me)
            For Each strtemp2 In arrExpandedMerker
                If Not (Me.NodeOfPath(strtemp2) Is Nothing) Then NodeOfPath(strtemp2).Expand()
            Next
        End If
    End Sub

    ''' <summary>
    ''' Leaves the tree as loading a setup without entries for it does: no structure when
    ''' Baumstruktur is on, every node in the first state of its level, nothing checked, everything
    ''' collapsed.
    ''' </summary>
    Friend Sub SetzeStandardWerte()
        If blnStandardSetzen Then
            If blnBaumstruktur Then
                Dim blnCheck As Boolean = CheckBoxes
                Me.Nodes.Clear()
                CheckBoxes = blnCheck
            End If
            ' Without Baumstruktur the nodes remain, and each gets the first state of its level,
            ' for example 8 for a level-2 node with the default lengths.
            Me.SetBasicLevel(Me.Nodes)
            Me.clearAllCheckboxes(Me)
            Me.CollapsAll(Me)
        End If
    End Sub
    Private Sub J_Objekt_SetzeStandardWerte() Implements J_Objekt.SetzeStandardWerte
        SetzeStandardWerte()
    End Sub

    Friend Sub SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung)
        ' Writes numbered keys Path, CheckedPath, ExpandedPath and MultiStatePath/MultiStateValue
        ' from 0 upward with no gaps. The load loops need this because they stop at the first
        ' missing index. Auswahl is written only when a node is selected.
        Dim Cancel As New System.ComponentModel.CancelEventArgs()
        Dim i As Integer
        If blnSpeichern Then
            RaiseEvent VorSpeichereKomponente(Me, Verwaltung, Cancel)
            If Not (Cancel.Cancel) Then
                i = 0
                If blnBaumstruktur Then
                    ' Paths are written in preorder, parents first, which the rebuild in
                    ' LadeEinstellungen relies on.
                    For Each strtemp As String In Me.FullPathes(Me)
                        Verwaltung.FuegeWertAnInt(strtemp, "Path" + i.ToString)
                        i += 1
                    Next
                End If

                If blnAuswahlMerker Then
                    If Not (Me.SelectedNode Is Nothing) Then Verwaltung.FuegeWertAnInt(Me.SelectedNode.FullPath, "Auswahl")
                End If

                i = 0
                For Each strtemp As String In Me.CheckedFullPathes(Me)
                    Verwaltung.FuegeWertAnInt(strtemp, "CheckedPath" + i.ToString)
                    i += 1
                Next
                i = 0
                For Each strtemp As String In Me.ExpandedFullPathes(Me)
                    Verwaltung.FuegeWertAnInt(strtemp, "ExpandedPath" + i.ToString)
                    i += 1
                Next
                i = 0
                ' Every node's StateImageIndex is saved as it stands, whether or not it was ever
                ' set.
                For Each noti As Multinode In Me.MultiStateFullPathes(Me)
                    Verwaltung.FuegeWertAnInt(noti.FullPath, "MultiStatePath" + i.ToString)
                    Verwaltung.FuegeWertAnInt(noti.intMultiState, "MultiStateValue" + i.ToString)
                    i += 1
                Next
            End If
        End If

    End Sub
    Private Sub J_Objekt_SpeichereEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.SpeichereEinstellungen
        SpeichereEinstellungen(Verwaltung)
    End Sub

    ''' <summary>
    ''' Reads the keys SpeichereEinstellungen writes, in this order: structure, base states, checks,
    ''' expansion, saved states, then selection. Each later step looks nodes up by path, so the
    ''' structure must be in place first.
    ''' </summary>
    Friend Sub LadeEinstellungen(ByVal Verwaltung As J_Verwaltung)
        Dim Cancel As New System.ComponentModel.CancelEventArgs()
        Dim i As Integer, tempNote As TreeNode
        Dim j As Integer, Rets As Boolean

        Dim tempmulti As Multinode
        Dim tempstring As String
        Dim tempPathArray() As String
        Dim tempPath As String
        Dim tempAuswahl As String, tempAuswahlArray() As String, tempAuswahlString As String

        If blnSpeichern Then
            RaiseEvent VorLadeKomponente(Me, Verwaltung, Cancel)
            If Not (Cancel.Cancel) Then
                i = 0
                j = 0
                tempstring = ""

                If blnBaumstruktur Then
                    ' Reads Path0, Path1, and so on until LeseWertAusInt reports no value. Each
                    ' segment becomes both the key and the text of its node, so Nodes.Find can
                    ' locate it when the selection is restored.
                    Rets = Verwaltung.LeseWertAusInt(tempstring, "", "Path" + i.ToString)
                    Dim blnCheck As Boolean = CheckBoxes
                    Me.Nodes.Clear()
                    CheckBoxes = blnCheck
                    While Rets
                        i += 1
                        If Rets Then
                            ' The first saved path is the first root's text, so it is added whole.
                            If i = 1 Then tempNote = Me.Nodes.Add(tempstring, tempstring)
                            tempPathArray = Split(tempstring, "\")
                            tempPath = ""
                            tempPath = tempPathArray(0)
                            tempNote = Nothing
                            ' Uses the same segment walk as SetzeGemerkteWerte: existing prefixes
                            ' are reused as parents, and missing segments are added under the last
                            ' parent found.
                            For j = 0 To tempPathArray.Length - 1
                                If Me.NodeOfPath(tempPath) Is Nothing Then
                                    If j = 0 Then Me.Nodes.Add(tempPathArray(j), tempPathArray(j)) Else tempNote.Nodes.Add(tempPathArray(j), tempPathArray(j))
                                Else
                                    tempNote = Me.NodeOfPath(tempPath)
                                End If
                                If j < tempPathArray.Length - 1 Then tempPath += "\" & tempPathArray(j + 1)

                            Next
                        End If
                        Rets = Verwaltung.LeseWertAusInt(tempstring, "", "Path" + i.ToString)
                    End While
                    i = 0


                End If
                ' Every node, old or rebuilt, starts at the first state of its level; the
                ' MultiState entries below overwrite the ones that were saved, and nodes without a
                ' saved state keep this default.
                Me.SetBasicLevel(Me.Nodes)

                Me.clearAllCheckboxes(Me)
                ' i is 0 here either way: it was reset after the structure loop, or never moved
                ' when Baumstruktur is off.
                Rets = Verwaltung.LeseWertAusInt(tempstring, "", "CheckedPath" + i.ToString)
                i = 0
                While Rets
                    i += 1
                    If Rets Then If Not (Me.NodeOfPath(tempstring) Is Nothing) Then Me.NodeOfPath(tempstring).Checked = True
                    Rets = Verwaltung.LeseWertAusInt(tempstring, "", "CheckedPath" + i.ToString)
                End While
                Me.CollapsAll(Me)
                i = 0
                tempstring = ""
                Rets = Verwaltung.LeseWertAusInt(tempstring, "", "ExpandedPath" + i.ToString)
                While Rets
                    i += 1
                    If Rets Then If Not (Me.NodeOfPath(tempstring) Is Nothing) Then Me.NodeOfPath(tempstring).Expand()
                    Rets = Verwaltung.LeseWertAusInt(tempstring, "", "ExpandedPath" + i.ToString)
                End While

                tempmulti = New Multinode
                i = 0
                ' One Multinode is reused as the read buffer. Rets comes from the value read, so
                ' the loop runs while MultiStateValue<i> exists, and a missing path falls back to
                ' an empty string.
                Rets = Verwaltung.LeseWertAusInt(tempmulti.FullPath, "", "MultiStatePath" + i.ToString)
                Rets = Verwaltung.LeseWertAusInt(tempmulti.intMultiState, "-1", "MultiStateValue" + i.ToString)
                While Rets
                    i += 1
                    If Rets Then
                        If Not (Me.NodeOfPath(tempmulti.FullPath) Is Nothing) Then
                            ' A saved state is applied only if it lies in the block of the node's
                            ' own level; otherwise the node gets its level's first state. With the
                            ' default lengths, state 2 saved for a level-1 node has GetLevel 0,
                            ' not 1, so the node gets 4.
                            If Me.GetLevel(tempmulti.intMultiState) = Me.NodeOfPath(tempmulti.FullPath).Level Then
                                Me.NodeOfPath(tempmulti.FullPath).StateImageIndex = tempmulti.intMultiState
                            Else
                                Me.NodeOfPath(tempmulti.FullPath).StateImageIndex = GetFirstStateOfLevel(Me.NodeOfPath(tempmulti.FullPath).Level)
                            End If
                        End If
                    End If
                    Rets = Verwaltung.LeseWertAusInt(tempmulti.FullPath, "", "MultiStatePath" + i.ToString)
                    Rets = Verwaltung.LeseWertAusInt(tempmulti.intMultiState, "-1", "MultiStateValue" + i.ToString)
                End While
                RaiseEvent NachLadeKomponente(Me, Verwaltung)
            End If

            If blnAuswahlMerker AndAlso Not (Cancel.Cancel) Then
                tempAuswahl = ""
                Rets = Verwaltung.LeseWertAusInt(tempAuswahl, "", "Auswahl")
                ' Each path segment is looked up by key at any depth, and the last segment found
                ' wins. So the deepest node on the saved path whose name exists ends up selected.
                ' With duplicate names, Find's first match is used, unless the node at the saved
                ' path exists. An empty segment, e.g. no Auswahl key, is not searched.
                tempAuswahlArray = tempAuswahl.Split("\"c)
                For Each tempAuswahlString In tempAuswahlArray
                    ' Nodes.Find matches node keys, so this search only finds nodes built by
                    ' LadeEinstellungen or nodes given names elsewhere.
                    If tempAuswahlString <> "" AndAlso Me.Nodes.Find(tempAuswahlString, True).Length > 0 Then Me.SelectedNode = Me.Nodes.Find(tempAuswahlString, True)(0)
                Next
                If Not (Me.NodeOfPath(tempAuswahl) Is Nothing) Then Me.SelectedNode = Me.NodeOfPath(tempAuswahl)
            End If

        End If

    End Sub
    Private Sub J_Objekt_LadeEinstellungen(ByVal Verwaltung As J_Verwaltung) Implements J_Objekt.LadeEinstellungen
        LadeEinstellungen(Verwaltung)
    End Sub

    ''' <summary>
    ''' Compares the current tree with the snapshot list by list, element by element in preorder,
    ''' and returns True at the first difference in count or text. The function's default result,
    ''' False, is returned when Merken is off or all three lists match. State indices and selection
    ''' are not compared.
    ''' </summary>
    Friend Function EinstellungWurdeGeaendert() As Boolean
        If blnMerken Then
            Dim arrPfadTemp As New ArrayList
            Dim i As Integer
            arrPfadTemp.Clear()
            ' With Baumstruktur off, this list stays empty and is compared with whatever
            ' arrPathMerker last held.
            If blnBaumstruktur Then arrPfadTemp = FullPathes(Me)
            If (arrPfadTemp.Count <> arrPathMerker.Count) Then
                Return True
            Else
                For i = 0 To arrPfadTemp.Count - 1
                    ' Order counts: the same paths in a different order would count as changed,
                    ' though both sides come from the same preorder traversal.
                    If arrPfadTemp(i).ToString <> arrPathMerker(i).ToString Then
                        EinstellungWurdeGeaendert = True
                        GoTo Ende
                    End If
                Next
                arrPfadTemp.Clear()
                arrPfadTemp = CheckedFullPathes(Me)
                If (arrPfadTemp.Count <> arrPathCheckedMerker.Count) Then
                    Return True
                Else
                    For i = 0 To arrPfadTemp.Count - 1
                        If arrPfadTemp(i).ToString <> arrPathCheckedMerker(i).ToString Then
                            EinstellungWurdeGeaendert = True
                            GoTo Ende
                        End If
                    Next
                    arrPfadTemp.Clear()
                    arrPfadTemp = ExpandedFullPathes(Me)
                    If (arrPfadTemp.Count <> arrExpandedMerker.Count) Then
                        Return True
                    Else
                        For i = 0 To arrPfadTemp.Count - 1
                            If arrPfadTemp(i).ToString <> arrExpandedMerker(i).ToString Then
                                EinstellungWurdeGeaendert = True
                                GoTo Ende
                            End If
                        Next
                    End If
                End If
            End If
        End If
Ende:
    End Function

    Private Function J_Objekt_EinstellungWurdeGeaendert() As Boolean Implements J_Objekt.EinstellungWurdeGeaendert
        Return EinstellungWurdeGeaendert()
    End Function

    ''' <summary>
    ''' Tells whether the setup in Verwaltung differs from the tree, reading the same keys
    ''' LadeEinstellungen reads. It checks in one direction only: a missing path prefix, or a saved
    ''' checked or expanded node that exists but is not checked or expanded, returns True. Extra
    ''' nodes, checks or expansions in the tree go unnoticed, as do states and selection. False is
    ''' the default result, also when Speichern is off.
    ''' </summary>
    Friend Function SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean
        Dim tempPath As String = ""
        Dim i, j As Integer
        Dim Rets As Boolean
        i = 0
        j = 0

        If blnSpeichern Then
            If blnBaumstruktur Then
                Rets = Verwaltung.LeseWertAusInt(tempPath, "", "Path" + i.ToString)
                While Rets
                    i += 1
                    If Rets Then
                        Dim tempPathSplitArray() As String, tempPathSplitString As String
                        tempPathSplitArray = Split(tempPath, "\")
                        tempPathSplitString = ""
                        tempPathSplitString = tempPathSplitArray(0)
                        Dim tempNote As TreeNode = Nothing
                        For j = 0 To tempPathSplitArray.Length - 1
                            ' Every prefix is tested, so for "A\B\C" the nodes A, A\B and A\B\C
                            ' must all exist.
                            If Me.NodeOfPath(tempPathSplitString) Is Nothing Then
                                SetupWurdeGeaendert = True
                                GoTo Ende
                            End If
                            If j < tempPathSplitArray.Length - 1 Then tempPathSplitString += "\" & tempPathSplitArray(j + 1)

                        Next
                    End If
                    Rets = Verwaltung.LeseWertAusInt(tempPath, "", "Path" + i.ToString)
                End While
                i = 0
            End If

            i = 0
            Rets = Verwaltung.LeseWertAusInt(tempPath, "", "CheckedPath" + i.ToString)
            While Rets
                i += 1
                If Rets Then
                    If Not (Me.NodeOfPath(tempPath) Is Nothing) AndAlso Not (Me.NodeOfPath(tempPath).Checked) Then
                        SetupWurdeGeaendert = True
                        GoTo Ende
                    End If
                End If
                Rets = Verwaltung.LeseWertAusInt(tempPath, "", "CheckedPath" + i.ToString)
            End While


            i = 0
            Rets = Verwaltung.LeseWertAusInt(tempPath, "", "ExpandedPath" + i.ToString)
            While Rets
                i += 1

                If Rets Then
                    If Not (Me.NodeOfPath(tempPath) Is Nothing) AndAlso Not (Me.NodeOfPath(tempPath).IsExpanded) Then
                        SetupWurdeGeaendert = True
                        GoTo Ende
                    End If
                End If

                Rets = Verwaltung.LeseWertAusInt(tempPath, "", "ExpandedPath" + i.ToString)

            End While

        End If

Ende:
    End Function
    Private Function J_Objekt_SetupWurdeGeaendert(ByVal Verwaltung As J_Verwaltung) As Boolean Implements J_Objekt.SetupWurdeGeaendert
        Return SetupWurdeGeaendert(Verwaltung)
    End Function


#Region "Hilfsfunktionen"

    ''' <summary>
    ''' Builds a preorder list with one Multinode per node, where each node is followed by all its
    ''' descendants before its next sibling. MultiStateNode does the same below a single node, and
    ''' the helpers below repeat this TreeView/TreeNode pairing.
    ''' </summary>
    Private Function MultiStateFullPathes(ByVal TV As TreeView) As ArrayList
        Dim tempArray As New ArrayList
        tempArray.Clear()
        Dim tempnote As TreeNode
        For Each tempnote In TV.Nodes
            Dim tempMultiNote As New Multinode
            tempMultiNote.intMultiState = tempnote.StateImageIndex
            tempMultiNote.FullPath = tempnote.FullPath
            tempArray.Add(tempMultiNote)
            tempArray.AddRange(MultiStateNode(tempnote))
        Next
        Return tempArray
    End Function

    Private Function MultiStateNode(ByVal TV As TreeNode) As ArrayList
        Dim tempArray As New ArrayList
        tempArray.Clear()
        Dim tempnote As TreeNode

        For Each tempnote In TV.Nodes
            Dim tempMultiNote As New Multinode
            tempMultiNote.intMultiState = tempnote.StateImageIndex
            tempMultiNote.FullPath = tempnote.FullPath
            tempArray.Add(tempMultiNote)
            tempArray.AddRange(MultiStateNode(tempnote))
        Next
        Return tempArray
    End Function


    ''' <summary>
    ''' Only checked nodes are listed, but unchecked nodes are descended into as well, so a checked
    ''' child under an unchecked parent is included.
    ''' </summary>
    Private Function CheckedFullPathes(ByVal TV As TreeView) As ArrayList
        Dim tempArray As New ArrayList
        tempArray.Clear()
        Dim tempnote As TreeNode
        For Each tempnote In TV.Nodes
            If tempnote.Checked Then tempArray.Add(tempnote.FullPath)
            tempArray.AddRange(CheckedNode(tempnote))
        Next
        Return tempArray
    End Function

    Private Function CheckedNode(ByVal TV As TreeNode) As ArrayList
        Dim tempArray As New ArrayList
        tempArray.Clear()
        Dim tempnote As TreeNode
        For Each tempnote In TV.Nodes
            If tempnote.Checked Then tempArray.Add(tempnote.FullPath)
            tempArray.AddRange(CheckedNode(tempnote))
        Next
        Return tempArray
    End Function

    ''' <summary>
    ''' Lists every node's FullPath in preorder: roots A (with child B) and C give A, A\B, C. This
    ''' order lets a rebuild create each parent before its children.
    ''' </summary>
    Private Function FullPathes(ByVal TV As TreeView) As ArrayList
        Dim tempArray As New ArrayList
        tempArray.Clear()
        Dim tempnote As TreeNode
        For Each tempnote In TV.Nodes
            tempArray.Add(tempnote.FullPath)
            tempArray.AddRange(FullNode(tempnote))
        Next
        Return tempArray
    End Function

    Private Function FullNode(ByVal TV As TreeNode) As ArrayList
        Dim tempArray As New ArrayList
        tempArray.Clear()
        Dim tempnote As TreeNode
        For Each tempnote In TV.Nodes
            tempArray.Add(tempnote.FullPath)
            tempArray.AddRange(FullNode(tempnote))
        Next
        Return tempArray
    End Function


    ''' <summary>
    ''' Depth-first search by FullPath over the whole tree; it returns the first node in preorder
    ''' with that path, or Nothing. Siblings with equal text share a path, so only the first of them
    ''' can be reached, and each call walks the tree again.
    ''' </summary>
    Private Function NodeOfPath(ByVal fullpath As String) As TreeNode
        Dim tempnote As TreeNode
        For Each tempnote In Me.Nodes

            If tempnote.FullPath = fullpath Then
                Return tempnote
            ElseIf Me.intNodeOfPath(fullpath, tempnote) IsNot Nothing Then
                Return intNodeOfPath(fullpath, tempnote)
            End If

        Next
        Return Nothing
    End Function

    Private Function intNodeOfPath(ByVal fullpath As String, ByVal _node As TreeNode) As TreeNode
        Dim tempnote As TreeNode
        For Each tempnote In _node.Nodes

            If tempnote.FullPath = fullpath Then
                Return tempnote
            ElseIf Me.intNodeOfPath(fullpath, tempnote) IsNot Nothing Then
                Return intNodeOfPath(fullpath, tempnote)
            End If

        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Unchecks every node at every depth, so the callers can then check exactly the saved or
    ''' remembered paths.
    ''' </summary>
    Private Sub clearAllCheckboxes(ByVal TV As TreeView)
        Dim mynode As TreeNode
        For Each mynode In TV.Nodes
            mynode.Checked = False
            Me.intClearAllCheckboxes(mynode)
        Next
    End Sub

    Private Sub intClearAllCheckboxes(ByVal _node As TreeNode)
        Dim mynode As TreeNode
        For Each mynode In _node.Nodes
            mynode.Checked = False
            Me.intClearAllCheckboxes(mynode)
        Next
    End Sub

    ''' <summary>
    ''' Only expanded nodes are listed, but collapsed nodes are descended into too, so an expanded
    ''' node under a collapsed parent is kept.
    ''' </summary>
    Private Function ExpandedFullPathes(ByVal TV As TreeView) As ArrayList
        Dim tempArray As New ArrayList
        tempArray.Clear()
        Dim tempnote As TreeNode
        For Each tempnote In TV.Nodes
            If tempnote.IsExpanded Then tempArray.Add(tempnote.FullPath)
            tempArray.AddRange(ExpandedNode(tempnote))
        Next
        Return tempArray
    End Function

    Private Function ExpandedNode(ByVal TV As TreeNode) As ArrayList
        Dim tempArray As New ArrayList
        tempArray.Clear()
        Dim tempnote As TreeNode
        For Each tempnote In TV.Nodes
            If tempnote.IsExpanded Then tempArray.Add(tempnote.FullPath)
            tempArray.AddRange(ExpandedNode(tempnote))
        Next
        Return tempArray
    End Function

    ''' <summary>
    ''' Collapses each node, not just the roots, so child nodes keep no earlier expanded state;
    ''' afterwards only the paths the callers replay are expanded.
    ''' </summary>
    Private Sub CollapsAll(ByVal TV As TreeView)
        Dim tempnote As TreeNode
        For Each tempnote In TV.Nodes
            tempnote.Collapse()
            Me.intCollapsAll(tempnote)
        Next

    End Sub
    Private Sub intCollapsAll(ByVal _node As TreeNode)
        Dim mynote As TreeNode
        For Each mynote In _node.Nodes
            mynote.Collapse()
            Me.intCollapsAll(mynote)
        Next
    End Sub

#End Region


    Private _blnHasCollapsed As Boolean = False
    Protected Overrides Sub OnNodeMouseClick(ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        ' Without a ZustandsListe this returns before the base call, so NodeMouseClick handlers do
        ' not run either.
        If _imagelist Is Nothing Then
            Exit Sub
        End If
        If Not _blnHasCollapsed Then
            ' Bounds is the label's rectangle, so any click left of it, where the state image
            ' sits, counts as an image click.
            If e.X < e.Node.Bounds.X Then
                Dim oldid, newid As Integer
                Dim lvl1, lvl2 As Integer
                oldid = e.Node.StateImageIndex
                ' The node advances one state and must stay within the range of the level its old
                ' state belongs to; the node's own Level is not consulted. With {4, 4, 4, 4},
                ' state 7 steps to 8, which lies in level 2, so it wraps back to 4, the first
                ' state of level 1.
                ' An index past the image list is never set (Mono's TreeNode refuses it), so a
                ' state past the last image goes to 0 at once.
                newid = oldid + 1
                e.Node.StateImageIndex = If(newid < _imagelist.Images.Count, newid, 0)
                ' With no per-level lengths, all images form one cycle and only the wrap to 0
                ' applies.
                If Me.ZustandsListenLaengen.Length = 0 Then
                    If e.Node.StateImageIndex > _imagelist.Images.Count - 1 Then e.Node.StateImageIndex = 0
                Else
                    lvl1 = Me.GetLevel(oldid)
                    lvl2 = Me.GetLevel(newid)
                    If lvl1 <> lvl2 Then
                        e.Node.StateImageIndex = Me.GetFirstStateOfLevel(lvl1)
                        newid = e.Node.StateImageIndex
                    End If
                    If e.Node.StateImageIndex > _imagelist.Images.Count - 1 Then e.Node.StateImageIndex = 0
                    ' The message appears when the next state lies beyond the image list even
                    ' though the old and new states share a level. Example: with the default
                    ' lengths and 10 images, state 9 steps to 10, is set to 0 above, both states
                    ' count as level 2, and 9 < 10 shows the message.
                    If _imagelist.Images.Count - 1 < newid Then MsgBox(strMessageImageListError, MsgBoxStyle.OkOnly, "Error")
                End If
                ' Raised before the base call, so NachImageClick handlers see the new state before
                ' NodeMouseClick handlers run.
                RaiseEvent NachImageClick(e.Node, e)
            Else
                RaiseEvent NachTextClick(e.Node, e)
            End If
        End If
        MyBase.OnNodeMouseClick(e)
        _blnHasCollapsed = False
    End Sub

    ''' <summary>
    ''' Sums the lengths of all lower levels: with {4, 4, 4, 4}, level 2 gives 4+4 = 8 and level 0
    ''' gives 0. A level greater than the array's length reads past its end and throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Private Function GetFirstStateOfLevel(ByVal intLevel As Integer) As Integer
        Dim i As Integer = 0
        For i = 0 To intLevel - 1
            GetFirstStateOfLevel += Me._imagelistcounts(i)
        Next
    End Function

    ''' <summary>
    ''' Advances a running end index through each level's block until it reaches the state. With {4,
    ''' 4, 4, 4}, state 9 passes ends 3 and 7 and stops at 11, giving 2. A state past the last block
    ''' gets the array's length (17 gives 4), a negative state gives 0, and an empty array throws on
    ''' its first element.
    ''' </summary>
    Private Function GetLevel(ByVal intState As Integer) As Integer
        Dim intCount As Integer = 0
        Dim id As Integer = Me._imagelistcounts(0) - 1
        While id < intState And intCount < Me._imagelistcounts.Length - 1
            intCount += 1
            id += Me._imagelistcounts(intCount)
        End While
        If id < intState Then intCount = intCount + 1
        Return intCount
    End Function

    ''' <summary>
    ''' Recursively gives every node in the collection and below it the first state of its level;
    ''' LadeEinstellungen and SetzeStandardWerte use it as the base state before anything else
    ''' applies.
    ''' </summary>
    Private Sub SetBasicLevel(ByVal mynodes As TreeNodeCollection)
        Dim mynode As TreeNode
        For Each mynode In mynodes
            mynode.StateImageIndex = Me.GetFirstStateOfLevel(mynode.Level)
            SetBasicLevel(mynode.Nodes)
        Next
    End Sub

    ''' <summary>
    ''' Evaluated once per process; the Mono.Runtime type exists only when running on Mono.
    ''' </summary>
    Private Shared ReadOnly blnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing

    Protected Overrides Sub OnDrawNode(ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs)
        e.DrawDefault = True
        ' The base call raises DrawNode, so the handler below replaces an unset -1 state before
        ' the Mono drawing reads the index.
        MyBase.OnDrawNode(e)
        ' Mono's default drawing of an OwnerDrawAll node is its text only: the state image is drawn
        ' here, where Mono's normal mode puts it, left of the text.
        If blnMono AndAlso StateImageList IsNot Nothing AndAlso e.Node.StateImageIndex < StateImageList.Images.Count Then StateImageList.Draw(e.Graphics, e.Node.Bounds.X - 17, e.Node.Bounds.Y, e.Node.StateImageIndex)
    End Sub

    Private Sub J_MultiStateTreeView_DrawNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawTreeNodeEventArgs) Handles Me.DrawNode
        ' DrawNode is raised only while DrawMode is an owner-draw mode, so only then are unset
        ' states filled in here, lazily, with the first state of the node's level, for example 4
        ' for a level-1 node.
        If e.Node.StateImageIndex = -1 Then e.Node.StateImageIndex = Me.GetFirstStateOfLevel(e.Node.Level)
    End Sub
End Class
