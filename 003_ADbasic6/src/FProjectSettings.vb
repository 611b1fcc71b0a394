''' <summary>
''' A modal dialog that loads a Projectsettings object's flags, description and pre- and post-build
''' command lists into its controls, shows itself, and writes the edited values back when ShowDialog
''' returns OK. Anzeigen drives the whole round trip, while the Save field records whether BOKSave
''' was clicked, so its return value can be False even after an OK write-back. Load trims the
''' layout, and F1 reaches the tab-dependent help handler through ProcessCmdKey.
''' </summary>
Public Class FProjectSettings

#Region "Felder"
    ''' <summary>
    ''' Set only by BOKSave_Click and reset at the start of each Anzeigen call, so a click from an
    ''' earlier showing cannot carry over.
    ''' </summary>
    Dim Save As Boolean
#End Region

#Region "Methoden"
    Public Function Anzeigen(ByVal Projekteinstellungen As Projectsettings) As Boolean
        Save = False

        CBDeviceNo.Checked = Projekteinstellungen.StoreDeviceNo
        CBADwinSystem.Checked = Projekteinstellungen.StoreAlreViaSystem
        CBDebugMode.Checked = Projekteinstellungen.StoreDebugMode
        CBTiCoProcessor.Checked = Projekteinstellungen.StoreTiCoProcessor
        CBModulAdress.Checked = Projekteinstellungen.StoreModuleAddress
        GBADsim.Visible = False
        TBDescription.Text = Projekteinstellungen.Description

        TBPreBuild.Text = ""
        ' Joins the entries with vbNewLine and no break before the first, so ["a","b"] becomes "a"
        ' & vbNewLine & "b".
        For Each i As String In Projekteinstellungen.PreBuild
            TBPreBuild.Text = TBPreBuild.Text & If(TBPreBuild.Text = "", "", vbNewLine) & i
        Next
        ' Unchanged snapshot of the joined text, compared after the dialog closes to decide
        ' whether to raise the change event.
        Dim PrebuildAlt As String = TBPreBuild.Text

        TBPostBuild.Text = ""
        For Each i As String In Projekteinstellungen.PostBuild
            TBPostBuild.Text = TBPostBuild.Text & If(TBPostBuild.Text = "", "", vbNewLine) & i
        Next
        Dim PostbuildAlt As String = TBPostBuild.Text

        FHauptform.Hilfefenster_Schliessen_bis_Dialog_geoeffnet(Me)
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Projekteinstellungen.StoreDeviceNo = CBDeviceNo.Checked
            Projekteinstellungen.StoreAlreViaSystem = CBADwinSystem.Checked
            Projekteinstellungen.StoreDebugMode = CBDebugMode.Checked
            Projekteinstellungen.StoreTiCoProcessor = CBTiCoProcessor.Checked
            Projekteinstellungen.StoreModuleAddress = CBModulAdress.Checked
            Projekteinstellungen.Description = TBDescription.Text

            Projekteinstellungen.PreBuild.Clear()
            ' Splitting on vbCr alone leaves the vbLf at the start of each following piece; Trim
            ' removes it and blank lines are skipped, so "a" & vbNewLine & "b" yields "a" and "b"
            ' again.
            For Each i As String In TBPreBuild.Text.Split(vbCr)
                If i.Trim <> "" Then Projekteinstellungen.PreBuild.Add(i.Trim)
            Next
            ' Compares raw text, so each list whose text differs raises the event once, even for
            ' whitespace-only edits.
            If PrebuildAlt <> TBPreBuild.Text Then
                Projekteinstellungen.Ereignis_EinstellungenGeaendert_ausloesen()
            End If

            Projekteinstellungen.PostBuild.Clear()
            For Each i As String In TBPostBuild.Text.Split(vbCr)
                If i.Trim <> "" Then Projekteinstellungen.PostBuild.Add(i.Trim)
            Next
            If PostbuildAlt <> TBPostBuild.Text Then
                Projekteinstellungen.Ereignis_EinstellungenGeaendert_ausloesen()
            End If
            Return Save
        Else
            ' On any result other than OK, the settings object is left unchanged.
            Return False
        End If
    End Function
#End Region

#Region "Ereignisse"
    Private Sub FProjectSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CBTimingAnalyzer.Dispose()
        CBTiCoProcessor.Left = CBADwinSystem.Left
        CBModulAdress.Left = CBADwinSystem.Left
        LMenuDebug.Top = 136
        CBDebugMode.Top = 155
        CBADwinSystem.Text = "AlreVia System and AlreVia CPU"
        CBStackTest.Dispose()
    End Sub

    Private Sub Fenster_HelpRequested(ByVal sender As System.Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' Fallback ID, used when none of the listed tabs is selected.
        Dim ID As Int32 = 131254
        If TC.SelectedTab Is TPGeneral Then ID = 131254
        If TC.SelectedTab Is TPDescription Then ID = 131258
        If TC.SelectedTab Is TPPrebuild Then ID = 131259
        If TC.SelectedTab Is TPPostbuild Then ID = 131260
        FHauptform.FensterHilfe_Aufrufen(ID)
    End Sub

    ''' <summary>
    ''' F1 fragt die Hilfe des Reiters an wie in FMuster; Mono meldet die Taste selbst nicht als HelpRequested.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Returning True marks F1 as handled, so the base class does not process it again.
        If keyData = Keys.F1 Then OnHelpRequested(New HelpEventArgs(MousePosition)) : Return True
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub BOKSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BOKSave.Click
        Save = True
    End Sub
#End Region

End Class
