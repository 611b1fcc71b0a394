''' <summary>
''' Lizenzdialog (Start und Help → Change License). Diese Dateien enthalten weder einen Schlüssel
''' noch ein Prüfverfahren: die Prüfung ist ein Platzhalter, der wie der Ersatz eines
''' Lizenzservers jeden Schlüssel ablehnt. Nur wenn Variablen.blnLicenseOK schon True ist, gibt
''' ShowDialog sofort OK zurück; das Programm selbst setzt diesen Wert nie.
''' </summary>
Public Class frmLicenceKey
    Inherits Form

    Friend WithEvents txtLicenceKey As New TextBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New()
        Text = "ADcandb licence"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(360, 100)
        Dim lblSchluessel As New Label With {.Text = "Please enter your licence key:", .AutoSize = True, .Location = New Point(12, 12)}
        txtLicenceKey.SetBounds(12, 35, 336, 20)
        btnOK.Text = "OK"
        btnOK.SetBounds(192, 67, 75, 23)
        btnCancel.Text = "Cancel"
        btnCancel.SetBounds(273, 67, 75, 23)
        btnCancel.DialogResult = DialogResult.Cancel
        Controls.AddRange(New Control() {lblSchluessel, txtLicenceKey, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Der Dialog wird nach dem Schließen freigegeben: unter Mono stürzt sonst das Programmende
    ''' (End nach Cancel) beim Finalisieren einer hier gezeigten Meldung ab.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        If Variablen.blnLicenseOK Then Return DialogResult.OK
        ShowDialog = MyBase.ShowDialog()
        Dispose()
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        MsgBox("The licence key is not valid.", MsgBoxStyle.Exclamation, Text)
    End Sub

End Class
