' Lets the user pick the target system, processor, device number, module address and a set of
' options on a form, and persists these choices under the current user's registry. The constructor
' fills the system list and calls LoadSettings, which reads the registry into the fields and then
' runs Check_Settings to push the field values into the controls and check the device number
' against the devices actually found. ButtonOK_Click does the reverse: it copies the controls back
' into the fields and writes everything to the registry. Einstellungen_merken and
' Einstellungen_Zuruecklesen take an in-memory snapshot of the controls and fields and later
' restore it, so a caller can undo edits made while the form was open.
Imports Microsoft.Win32

Public Class FCompilerOptions

    Public intAlreViaSystem As Integer = AlreViaTyp.ProII_Wert
    ''' <summary>
    ''' Processor number as shown after the "T" in ComboBoxProcessor; the default 11 matches the
    ''' item "T11".
    ''' </summary>
    Public intProcessor As Integer = 11
    Public intSpeicher As Integer = 0
    Public shtDeviceNo As Short = &H150S

    ''' <summary>
    ''' Module address; values loaded from the registry are limited to 1 through 15.
    ''' </summary>
    Public intModulAddress As Integer = 1

    Public blnDebugMode As Boolean = False

    Public blnDoNotUseDevice As Boolean = False
    Public blnAutostart As Boolean = True
    Public blnLoadStandard As Boolean = True
    Public blnRemember As Boolean = True

    Private strGoldIIProcList As String() = {"T11"}
    ''' <summary>
    ''' Assigned in New before LoadSettings runs, because the system combo handler reads it while
    ''' the settings are being applied.
    ''' </summary>
    Private strProIIProcList As String()

    Public Property Debug_Mode As Boolean
        Get
            Return blnDebugMode
        End Get
        Set(value As Boolean)
            ' Setting the same value again returns early, so the registry is written only on a
            ' real change; that write saves every setting, not only the debug flag.
            If value = blnDebugMode Then Exit Property
            blnDebugMode = value
            SaveRegistryCompSettings()
        End Set
    End Property

    'Tiefkopie der die Combobox in eine Hashtabel
    Private HTSave As New Hashtable
    ''' <summary>
    ''' Copies the item texts into a new array so the snapshot is not affected when the combo's
    ''' items are cleared later. Every item must be a String, or the For Each conversion fails.
    ''' </summary>
    Private Sub ComboBox_Merken(CB As ComboBox)
        Dim arrItems(CB.Items.Count - 1) As String
        Dim i As Integer = 0
        Dim item As String

        For Each item In CB.Items
            arrItems(i) = item
            i += 1
        Next

        ' Hashtable.Add throws on an existing key, so a combo can be stored only once between two
        ' clears of HTSave.
        HTSave.Add(CB.Name + "Items", arrItems)
        HTSave.Add(CB.Name + "Text", CB.Text)
    End Sub
    ''' <summary>
    ''' Must follow a call to ComboBox_Merken for the same combo, because it reads that combo's
    ''' "Items" and "Text" entries from HTSave.
    ''' </summary>
    Private Sub ComboBox_Zuruecklesen(CB As ComboBox)
        CB.Items.Clear()
        CB.Items.AddRange(DirectCast(HTSave(CB.Name & "Items"), String()))
        ' Text muesste eigentlich erst ueber ComboBoxProzessor gesetzt werden
        CB.Text = CStr(HTSave(CB.Name & "Text"))
    End Sub

    Public Sub Einstellungen_merken()
        ' einen Inhalt fuer ComboBoxItems und ComboBoxText mit Arrays und Texten
        ' per ComboMerken merken
        HTSave.Clear()

        ' ComboBoxItems und ComboBoxText merken
        ComboBox_Merken(ComboBoxSystem)
        ComboBox_Merken(ComboBoxProcessor)
        ComboBox_Merken(ComboBoxTiCo)
        ComboBox_Merken(ComboBoxModul)

        ' restliche Controls  merken
        HTSave.Add("CheckBoxDoNotUse", CheckBoxDoNotUse.Checked)
        HTSave.Add("CheckBoxRemember", CheckBoxRemember.Checked)

        ' Variablen merken
        HTSave.Add("intAlreViaSystem", intAlreViaSystem)
        HTSave.Add("intProcessor", intProcessor)
        HTSave.Add("intSpeicher", intSpeicher)
        HTSave.Add("shtDeviceNo", shtDeviceNo)
        HTSave.Add("intModulAddress", intModulAddress)
        HTSave.Add("blnDoNotUseDevice", blnDoNotUseDevice)
        HTSave.Add("blnLoadStandard", blnLoadStandard)
        HTSave.Add("blnRemember", blnRemember)
    End Sub
    ''' <summary>
    ''' Restores the state saved by Einstellungen_merken and must be called only after it; HTSave
    ''' holds boxed values, so each one is converted back to its field's type.
    ''' </summary>
    Public Sub Einstellungen_Zuruecklesen()

        ' ComboBoxItems und ComboBoxText zurucksetzen
        ComboBox_Zuruecklesen(ComboBoxSystem)
        ComboBox_Zuruecklesen(ComboBoxProcessor)
        ComboBox_Zuruecklesen(ComboBoxTiCo)
        ComboBox_Zuruecklesen(ComboBoxModul)

        ' restliche Controls zurueckholen
        CheckBoxDoNotUse.Checked = CBool(HTSave("CheckBoxDoNotUse"))
        CheckBoxRemember.Checked = CBool(HTSave("CheckBoxRemember"))

        ' Variablen zurueckholen
        intAlreViaSystem = CInt(HTSave("intAlreViaSystem"))
        intProcessor = CInt(HTSave("intProcessor"))
        intSpeicher = CInt(HTSave("intSpeicher"))
        shtDeviceNo = CShort(HTSave("shtDeviceNo"))
        intModulAddress = CInt(HTSave("intModulAddress"))
        blnDoNotUseDevice = CBool(HTSave("blnDoNotUseDevice"))
        blnLoadStandard = CBool(HTSave("blnLoadStandard"))
        blnRemember = CBool(HTSave("blnRemember"))

        ' The restored device number is also pushed back into DeviceBox1 so its selection matches
        ' shtDeviceNo again.
        Me.DeviceBox1.DeviceNo_Setzen(Me.shtDeviceNo)
    End Sub

    Public Enum eAlreViaSystem
        unbekannt = 0
        GoldII = 5000
        ProII = 6000
    End Enum
    Public ReadOnly Property AlreViaSystem As eAlreViaSystem
        Get
            ' The cast does not check the value; any number other than 0, 5000 or 6000 gives an
            ' enum value with no name.
            Return CType(intAlreViaSystem, eAlreViaSystem)
        End Get
    End Property

    Public ReadOnly Property TiCo As String
        Get
            Return ComboBoxTiCo.Text
        End Get
    End Property

    Public ReadOnly Property TiCoNr As String
        Get
            ' The comparison ignores case, so "tico2" gives "2"; any other text, including an
            ' empty one, gives "".
            Select Case ComboBoxTiCo.Text.ToUpper
                Case "TICO1"
                    Return "1"
                Case "TICO2"
                    Return "2"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Private Sub FCompilerOptions_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        FHauptform.FensterHilfe_Aufrufen(131211)
    End Sub
    ''' <summary>
    ''' Pushes the current field values into the controls after the device number has been checked.
    ''' If any step throws, the system combo falls back to its first entry.
    ''' </summary>
    Public Sub Check_Settings()
        ' Nicht beches => alles auf GoldII und TiCo 1 stellen und keine DevNo
        Try
            Check_DeviceNo()

            ' T und Prozessor Suchenlassen, kann nicht schief gehen
            ComboBoxProcessor.SelectedIndex = ComboBoxProcessor.FindString("T" & intProcessor.ToString)

            ' Setzen des AlreViaSystems (kann hier nicht angesteckt sein (Hardaware fehlt))
            Select Case intAlreViaSystem
                Case AlreViaTyp.GoldII_Wert : ComboBoxSystem.Text = "AlreVia-Gold II"
                Case AlreViaTyp.ProII_Wert : ComboBoxSystem.Text = "AlreVia-Pro II"
            End Select

            CheckBoxDoNotUse.Checked = blnDoNotUseDevice
            CheckBoxRemember.Checked = blnRemember

            ' With no device found, the option to skip the device is forced on and locked.
            If DeviceBox1.Items.Count = 0 Then
                CheckBoxDoNotUse.Checked = True
                CheckBoxDoNotUse.Enabled = False
            End If

        Catch ex As Exception
            ' Index 0 is "AlreVia-Pro II", the first item added in New.
            ComboBoxSystem.SelectedIndex = 0
        End Try
    End Sub
    ''' <summary>
    ''' Reading must come before Check_Settings, because Check_Settings copies the fields just read
    ''' into the controls.
    ''' </summary>
    Private Sub LoadSettings()
        LoadRegistryCompSettings()
        Check_Settings()
    End Sub


    Private Sub ButtonOK_Click(sender As Object, e As System.EventArgs) Handles ButtonOK.Click
        ' Workaround: ProzType, sonst funktioniert adba nicht!!!
        intProcessor = CInt(ComboBoxProcessor.SelectedItem.ToString.Substring(1))
        ' Ende Workaround

        ' Modul-Adresse lesen
        Try
            intModulAddress = Integer.Parse(Me.ComboBoxModul.Text)
        Catch ex As Exception
            ' Text in the module combo that is not a number falls back to address 1.
            intModulAddress = 1
        End Try

        ' Device No. setzen
        shtDeviceNo = CShort(DeviceBox1.DeviceNo)

        ' Any other text leaves intAlreViaSystem unchanged.
        Select Case ComboBoxSystem.Text
            Case "AlreVia-Gold II"
                intAlreViaSystem = AlreViaTyp.GoldII_Wert
            Case "AlreVia-Pro II"
                intAlreViaSystem = AlreViaTyp.ProII_Wert
        End Select

        blnRemember = CheckBoxRemember.Checked
        blnDoNotUseDevice = CheckBoxDoNotUse.Checked

        ' All fields are written only after they have been copied from the controls, so the
        ' registry gets the values just confirmed.
        SaveRegistryCompSettings()
    End Sub
    Private Sub CheckBoxDoNotUse_CheckedChanged(sender As Object, e As System.EventArgs) Handles CheckBoxDoNotUse.CheckedChanged
        'Das Device grau schalten
        Me.DeviceBox1.Enabled = Not DirectCast(sender, CheckBox).Checked

        If Me.DeviceBox1.Enabled = False Then
            Me.DeviceBox1.BackColor = System.Drawing.SystemColors.Control
            Me.DeviceBox1.ForeColor = System.Drawing.SystemColors.ControlDark
        Else
            Me.DeviceBox1.BackColor = System.Drawing.SystemColors.Window
            Me.DeviceBox1.ForeColor = System.Drawing.SystemColors.WindowText
        End If
    End Sub
#Region "Registry"
    Private Sub Check_DeviceNo()
        ' A Static local in an instance method keeps its value for each form instance, so the
        ' error messages below appear only on the first check.
        Static ErsterAufruf As Boolean = True

        ' The device list is read again on every call, so the check works against the devices
        ' present right now.
        DeviceBox1.Devices_lesen()

        If DeviceBox1.Items.Count = 0 Then
            ' 0 DeviceBoxen => einfach nicht verwenden
            blnDoNotUseDevice = True
            If ErsterAufruf Then Fehlermeldung(eFehlermeldung.KeineDeviceNo, "")
        Else
            ' Asks DeviceBox1 to select the stored number; if it is not present,
            ' DeviceBox1.DeviceNo then differs from shtDeviceNo, and the stored number is replaced
            ' by the box's current number.
            DeviceBox1.DeviceNo_Setzen(shtDeviceNo)
            If blnDoNotUseDevice = False Then
                If shtDeviceNo <> CShort(DeviceBox1.DeviceNo) Then
                    If ErsterAufruf Then Fehlermeldung(eFehlermeldung.DeviceNoUngueltig, shtDeviceNo.ToString("X"))
                    shtDeviceNo = CType(DeviceBox1.DeviceNo, Short)
                End If
            End If
        End If

        ErsterAufruf = False
    End Sub
    ''' <summary>
    ''' Every value falls back to the current field value or a fixed default when the key or value
    ''' is missing. Any exception is swallowed, so the fields read before the failure keep their new
    ''' values and the rest keep their old ones.
    ''' </summary>
    Private Sub LoadRegistryCompSettings()
        Try
            Dim objReg As RegistryKey
            'Prozesoreinstellungen
            objReg = Registry.CurrentUser.OpenSubKey("Software\Pelrolin Meßtechnik GmbH\AlreVia\TiCo\Prozessor")
            If objReg IsNot Nothing Then
                ' AlreViaSystem
                intAlreViaSystem = CInt(objReg.GetValue("AlreViaSystem", intAlreViaSystem))
                'ProzType
                intProcessor = GetProcessorNo(CInt(objReg.GetValue("AlreViaProzessor", 11)))
                objReg.Close()
            End If

            objReg = Registry.CurrentUser.OpenSubKey("Software\Pelrolin Meßtechnik GmbH\AlreVia\TiCo\Addressen")
            If objReg IsNot Nothing Then
                'Linkaddresse
                shtDeviceNo = CShort(objReg.GetValue("Linkaddresse", shtDeviceNo))
                ' A stored 0 marks a device that was not used (see SaveRegistryCompSettings), so
                ' the real number is taken from the second value and the device stays unused.
                If shtDeviceNo = 0 Then
                    ' Lesen des Altwertes, wegen Migration
                    shtDeviceNo = CShort(objReg.GetValue("LinkaddresseAlt", shtDeviceNo))
                    blnDoNotUseDevice = True
                End If
                'CardId
                Dim intCardId As Integer = CShort(objReg.GetValue("CardId", 1))
                If intCardId < 1 Or intCardId > 15 Then intCardId = 1
                ComboBoxModul.Text = intCardId.ToString
                intModulAddress = intCardId
                'TiCo
                Dim strTiCo As String = CStr(objReg.GetValue("TiCo", "TiCo1"))
                ' Short values "1" and "2" are turned into the full item texts used by
                ' ComboBoxTiCo.
                If strTiCo = "1" Then strTiCo = "TiCo1"
                If strTiCo = "2" Then strTiCo = "TiCo2"
                ComboBoxTiCo.Text = strTiCo

                objReg.Close()
            End If

            'Optioneneinstellungen einlesen
            objReg = Registry.CurrentUser.OpenSubKey("Software\Pelrolin Meßtechnik GmbH\AlreVia\TiCo\Option")
            If objReg IsNot Nothing Then
                ' Bootmodus
                blnLoadStandard = Not CBool(objReg.GetValue("Bootmode", blnLoadStandard))
                ' Remember Device No.
                blnRemember = CBool(objReg.GetValue("Remember_devicno", blnRemember))
                ' DebugMode
                blnDebugMode = CBool(objReg.GetValue("DebugMode", blnDebugMode))
                objReg.Close()
            End If


        Catch ex As Exception
        End Try
    End Sub
    Private Sub SaveRegistryCompSettings()
        Dim objReg As RegistryKey

        'Prozesoreinstellungen
        objReg = Registry.CurrentUser.CreateSubKey("Software\Pelrolin Meßtechnik GmbH\AlreVia\TiCo\Prozessor")
        If objReg IsNot Nothing Then
            objReg.SetValue("AlreViaSystem", intAlreViaSystem)

            ' !!!!!! hier inkompatible Registry (geaendert auf prozessor ???: 8
            objReg.SetValue("AlreViaProzessor", GetProcessorIndex(intProcessor))

            objReg.SetValue("Prozessor", 8)
            objReg.Close()
        End If

        'Adressen
        objReg = Registry.CurrentUser.CreateSubKey("Software\Pelrolin Meßtechnik GmbH\AlreVia\TiCo\Addressen")
        If objReg IsNot Nothing Then
            ' The real device number is always kept here so that it survives while the main value
            ' below holds 0.
            objReg.SetValue("LinkaddresseAlt", CInt(shtDeviceNo))
            ' When the device is not used, 0 is written as the marker that
            ' LoadRegistryCompSettings checks for.
            objReg.SetValue("Linkaddresse", IIf(blnDoNotUseDevice, 0, CInt(shtDeviceNo)))

            Dim intModuladresse As Integer = 1
            Try
                ' The module address is parsed from the combo text again here, with 1 used when
                ' parsing fails.
                intModuladresse = Integer.Parse(Me.ComboBoxModul.Text)
            Catch ex As Exception
            End Try
            objReg.SetValue("CardId", intModuladresse)

            objReg.SetValue("TiCo", Me.ComboBoxTiCo.Text)
            objReg.Close()
        End If

        'Option
        objReg = Registry.CurrentUser.CreateSubKey("Software\Pelrolin Meßtechnik GmbH\AlreVia\TiCo\Option")
        If objReg IsNot Nothing Then
            ' Inverted on purpose to match the loading code: True is stored as 0.
            objReg.SetValue("Bootmode", IIf(blnLoadStandard, 0, 1))
            objReg.SetValue("Remember_devicno", IIf(blnRemember, 1, 0))
            objReg.SetValue("DebugMode", If(blnDebugMode, 1, 0))
            objReg.Close()
        End If
    End Sub
    ''' <summary>
    ''' Maps a stored index to a processor number. An index outside 0 through 7 hits no case and
    ''' returns the default 0.
    ''' </summary>
    Private Function GetProcessorNo(ByVal Index As Integer) As Integer
        Select Case Index
            Case 2 : Return 2
            Case 1 : Return 4
            Case 3 : Return 5
            Case 0 : Return 8
            Case 4 : Return 9
            Case 5 : Return 10
            Case 6 : Return 11
            Case 7 : Return 12
        End Select
    End Function
    ''' <summary>
    ''' The inverse of GetProcessorNo; a number not in the table returns 0, which GetProcessorNo
    ''' maps back to 8.
    ''' </summary>
    Private Function GetProcessorIndex(ByVal Number As Integer) As Integer
        Select Case Number
            Case 2 : Return 2
            Case 4 : Return 1
            Case 5 : Return 3
            Case 8 : Return 0
            Case 9 : Return 4
            Case 10 : Return 5
            Case 11 : Return 6
            Case 12 : Return 7
        End Select
    End Function
