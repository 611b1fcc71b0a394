Public Class FProjectSettings
    Dim Save As Boolean

    ''' <summary>
    ''' Returns False on Cancel, with the settings left untouched.
    ''' </summary>
    Public Function Anzeigen(ByVal Projekteinstellungen As Projectsettings) As Boolean
        Dim PreBuild As String, PostBuild As String

        ' Reset on every call so an earlier save choice does not carry over.
        Save = False
        CBDeviceNo.Checked = Projekteinstellungen.StoreDeviceNo
        CBADwinSystem.Checked = Projekteinstellungen.StoreAlreViaSystem
        CBDebugMode.Checked = Projekteinstellungen.StoreDebugMode
        CBTiCoProcessor.Checked = Projekteinstellungen.StoreTiCoProcessor
        CBModulAdress.Checked = Projekteinstellungen.StoreModuleAddress
        TBDescription.Text = Projekteinstellungen.Description

        TBPreBuild.Text = ""
        For Each zeile As String In Projekteinstellungen.PreBuild
            TBPreBuild.Text &= If(TBPreBuild.Text = "", "", vbCrLf) & zeile
        Next
        PreBuild = TBPreBuild.Text
        TBPostBuild.Text = ""
        For Each zeile As String In Projekteinstellungen.PostBuild
            TBPostBuild.Text &= If(TBPostBuild.Text = "", "", vbCrLf) & zeile
        Next
        PostBuild = TBPostBuild.Text

        FHauptform.Hilfefenster_Schliessen_bis_Dialog_geoeffnet(Me)
        If Me.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Projekteinstellungen.StoreDeviceNo = CBDeviceNo.Checked
            Projekteinstellungen.StoreAlreViaSystem = CBADwinSystem.Checked
            Projekteinstellungen.StoreDebugMode = CBDebugMode.Checked
            Projekteinstellungen.StoreTiCoProcessor = CBTiCoProcessor.Checked
            Projekteinstellungen.StoreModuleAddress = CBModulAdress.Checked
            Projekteinstellungen.Description = TBDescription.Text

            Projekteinstellungen.PreBuild.Clear()
            ' Split on vbCr leaves the vbLf at the start of each following piece; Trim removes it
            ' and blank lines are dropped, so stored commands can differ from the text shown.
            For Each zeile As String In TBPreBuild.Text.Split(vbCr)
                If zeile.Trim <> "" Then Projekteinstellungen.PreBuild.Add(zeile.Trim)
            Next
            ' Compares the raw text with the text built on opening, so even a whitespace-only edit
            ' raises the change event.
            If PreBuild <> TBPreBuild.Text Then Projekteinstellungen.Ereignis_EinstellungenGeaendert_ausloesen()
            Projekteinstellungen.PostBuild.Clear()
            For Each zeile As String In TBPostBuild.Text.Split(vbCr)
                If zeile.Trim <> "" Then Projekteinstellungen.PostBuild.Add(zeile.Trim)
            Next
            If PostBuild <> TBPostBuild.Text Then Projekteinstellungen.Ereignis_EinstellungenGeaendert_ausloesen()
            ' Both OK buttons close with DialogResult.OK and write the settings back; only the OK
            ' & Save click sets Save.
            Return Save

        End If
        Return False
    End Function

    Private Sub FProjectSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These check boxes are removed at load, and the debug items are moved up.
        CBTimingAnalyzer.Dispose()
        CBTiCoProcessor.Left = CBADwinSystem.Left
        CBModulAdress.Left = CBADwinSystem.Left
        LMenuDebug.Top = 136
        CBDebugMode.Top = 155
        CBADwinSystem.Text = "AlreVia System and AlreVia CPU"
        CBStackTest.Dispose()
    End Sub

    Private Sub Fenster_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim ID As Integer = 131254 ' General Page

        If TC.SelectedTab Is TPGeneral Then ID = 131254
        If TC.SelectedTab Is TPDescription Then ID = 131258
        If TC.SelectedTab Is TPPrebuild Then ID = 131259
        If TC.SelectedTab Is TPPostbuild Then ID = 131260

        FHauptform.FensterHilfe_Aufrufen(ID)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Save = True
    End Sub

End Class
