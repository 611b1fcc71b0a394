' Shows the process header of an editor file in a modal dialog, lets the user change it, and
' writes it back. Anzeigen takes the header from the editor window and fills the controls through
' DateiInfo_Nach_Form. It then shows the dialog and, on OK, writes the controls back through
' Form_Nach_DateiInfo. Before the dialog may close with OK, FormClosing runs that same write-back
' on a scratch header to prove every number parses. Validating and CheckedChanged handlers give
' feedback and enable or disable controls while the user edits.
Imports Microsoft.Win32

Public Class FProcessOptions
    Private DateiInfo As ClassDateiInfo
    Public blnAlreViaSuper As Boolean = False
    ''' <summary>
    ''' Einstellungen aus der Registrierungsdatenbank laden.
    ''' </summary>
    Private Sub LoadRegistryETCSettings()
        Dim RegPath As RegistryKey

        'Open the ETC key below HKEY_CURRENT_USER\Software
        RegPath = Registry.CurrentUser.OpenSubKey("Software\Pelrolin Meßtechnik GmbH\AlreVia\TiCo\ETC")
        If Not RegPath Is Nothing Then
            ' The User value is upper-cased before the compare, so any letter case matches; if the
            ' key is missing the flag keeps its default False.
            Me.blnAlreViaSuper = CStr(RegPath.GetValue("User", "")).ToUpper = "ADWINSUPER"
            'Close the Registry File
            RegPath.Close()
        End If
    End Sub

    Public Sub DateiInfo_Nach_Form()
        With Me.DateiInfo
            ' A process number outside 1 to 4 leaves the radio buttons as they were set in the
            ' designer.
            Select Case .Processnumber
                Case 1 : RBProcess1.Checked = True
                Case 2 : RBProcess2.Checked = True
                Case 3 : RBProcess3.Checked = True
                Case 4 : RBProcess4.Checked = True
            End Select
            Select Case .Eventsource
                Case ClassDateiInfo.eEventsource.Timer : Me.RBEventSourceTimer.Checked = True
                Case ClassDateiInfo.eEventsource.External : RBEventSourceExternal.Checked = True
                Case ClassDateiInfo.eEventsource.None : RBEventSourceNone.Checked = True
            End Select
            TBSource.Text = HexDezNachText(.TiCoSource, .TiCoSourceHex)
            TBMask.Text = HexDezNachText(.TiCoMask, .TiCoMaskHex)
            TBValue.Text = HexDezNachText(.TiCoValue, .TiCoValueHex)
            Select Case .TiCoOperation
                Case ClassDateiInfo.eTiCoOperation.less
                    CBOperation.Text = "<"
                Case ClassDateiInfo.eTiCoOperation.less_or_equal
                    CBOperation.Text = "<="
                Case ClassDateiInfo.eTiCoOperation.equal
                    CBOperation.Text = "="
                Case ClassDateiInfo.eTiCoOperation.greater
                    CBOperation.Text = ">"
                Case ClassDateiInfo.eTiCoOperation.greater_or_equal
                    CBOperation.Text = ">="
                Case ClassDateiInfo.eTiCoOperation.not_equal
                    CBOperation.Text = "<>"
            End Select
            RBPrioHi.Checked = .PrioritaetHi
            RBPrioLo.Checked = Not .PrioritaetHi
            ' Opt_Level 0 is what Form_Nach_DateiInfo stores when optimizing is off, so the combo
            ' then shows level 1 as the level offered if the user turns optimizing on.
            Select Case .Opt_Level
                Case 0 : CBOptimizeLevel.Text = "1"
                Case Else
                    CBOptimizeLevel.Text = .Opt_Level.ToString
            End Select

            RBOptimizeYes.Checked = .Optimize
            TBInitialDelay.Text = .Delay.ToString
            TBVersion.Text = .Version.ToString
        End With
    End Sub

    ''' <summary>
    ''' Copies the controls into the header field by field and returns False on the first parse
    ''' failure; fields assigned before that failure stay changed, which is why FormClosing runs
    ''' this on a scratch header first.
    ''' </summary>
    Public Function Form_Nach_DateiInfo() As Boolean
        Try
            With Me.DateiInfo
                If Me.RBProcess1.Checked Then .Processnumber = 1
                If Me.RBProcess2.Checked Then .Processnumber = 2
                If Me.RBProcess3.Checked Then .Processnumber = 3
                If Me.RBProcess4.Checked Then .Processnumber = 4
                If Me.RBEventSourceTimer.Checked Then
                    .Eventsource = ClassDateiInfo.eEventsource.Timer
                End If
                If Me.RBEventSourceExternal.Checked Then
                    .Eventsource = ClassDateiInfo.eEventsource.External
                    ' Operation, source, value and mask are read only for an external event
                    ' source; with Timer or None the header keeps its earlier values. A combo text
                    ' outside the six listed leaves TiCoOperation unchanged.
                    Select Case Me.CBOperation.Text
                        Case "<"
                            .TiCoOperation = ClassDateiInfo.eTiCoOperation.less
                        Case "<="
                            .TiCoOperation = ClassDateiInfo.eTiCoOperation.less_or_equal
                        Case "="
                            .TiCoOperation = ClassDateiInfo.eTiCoOperation.equal
                        Case ">"
                            .TiCoOperation = ClassDateiInfo.eTiCoOperation.greater
                        Case ">="
                            .TiCoOperation = ClassDateiInfo.eTiCoOperation.greater_or_equal
                        Case "<>"
                            .TiCoOperation = ClassDateiInfo.eTiCoOperation.not_equal
                    End Select
                    ' ParseHexDezZahl also sets the matching Hex flag, so the number is shown
                    ' again later in the format the user typed.
                    .TiCoSource = ModulGlobal.ParseHexDezZahl(Me.TBSource.Text, .TiCoSourceHex)
                    .TiCoValue = ModulGlobal.ParseHexDezZahl(Me.TBValue.Text, .TiCoValueHex)
                    .TiCoMask = ModulGlobal.ParseHexDezZahl(Me.TBMask.Text, .TiCoMaskHex)
                End If
                If Me.RBEventSourceNone.Checked Then
                    .Eventsource = ClassDateiInfo.eEventsource.None
                End If
                If Me.RBPrioHi.Checked Then
                    .PrioritaetHi = True
                Else
                    .PrioritaetHi = False
                End If
                .Optimize = RBOptimizeYes.Checked
                If Me.RBOptimizeYes.Checked Then
                    .Opt_Level = Integer.Parse(Me.CBOptimizeLevel.Text)
                Else
                    .Opt_Level = 0
                End If
                .Delay = Integer.Parse(TBInitialDelay.Text)
                .Version = Integer.Parse(TBVersion.Text)
            End With
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The form must be an FEditorFenster, otherwise the CType throws. INC files get no dialog. The
    ''' status bar is refreshed whether the user pressed OK or not.
    ''' </summary>
    Public Overloads Sub Anzeigen(ByVal F As System.Windows.Forms.Form)
        If Not (F Is Nothing) Then
            'Kopie der Dateiinfo auslesen
            DateiInfo = CType(F, FEditorFenster).DateiInfo
            If Me.DateiInfo.DateiTyp <> ClassDateiInfo.eDateityp.INC Then
                Me.DateiInfo_Nach_Form()
                'Wenn OK gedrückt wurde dann wird die neue DateiInfo zurückübertragen
                If Me.ShowDialog(FHauptform.oberstes_Fenster) = Windows.Forms.DialogResult.OK Then
                    ' By this point FormClosing has already checked the same controls against a
                    ' scratch header, so the parses here succeed.
                    Me.Form_Nach_DateiInfo()
                End If
                'Eigenschaften im Editorfenster aktualisieren.
                Me.DateiInfo.StatusBar_Aktualisieren()
            End If
        End If
    End Sub

    ''' <summary>
    ''' OK closes the dialog only if every number parses. The trial writes into a scratch header, so
    ''' the editor's header is not changed by a failed parse.
    ''' </summary>
    Private Sub FProcessOptions_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then Exit Sub
        Dim Ziel As ClassDateiInfo = Me.DateiInfo
        ' A throwaway header takes the trial write. The real header is put back right after,
        ' whatever the result, and Cancel keeps the dialog open for correction.
        Me.DateiInfo = New ClassDateiInfo(Nothing)
        e.Cancel = Not Me.Form_Nach_DateiInfo()
        Me.DateiInfo = Ziel
        If e.Cancel Then ModulGlobal.Fehlermeldung(eFehlermeldung.Ungueltiger_Integerwert, "")
    End Sub

    Private Sub TBInitialDelay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBInitialDelay.Validating
        Try
            ' Zero and negative delays are refused, as is text that is not an integer; setting
            ' Cancel keeps the focus in the box.
            If Integer.Parse(Me.TBInitialDelay.Text) < 1 Then
                Fehlermeldung(eFehlermeldung.Wert_groesser_0_eingeben, "")
                e.Cancel = True
            End If
        Catch ex As Exception
            ModulGlobal.Fehlermeldung(eFehlermeldung.Integer_eingeben, "")
            e.Cancel = True
        End Try
    End Sub

    Private Sub RBPrioLo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBPrioLo.CheckedChanged, RBPrioHi.CheckedChanged

    End Sub

