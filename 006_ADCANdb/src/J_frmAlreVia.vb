' Keeps the controls of a configuration form consistent with each other and refreshes a live
' source preview in frmMain. Every change to the system combo, channel mode, message-box mode or
' global-data checkbox runs FormAlreViaAnpassen, which recomputes enabled and visible states from
' the current control values alone. Some steps set Checked on other controls, which raises their
' handlers and re-enters that method before the outer call finishes. Naming options and numeric
' fields skip the recompute and only call frmMain.Quellcode_erstellen. Both paths also change
' frmMain's menu text and Online item, so this form shares state with the main window.
Imports LorviVia

Public Class J_frmAlreVia
    Inherits LorviVia.J_Form

    Public Sub New()
        InitializeComponent() 'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
    End Sub

    ''' <summary>
    ''' Each of these four handlers does nothing but call FormAlreViaAnpassen, so the whole form is
    ''' rebuilt from scratch rather than adjusting single controls.
    ''' </summary>
    Private Sub J_rtbMessageboxUebergeben_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles J_rtbMessageboxUebergeben.CheckedChanged, J_rtnMessageboxDynamisch.CheckedChanged _
        , J_rtbMessageboxFest.CheckedChanged

        FormAlreViaAnpassen()
    End Sub

    Private Sub J_ChbDatenglobal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles J_ChbDatenglobal.CheckedChanged
        FormAlreViaAnpassen()
    End Sub

    Private Sub J_rdbcan_noFlexible_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles J_rdbcan_noFlexible.CheckedChanged _
        , J_rdbcan_noMultible.CheckedChanged, J_rdbcan_noFixed.CheckedChanged

        FormAlreViaAnpassen()
    End Sub

    Private Sub J_CmbAlreViaSystem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles jcmbAlreViaSystem.SelectedIndexChanged
        FormAlreViaAnpassen()
    End Sub

    ''' <summary>
    ''' Blocks run in order and later ones may overwrite earlier ones, so moving a block changes
    ''' which rule wins.
    ''' </summary>
    Private Sub FormAlreViaAnpassen()

        ' Example: "AlreViaGold" gives AlreViaHatMultibel = True and alreviaHatMBus = False, so
        ' Multiple channel is enabled but the fixed-mode module address stays disabled.
        Dim alreviaHatMBus As Boolean = False
        Dim AlreViaHatMultibel As Boolean
        AlreViaHatMultibel = False

        ' The system is identified by the combo text, so these strings must match the item list
        ' exactly. The T12 option is shown only for AlreViaPro II.
        If jcmbAlreViaSystem.Text = "AlreViaPro II" Then
            jcbT12.Visible = True
        Else
            jcbT12.Visible = False
        End If

        If jcmbAlreViaSystem.Text = "AlreViaPro II" Or jcmbAlreViaSystem.Text = "AlreViaPro" Then
            alreviaHatMBus = True
        End If

        If jcmbAlreViaSystem.Text = "AlreViaGold II" Or jcmbAlreViaSystem.Text = "AlreViaGold" Then
            AlreViaHatMultibel = True
        End If

        ' Only Enabled changes here; a Multiple selection that is already checked stays checked
        ' when another system is chosen.
        If alreviaHatMBus Or AlreViaHatMultibel Then
            J_rdbcan_noMultible.Enabled = True
        Else : J_rdbcan_noMultible.Enabled = False
        End If

        If jcmbAlreViaSystem.Text = "AlreViaLight" Then
            gbModuladresse.Enabled = False
            ' Setting this raises CheckedChanged, which runs this method again before the current
            ' call continues. It must come before the fixed-channel branch below so that branch
            ' applies to AlreViaLight.
            J_rdbcan_noFixed.Checked = True
            J_rdbcan_noFlexible.Enabled = False
        Else
            J_rdbcan_noFlexible.Enabled = True
            gbModuladresse.Enabled = True
        End If

        ' The three channel-mode blocks set the same label and field pairs, so whichever mode is
        ' checked decides their state.
        If J_rdbcan_noFixed.Checked Then
            If jcmbAlreViaSystem.Text = "AlreViaLight" Then
                J_lblKanalnummer.Enabled = False
                J_nmbKanalnummer.Enabled = False
            Else
                J_lblKanalnummer.Enabled = True
                J_nmbKanalnummer.Enabled = True
            End If

            ' Module address is editable only for the MBus systems, AlreViaPro and AlreViaPro II.
            If alreviaHatMBus Then
                J_lblModuladresse.Enabled = True
                J_nmbModuladresse.Enabled = True
            Else
                J_lblModuladresse.Enabled = False
                J_nmbModuladresse.Enabled = False
            End If

            J_lblAnzCANKanaele.Enabled = False
            J_nmbAnzCANModule.Enabled = False
        End If

        If J_rdbcan_noFlexible.Checked Then
            J_lblKanalnummer.Enabled = False
            J_nmbKanalnummer.Enabled = False
            J_lblModuladresse.Enabled = False
            J_nmbModuladresse.Enabled = False
            J_lblAnzCANKanaele.Enabled = False
            J_nmbAnzCANModule.Enabled = False
        End If

        If J_rdbcan_noMultible.Checked Then
            J_lblKanalnummer.Enabled = False
            J_nmbKanalnummer.Enabled = False

            J_lblModuladresse.Enabled = False
            J_nmbModuladresse.Enabled = False

            J_lblAnzCANKanaele.Enabled = True
            J_nmbAnzCANModule.Enabled = True
        End If

        ' Example: Multiple checked, global data off, system AlreViaGold: the message appears (if
        ' this form is active), the box is checked, which re-enters this method, and then the box
        ' is locked. Simulink is excluded because its own branch below forces the box anyway.
        If (J_rtnMessageboxDynamisch.Checked Or J_rdbcan_noMultible.Checked) Then
            If Not J_ChbDatenglobal.Checked And Not (jcmbAlreViaSystem.Text = "Simulink") Then
                ' The ActiveForm test keeps the message from appearing when the change comes from
                ' code while another form is in front.
                If (Form.ActiveForm Is Me) Then MsgBox("In mode 'Multiple channel' and in mode 'Dynamic' the use of global DATA is necessary. The setting is changing now.", MsgBoxStyle.OkOnly, "Configuration error")

                J_ChbDatenglobal.Checked = True

            End If
            J_ChbDatenglobal.Enabled = False
        Else
            J_ChbDatenglobal.Enabled = True

        End If

        ' Read after the forced change above, so the storage-size controls match the final
        ' checkbox value.
        J_nmbSpeicherData.Enabled = J_ChbDatenglobal.Checked
        J_lblSpeicherData.Enabled = J_ChbDatenglobal.Checked

        ' Setting the two Checked values raises their handlers, so the method runs again with them
        ' already set. The groups are disabled afterwards, so the user cannot undo the forced
        ' values.
        If jcmbAlreViaSystem.Text = "Simulink" Then
            J_rtnMessageboxDynamisch.Checked = True
            J_ChbDatenglobal.Checked = True
            gbDatenspeicher.Enabled = False
            gbMessageboxVerwaltung.Enabled = False
            gbModuladresse.Enabled = False
            J_rtnMessageboxDynamisch.Enabled = False
            J_rtbMessageboxFest.Enabled = False
            J_rtbMessageboxUebergeben.Enabled = False
            J_chbMitKanalunterscheidung.Enabled = False
            J_trbKanalunterscheidungNummer.Enabled = False
            J_trbKanalunterscheidungName.Enabled = False
            J_TbxName.Enabled = False
            J_Lbl_BeispielCopy.Visible = False
            J_Lbl_BeispielInit.Visible = False
            J_Lbl_BeispielRead.Visible = False
            J_Lbl_BeispielSend.Visible = False
            J_Lbl_BeispielWrite.Visible = False
            J_Label2.Visible = False
            J_Label4.Visible = False
            J_Label5.Visible = False
            J_Lbl_unit.Visible = False
            J_Lbl_Message.Visible = False
            J_Lbl_Signal.Visible = False
            frmMain.mnuErstellen.Text = "Create Simulink files" 'Button "Erstellen" als Menüpunkt Textänderung
            frmMain.mnuOnline.Enabled = False
        Else
            gbDatenspeicher.Enabled = True
            gbMessageboxVerwaltung.Enabled = True
            ' This keeps AlreViaLight's module address group disabled; a plain True here would
            ' undo the earlier AlreViaLight branch.
            gbModuladresse.Enabled = Not (jcmbAlreViaSystem.Text = "AlreViaLight")
            J_rtnMessageboxDynamisch.Enabled = True
            J_rtbMessageboxFest.Enabled = True
            J_rtbMessageboxUebergeben.Enabled = True

            ' Channel-distinction naming applies only with fixed channel numbers and when
            ' J_rtbMessageboxUebergeben is not checked.
            If (J_rdbcan_noFixed.Checked And Not J_rtbMessageboxUebergeben.Checked = True) Then

                J_chbMitKanalunterscheidung.Enabled = True
                J_trbKanalunterscheidungNummer.Enabled = True
                J_trbKanalunterscheidungName.Enabled = True
                J_TbxName.Enabled = True
            Else
                J_chbMitKanalunterscheidung.Enabled = False
                J_trbKanalunterscheidungNummer.Enabled = False
                J_trbKanalunterscheidungName.Enabled = False
                J_TbxName.Enabled = False
            End If

            J_Lbl_BeispielCopy.Visible = True
            J_Lbl_BeispielInit.Visible = True
            J_Lbl_BeispielRead.Visible = True
            J_Lbl_BeispielSend.Visible = True
            J_Lbl_BeispielWrite.Visible = True
            J_Label2.Visible = True
            J_Label4.Visible = True
            J_Label5.Visible = True
            J_Lbl_unit.Visible = True
            J_Lbl_Message.Visible = True
            J_Lbl_Signal.Visible = True
            frmMain.mnuErstellen.Text = "Create Include" 'Button "Erstellen" als Menüpunkt Textänderung
            frmMain.mnuOnline.Enabled = True
        End If

        ' Each re-entrant call also reaches this line, so one user change can rebuild the preview
        ' more than once.
        If Form.ActiveForm Is Me Then frmMain.Quellcode_erstellen("dummy", False, True) 'live aktualisierung if more dialogs in this window will be opened

    End Sub

    ''' <summary>
    ''' This handles VisibleChanged and the naming controls. It rebuilds the
    ''' preview only while the form is visible.
    ''' </summary>
    Private Sub J_frmAlreVia_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged, J_chbOhneUnit.CheckedChanged, _
                                                              J_TbxName.TextChanged, J_TbxName.LostFocus, _
                                                              J_trbKanalunterscheidungNummer.CheckedChanged, J_trbKanalunterscheidungName.CheckedChanged, _
                                                              J_chbMitKanalunterscheidung.CheckedChanged
        ' This handler tests Visible rather than ActiveForm, so the preview is also rebuilt when
        ' the form is shown but not focused, such as on first display.
        If Me.Visible = True Then frmMain.Quellcode_erstellen("dummy", False, True)
    End Sub

    ''' <summary>
    ''' Public handler for value changes of the module-address and channel-number fields. These
    ''' affect only the generated text, so it skips FormAlreViaAnpassen and only rebuilds the
    ''' preview while this form is active.
    ''' </summary>
    Public Sub beispiel(ByVal sender As Object) Handles J_nmbModuladresse.IntegerWertHatSichGeaendert, _
                                                              J_nmbKanalnummer.IntegerWertHatSichGeaendert
        If (Form.ActiveForm Is Me) Then frmMain.Quellcode_erstellen("dummy", False, True)

    End Sub
End Class