#End Region
    ''' <summary>
    ''' Replaces the items of CB with Liste and tries to keep the previous choice. CB must already
    ''' hold at least one item, because the first step reads SelectedItem.
    ''' </summary>
    Private Sub SetComboList(ByRef Liste() As String, ByRef CB As ComboBox)

        ' Auswahlelement merken
        If CB.SelectedIndex = -1 Then CB.SelectedIndex = 0
        Dim strSelect As String = CB.SelectedItem.ToString

        ' Liste loeschen
        CB.Items.Clear()

        ' Liste neu einfuegen
        For Each Elem As String In Liste
            CB.Items.Add(Elem)
        Next

        ' Merken versuchen
        CB.SelectedIndex = CB.FindString(strSelect)
        If CB.SelectedIndex < 0 Then CB.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Changing the system reloads the processor list and the TiCo choices to match. It reads
    ''' SelectedItem, so it needs an item to be selected when the index changes.
    ''' </summary>
    Private Sub ComboBoxSystem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSystem.SelectedIndexChanged
        Dim Liste() As String = Nothing


        ' Je nach Auswahl Gold oder Pro Liste holen und Prozessoren retten
        Select Case (DirectCast(sender, ComboBox).SelectedItem.ToString)
            Case "AlreVia-Gold II"            ' wieder Gold-Liste anzeigen
                Liste = strGoldIIProcList

                ' The Gold II entry offers only one TiCo choice, so the list is rebuilt with just
                ' that one item.
                ComboBoxTiCo.Items.Clear()
                ComboBoxTiCo.Items.Add("TiCo1")
                ComboBoxTiCo.Text = "TiCo1"

            Case "AlreVia-Pro II"             'Pro-Liste anzeigen
                ' The text is saved before Items.Clear so the earlier choice can be put back once
                ' both items are present.
                Dim strTiCo As String = ComboBoxTiCo.Text

                ComboBoxTiCo.Items.Clear()
                ComboBoxTiCo.Items.Add("TiCo1")
                ComboBoxTiCo.Items.Add("TiCo2")
                ComboBoxTiCo.Text = strTiCo

                Liste = strProIIProcList

        End Select

        ' Modulezuweisung bei Gold ausgrauen
        If ComboBoxSystem.Text = "AlreVia-Pro II" Then
            ComboBoxModul.Enabled = True
        Else
            ComboBoxModul.Enabled = False
        End If

        ' Gespeicherte Combobox für Prozessoren setzen
        If Liste IsNot Nothing Then SetComboList(Liste, ComboBoxProcessor)

    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Zeilenhöhe der DeviceBox berechnen
        DeviceBox1.ItemHeight = Mit_DPIFaktor_umrechnen(18)

        'AlreVia System Auswahlliste mit Inhalt füllen
        With ComboBoxSystem
            .Items.Clear()
            ' The order matters: index 0 is the Pro II entry, which Check_Settings picks when it
            ' fails.
            .Items.Add("AlreVia-Pro II")
            .Items.Add("AlreVia-Gold II")
        End With

        ' Pro-Liste lesen
        strProIIProcList = {"T11", "T12"}

        ' Alle Einstellungen laden
        LoadSettings()

        ' Without the remember option, the device is not used after start, whatever the registry
        ' holds.
        If blnRemember = False Then
            blnDoNotUseDevice = True
            CheckBoxDoNotUse.Checked = True
        End If
    End Sub

    Public Sub setzeProzessoreinstellung(ByVal SyntaxEdit As MySyntaxEdit)
    End Sub


End Class