#Region "Optimize-Level Einstellen"
    Private Sub RBOptimizeYes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBOptimizeYes.CheckedChanged, RBOptimizeNo.CheckedChanged
        ' Both option buttons raise this, so the level combo is usable only while optimizing is
        ' on.
        Me.CBOptimizeLevel.Enabled = Me.RBOptimizeYes.Checked
    End Sub
#End Region

    Public Sub New()
        InitializeComponent()
        ' The registry flag is read once, after the controls exist.
        Me.Init()

    End Sub

    Private Sub Init()
        Me.LoadRegistryETCSettings()
    End Sub

    ''' <summary>
    ''' Timer is not in the Handles list, but every switch among the three sources unchecks or
    ''' checks External or None, so this runs on each change. Example for a BAS file: choosing
    ''' External forces high priority, disables low priority and the delay, and enables the
    ''' external-event group. Choosing None disables both priority buttons.
    ''' </summary>
    Private Sub RBEventSourceExternal_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBEventSourceExternal.CheckedChanged, RBEventSourceNone.CheckedChanged
        If Me.DateiInfo.DateiTyp = ClassDateiInfo.eDateityp.BAS Then
            If RBEventSourceExternal.Checked Then
                RBPrioHi.Checked = True
            End If
            Me.RBPrioLo.Enabled = Me.RBEventSourceTimer.Checked
            Me.RBPrioHi.Enabled = Me.RBEventSourceTimer.Checked Or Me.RBEventSourceExternal.Checked
            'Initial Delay aktivieren wenn Timergesteuert.
            Me.TBInitialDelay.Enabled = Me.RBEventSourceTimer.Checked
            Me.GBExternelEvent.Enabled = RBEventSourceExternal.Checked
        End If
    End Sub

    ''' <summary>
    ''' Only reports a parse error; Cancel is not set, so focus may leave, and the trial parse on OK
    ''' rejects the bad text. The parsed value and hex flag are discarded.
    ''' </summary>
    Private Sub TBSource_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBSource.Validating, TBValue.Validating, TBMask.Validating
        Dim TB As System.Windows.Forms.TextBox = CType(sender, TextBox)
        Dim HexwertEingabe As Boolean

        Try
            ModulGlobal.ParseHexDezZahl(TB.Text, HexwertEingabe)
        Catch ex As Exception
            ModulGlobal.Fehlermeldung(ex, Me)
        End Try
    End Sub

    Private Sub BAddressHexDez_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BAddressHexDez.Click, BMaskHexDez.Click, BValueHexDez.Click
        Dim ConvertFrom As Boolean
        Dim Wert As Integer
        Dim TB As System.Windows.Forms.TextBox = Nothing

        ' Each of the three buttons maps to its own text box.
        If sender Is Me.BAddressHexDez Then TB = Me.TBSource
        If sender Is Me.BMaskHexDez Then TB = Me.TBMask
        If sender Is Me.BValueHexDez Then TB = Me.TBValue

        Try
            Wert = ModulGlobal.ParseHexDezZahl(TB.Text, ConvertFrom)
        Catch ex As Exception
            ModulGlobal.Fehlermeldung(ex, Me)
            Exit Sub
        End Try

        ' Writes the same value back in the other format: text read as hex comes back decimal, and
        ' the reverse. On a parse error the text is left as it was.
        TB.Text = ModulGlobal.HexDezNachText(Wert, Not ConvertFrom)
    End Sub

    Private Sub FProcessOptions_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ' F1 in the dialog opens the help page for the process options.
        FHauptform.FensterHilfe_Aufrufen(eHtmlhelpCodes.ProcessOptions)
    End Sub

    Private Sub TBVersion_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TBVersion.Validating
        Dim TB As TextBox = CType(sender, TextBox)
        Try
            ' The number is parsed only as a check; on failure the message is shown and focus is
            ' moved back, but the event is not cancelled.
            Integer.Parse(TB.Text)
        Catch ex As Exception
            TB.Focus()
            ModulGlobal.Fehlermeldung(eFehlermeldung.Ungueltiger_Integerwert, "")
        End Try
        TB = Nothing
    End Sub
End Class
