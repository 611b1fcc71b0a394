Imports System.Globalization
Imports System.IO
Imports LorviVia

''' <summary>
''' Ein kleines Fenster aus J_-Steuerelementen. Die Verwaltung der J_Form (Setup) speichert ihre
''' Werte in eine .set-Datei und lädt sie wieder.
''' </summary>
Public Class FrmBeispiel
    Inherits J_Form

    Public ReadOnly TxtName As New J_TextBox With {.Name = "TxtName", .Location = New Point(90, 12), .Width = 180}
    Public ReadOnly NmcZahl As New J_NumericBox With {.Name = "NmcZahl", .Location = New Point(90, 40), .Width = 100, _
        .PruefeMinimum = True, .Minimum = 0, .PruefeMaximum = True, .Maximum = 1000}
    Public ReadOnly ChkAktiv As New J_CheckBox With {.Name = "ChkAktiv", .Location = New Point(90, 68), .Text = "Aktiv"}
    ''' <summary>
    ''' StandardWert is the value this box is meant to take when Main's probe calls
    ''' SetzeStandardWerte, so a saved colour other than Rot is only visible again after the load.
    ''' </summary>
    Public ReadOnly CmbFarbe As New J_ComboBox With {.Name = "CmbFarbe", .Location = New Point(90, 96), .StandardWert = "Rot"}
    Private WithEvents BtnSpeichern As New Button With {.Text = "Speichern", .Location = New Point(12, 135)}
    Private WithEvents BtnLaden As New Button With {.Text = "Laden", .Location = New Point(92, 135)}
    Private WithEvents BtnInfo As New Button With {.Text = "Info", .Location = New Point(172, 135)}

    Public Sub New()
        Name = "FrmBeispiel"
        Text = "LorviVia-Beispiel"
        ClientSize = New Size(290, 205)
        CmbFarbe.Items.AddRange({"Rot", "Grün", "Blau"})
        CmbFarbe.SelectedIndex = 0
        Controls.AddRange({TxtName, NmcZahl, ChkAktiv, CmbFarbe, BtnSpeichern, BtnLaden, BtnInfo})
        ' Label i sits at y = 15 + 28·i (15, 43, 71, 99), three pixels below the control of the
        ' same row (12, 40, 68, 96); the third label is empty because the check box shows its own
        ' text.
        For Each t In {"Name", "Zahl", "", "Farbe"}.Select(Function(s, i) New Label With {.Text = s, .Location = New Point(12, 15 + 28 * i), .AutoSize = True})
            Controls.Add(t)
        Next
        ' Setup returns the shared manager, so this file name is set for every J_Form, not just
        ' this window.
        Setup.Dateiname = Path.Combine(Directory.GetCurrentDirectory(), "beispiel.set")
    End Sub

    Public Function Werte() As String
        ' Main compares this text before saving and after loading, so a field missing here would
        ' not be checked; the check box is shown as its CheckState (Checked/Unchecked).
        Return String.Format("Name={0} Zahl={1} Aktiv={2} Farbe={3}", TxtName.Text, NmcZahl.Text, ChkAktiv.CheckState, CmbFarbe.Text)
    End Function

    Private Sub BtnSpeichern_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnSpeichern.Click
        Setup.SpeichereEinstellungen(Me, Setup.Dateiname, True)
    End Sub

    Private Sub BtnLaden_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnLaden.Click
        Setup.LadeEinstellungen(Me, Setup.Dateiname, True)
    End Sub

    Private Sub BtnInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnInfo.Click
        ' Call is needed because a Visual Basic statement cannot begin with New.
        Call New J_InfoBox().ShowDialog(Me)
    End Sub
End Class

Public Module Programm

    ''' <summary>
    ''' Ohne Argumente zeigt es das Fenster. Mit "--probe DATEI Name=.. Zahl=.. Aktiv=True|False
    ''' Farbe=.." setzt es die Werte, speichert sie in DATEI, setzt das Fenster auf die
    ''' Standardwerte zurück, lädt die Datei und gibt jeden Schritt aus.
    ''' </summary>
    <STAThread()> _
    Public Function Main(ByVal args As String()) As Integer
        Dim f As New FrmBeispiel
        ' Without both "--probe" and a file name, the window is shown interactively and the exit
        ' code is 0.
        If args.Length < 2 OrElse args(0) <> "--probe" Then
            f.ShowDialog()
            Return 0
        End If
        ' Skip(2) drops "--probe" and the file name; unknown keys fall through the Select and are
        ' ignored.
        For Each a In args.Skip(2)
            ' With a limit of 2, only the first "=" splits: "Name=a=b" sets the name to "a=b".
            Dim teil = a.Split(New Char() {"="c}, 2)
            Select Case teil(0)
                Case "Name" : f.TxtName.Text = teil(1)
                ' The invariant culture makes "Zahl=2.5" mean 2.5 whatever the machine's decimal
                ' separator is.
                Case "Zahl" : f.NmcZahl.DoubleWert = Double.Parse(teil(1), CultureInfo.InvariantCulture)
                Case "Aktiv" : f.ChkAktiv.Checked = CBool(teil(1))
                Case "Farbe" : f.CmbFarbe.Text = teil(1)
            End Select
        Next
        Dim eingabe = f.Werte()
        If Not f.Setup.SpeichereEinstellungen(f, args(1)) Then Return 1
        Console.WriteLine("Gespeichert in " & args(1) & ":")
        Console.WriteLine(File.ReadAllText(args(1)))
        ' Resetting first means a matching result at the end can only come from the load, not from
        ' values still left in the controls.
        f.Setup.SetzeStandardWerte(f)
        Console.WriteLine("Zurückgesetzt: " & f.Werte())
        If Not f.Setup.LadeEinstellungen(f, args(1)) Then Return 1
        Console.WriteLine("Geladen:       " & f.Werte())
        ' Exit code 0 only when the loaded values reproduce the input text exactly.
        Return If(f.Werte() = eingabe, 0, 1)
    End Function

End Module
