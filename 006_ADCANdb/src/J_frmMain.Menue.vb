Imports System.ComponentModel

''' <summary>
''' Menüpunkte des Hauptfensters, die keinen anderen Ort haben, und die Anordnung der Grids.
''' </summary>
Partial Public Class J_frmMain
    Inherits LorviVia.J_Form

    ''' <summary>
    ''' Panel2 trägt das CANdb-Grid, Panel1 die ausgewählten Signale: jedes ist sichtbar, wenn sein
    ''' Menüpunkt unter View gesetzt ist, das CANdb-Grid auch, wenn keiner gesetzt ist. Sind beide
    ''' sichtbar, teilt Splitter1 das Fenster.
    ''' </summary>
    Private Sub PanelsAnordnen()
        Panel2.Visible = mnuCANdb.Checked Or Not mnuAuswahl.Checked
        Panel1.Visible = mnuAuswahl.Checked
        Splitter1.Visible = Panel2.Visible And Panel1.Visible
        Panel2.Dock = DockStyle.Fill
        Panel2.BringToFront()
        If Panel2.Visible Then
            Panel1.Dock = DockStyle.Bottom
            Panel1.Height = ClientSize.Height \ 2
        Else
            Panel1.Dock = DockStyle.Fill
        End If
    End Sub

    Private Sub mnuCANdb_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCANdb.Click
        mnuCANdb.Checked = Not mnuCANdb.Checked
        J_chbAnsichtCANdb.Checked = mnuCANdb.Checked
        PanelsAnordnen()
    End Sub

    Private Sub mnuAuswahl_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAuswahl.Click
        mnuAuswahl.Checked = Not mnuAuswahl.Checked
        J_chbAnsichtSelection.Checked = mnuAuswahl.Checked
        PanelsAnordnen()
    End Sub

    ''' <summary>
    ''' Liest jede geladene CANdb neu ein. Units, Messages und Signale, die keine Datei mehr
    ''' enthält, werden entfernt; die Auswahl der übrigen bleibt.
    ''' </summary>
    Private Sub mnuCANdbUpdaten_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCANdbUpdaten.Click
        For Each rowCANdb As DataRow In tCANdb.Rows
            If Not System.IO.File.Exists(CStr(rowCANdb("CANdbName"))) Then
                MsgBox("The file " & CStr(rowCANdb("CANdbName")) & " does not exist. The process will be stopped.", , "Dateifehler")
                Return
            End If
        Next
        Dim tTabellen() As DataTable = {tSignal, tMessage, tUnit}
        For Each tTabelle As DataTable In tTabellen
            For Each rowZeile As DataRow In tTabelle.Rows
                rowZeile(tTabelle.TableName & "Vorhanden") = False
            Next
        Next
        For Each rowCANdb As DataRow In tCANdb.Select()
            ladeCANdb(False, CStr(rowCANdb("CANdbName")))
        Next
        For Each tTabelle As DataTable In tTabellen
            For Each rowZeile As DataRow In tTabelle.Select(tTabelle.TableName & "Vorhanden = False")
                rowZeile.Delete()
            Next
        Next
        UpdateSelection()
        If mnuHEX.Checked Then HEX_DEC_Update()
    End Sub

    Private Sub mnuErstellen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuErstellen.Click
        Quellcode_erstellen()
    End Sub

    Private Sub mnuProgrammende_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProgrammende.Click
        Close()
    End Sub

    Private Sub mnuAlreViaSystem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAlreViaSystem.Click
        frmAlreVia.ShowDialog()
    End Sub

    Private Sub mnuCalculationProcess_Click(ByVal sender As Object, ByVal e As EventArgs)
        frmCalculationProcess.ShowDialog()
    End Sub

    ''' <summary>
    ''' Ein Klick in eine andere Zeile (DataGrid_MouseDown) hat das Häkchen der vorigen übernommen:
    ''' dann wird die Auswahl neu aufgebaut.
    ''' </summary>
    Private Sub tmrUpdate_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrUpdate.Tick
        If Not blnRowChangednmerker Then Return
        blnRowChangednmerker = False
        UpdateSelection()
    End Sub

    ''' <summary>
    ''' Schreibt die aktuellen Ids in ihre Merker, bevor diese gespeichert werden; J_frmMain_Load liest
    ''' sie beim Start zurück.
    ''' </summary>
    Private Sub IdLabelsSchreiben(ByVal sender As Object, ByVal Verwaltung As LorviVia.J_Verwaltung, ByVal e As CancelEventArgs) Handles CanDbIdLabel.VorSpeichereKomponente, J_lblUnitID.VorSpeichereKomponente, J_lblMessageID.VorSpeichereKomponente
        CanDbIdLabel.Text = CanDbId.ToString
        J_lblUnitID.Text = UnitId.ToString
        J_lblMessageID.Text = MessageId.ToString
    End Sub

End Class
