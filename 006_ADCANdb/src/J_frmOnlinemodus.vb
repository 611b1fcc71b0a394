''' <summary>
''' Sets up a bus-monitor settings form: it lists the scanned devices, gates the main window's
''' online menu behind a confirmation, and adapts the processor, module-address and channel controls
''' to the chosen system. The `blnGeladen` flag stays False until the shared `NachLade` event fires.
''' Until then, the duplicate-DATA check ignores value changes. The processor handler re-applies the
''' fixed selection that the system handler sets for "AlreViaGold II".
''' </summary>
Public Class J_frmOnlinemodus
    Inherits LorviVia.J_Form

    Dim blnGeladen As Boolean = False

    Sub New()
        InitializeComponent()
        ' `NachLade` is shared on `J_Form`, so this handler runs whenever that event is raised,
        ' not only for this instance.
        AddHandler LorviVia.J_Form.NachLade, AddressOf J_frmOnlinemodus_NachLade
    End Sub

    Private Sub J_frmOnlinemodus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The settings group is shown only when the main window's online menu is visible.
        gbOnlineeinstellungen.Visible = main.frmMain.mnuOnline.Visible

        Dim intDeviceNumbers(100) As Short
        Dim intDevices As Integer

        J_CmbDevice_BM.Items.Clear()

        ' `ScanDevice` fills the 101-slot array and returns how many entries are valid. Each entry
        ' is shown as a hex string.
        intDevices = AlreVia.ScanDevice(intDeviceNumbers)
        For i As Integer = 0 To intDevices - 1
            J_CmbDevice_BM.Items.Add(Hex(intDeviceNumbers(i)))
        Next

        ' The current text is kept only if it matches a scanned device. For example, with scanned
        ' devices 1A and 2B and text "3C", the text is cleared and then set to "1A".
        Dim blnVorhanden As Boolean = False
        For intCounter As Integer = 0 To J_CmbDevice_BM.Items.Count - 1
            If J_CmbDevice_BM.Items(intCounter).ToString = J_CmbDevice_BM.Text Then
                blnVorhanden = True
            End If
        Next

        If blnVorhanden = False Then
            J_CmbDevice_BM.Text = ""
        End If

        If J_CmbDevice_BM.Text = "" And intDevices > 0 Then
            J_CmbDevice_BM.Text = Hex(intDeviceNumbers(0))
        End If
    End Sub

    Private Sub J_ChbOnlineZulassen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles J_ChbOnlineZulassen.CheckedChanged
        Dim intAntwort As MsgBoxResult = MsgBoxResult.Yes
        ' The prompt appears only while this form is active. Changes made while it is inactive
        ' keep the default answer Yes, so the box stays checked.
        If Form.ActiveForm Is Me Then
            If J_ChbOnlineZulassen.Checked = True Then
                intAntwort = MsgBox("Starting the bus monitor may harm your exicisting application." & vbCrLf & "A fixed adress and the dynamic mode will be activated." & vbCrLf & "Unit names will be used eyery time." & vbCrLf & "Do you want to unlock the bus monitor anyway?", MsgBoxStyle.YesNo, "Warning")
            End If
        End If

        If J_ChbOnlineZulassen.Checked = True Then
            If intAntwort = MsgBoxResult.No Then
                ' Unchecking raises `CheckedChanged` again. That second pass sees an unchecked
                ' box, shows no prompt, and disables the menu.
                J_ChbOnlineZulassen.Checked = False
            End If
        End If
        ' The main window's online menu is enabled exactly when the box ends up checked.
        If J_ChbOnlineZulassen.Checked = False Then
            main.frmMain.mnuOnline.Enabled = False
        Else
            main.frmMain.mnuOnline.Enabled = True
        End If
    End Sub

    Private Sub J_CmbAlreViaSystem_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles J_CmbAlreViaSystem_BM.SelectedIndexChanged
        ' Each recognised system rebuilds the processor list. Any other text leaves the list and
        ' the enabled states as they were.
        If J_CmbAlreViaSystem_BM.Text = "AlreViaPro II" Then
            'Prozessoren
            Dim intIndex As Integer = J_CmbProzessor_BM.SelectedIndex
            J_CmbProzessor_BM.Items.Clear()
            J_CmbProzessor_BM.Items.Add("T11")
            J_CmbProzessor_BM.Items.Add("T12")
            J_CmbProzessor_BM.SelectedIndex = 0
            ' Index 3 in the four-item list is T12, which is index 1 in the new two-item list. Any
            ' other earlier index falls to T11.
            If intIndex = 3 Then
                J_CmbProzessor_BM.SelectedIndex = 1
            End If
            J_CmbProzessor_BM.Enabled = True
            J_nmbModuladresse_BM.Enabled = True
            J_nmbKanalnummer_BM.Enabled = True
        End If
        If J_CmbAlreViaSystem_BM.Text = "AlreViaGold II" Then
            'Prozessoren
            J_CmbProzessor_BM.Items.Clear()
            J_CmbProzessor_BM.Items.Add("T9")
            J_CmbProzessor_BM.Items.Add("T10")
            J_CmbProzessor_BM.Items.Add("T11")
            J_CmbProzessor_BM.Items.Add("T12")
            ' For this system the processor is fixed to index 2 (T11) and the combo is disabled.
            J_CmbProzessor_BM.SelectedIndex = 2
            J_CmbProzessor_BM.Enabled = False
            J_nmbModuladresse_BM.Enabled = False
            J_nmbKanalnummer_BM.Enabled = True
        End If
        If J_CmbAlreViaSystem_BM.Text = "AlreViaGold" Then
            'Prozessoren
            J_CmbProzessor_BM.Items.Clear()
            J_CmbProzessor_BM.Items.Add("T9")
            J_CmbProzessor_BM.Items.Add("T10")
            J_CmbProzessor_BM.Items.Add("T11")
            J_CmbProzessor_BM.Items.Add("T12")
            J_CmbProzessor_BM.SelectedIndex = 0
            J_CmbProzessor_BM.Enabled = False
            J_nmbModuladresse_BM.Enabled = False
            J_nmbKanalnummer_BM.Enabled = True
        End If
        If J_CmbAlreViaSystem_BM.Text = "AlreViaLight" Then
            'Prozessoren
            J_CmbProzessor_BM.Items.Clear()
            J_CmbProzessor_BM.Items.Add("T9")
            J_CmbProzessor_BM.Items.Add("T10")
            J_CmbProzessor_BM.Items.Add("T11")
            J_CmbProzessor_BM.Items.Add("T12")
            J_CmbProzessor_BM.SelectedIndex = 0
            J_CmbProzessor_BM.Enabled = False
            J_nmbModuladresse_BM.Enabled = False
            J_nmbKanalnummer_BM.Enabled = False
        End If
        If J_CmbAlreViaSystem_BM.Text = "AlreViaPro" Then
            Dim intIndex As Integer = J_CmbProzessor_BM.SelectedIndex
            J_CmbProzessor_BM.Items.Clear()
            J_CmbProzessor_BM.Items.Add("T9")
            J_CmbProzessor_BM.Items.Add("T10")
            ' Earlier indexes 2 and 3 clamp to T10. Indexes 0 and 1 are kept, and -1 leaves
            ' nothing selected.
            If intIndex >= 2 Then
                J_CmbProzessor_BM.SelectedIndex = 1
            Else
                J_CmbProzessor_BM.SelectedIndex = intIndex
            End If
            J_CmbProzessor_BM.Enabled = True
            J_nmbModuladresse_BM.Enabled = True
            J_nmbKanalnummer_BM.Enabled = True
        End If
    End Sub

    Private Sub J_nmbLongData_IntegerWertHatSichGeaendert(ByVal sender As Object) Handles J_nmbSpeicherData.IntegerWertHatSichGeaendert, J_nmbLongData.IntegerWertHatSichGeaendert, J_nmbFloatData.IntegerWertHatSichGeaendert
        ' This skips the check while values are being set before `NachLade`. Without it, loading
        ' could report false duplicates.
        If blnGeladen = False Then Return

        ' If any two of the three DATA values are equal, the user sees an error. The form is then
        ' passed to `SetzeGemerkteWerte`.
        If J_nmbFloatData.IntegerWert = J_nmbLongData.IntegerWert Or J_nmbFloatData.IntegerWert = J_nmbSpeicherData.IntegerWert Or J_nmbLongData.IntegerWert = J_nmbSpeicherData.IntegerWert Then
            MsgBox("It is not possible to use the same DATA twice.", MsgBoxStyle.OkOnly, "Error")
            LorviVia.J_Form.claSetup.SetzeGemerkteWerte(Me)
        End If
    End Sub

    Private Sub J_frmOnlinemodus_NachLade(ByVal Verwaltung As LorviVia.J_Verwaltung)
        blnGeladen = True
    End Sub

    Private Sub J_CmbProzessor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles J_CmbProzessor_BM.SelectedIndexChanged
        If J_CmbAlreViaSystem_BM.Text = "AlreViaGold II" Then
            ' This keeps T11 selected for "AlreViaGold II" even when the user picks another
            ' processor.
            J_CmbProzessor_BM.SelectedIndex = 2
        End If
    End Sub

End Class
