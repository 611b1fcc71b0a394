Imports System.ComponentModel

Public Class J_Password
	Inherits Form

    Private strPassword As String = "Password"
    Private strFalschesPassword As String = "Falsches Password."
    Private strPasswordGeändert As String = "Password geändert."
    Private strDasNeuePasswordUndDieBestätigungStimmenNichtÜberein As String = _
        "Das neue Password und die Bestätigung stimmen nicht überein."

#Region " Private Konstante "
  ' Konstante für die Positionierung der Buttons
  ' Vertikal oberkante und unterschiedliche Höhe, da nur 2 oder 3 Felder angezeigt werden müssen
    private const cButtonsTop as integer = 60 
  ' Konstante für die Positionierung der Buttons
  ' Vertikal oberkante und unterschiedliche Höhe, da nur 2 oder 3 Felder angezeigt werden müssen
    private const cButtonsTopNeuPW as integer = 156 
#End Region

#Region " Private Variablen "
    ' Internal variablen für Height
  ' Internal, da sie nur innerhalb der Klasse verwendet werden
  Private _Height As Integer = 124
  ' Internal variable für den Änderungsfall
  Private _HeightNeuPW As Integer = 220   ' Internal, da die sie nur innerhalb der Klasse verwendet wird
  ' Dateiname der Passwortdatei
    private _strDateiname As String = CurDir()+ "\password.bin"
#End Region

  Public Sub New()
    InitializeComponent()
  End Sub

#Region " Property Definitionen "
  <Category("Jaeger"), DefaultValue(""), _
  Description("Dateiname mit Speicherpfad für den Speicherort des Passworts als Datei.")> _
  Public Property Dateiname() As String
    Get
      return  _strDateiname
    End Get
    Set(ByVal Value As String)
      _strDateiname = Value
    End Set
  End Property
#End Region

#Region " Design Procedures "
    Private Sub BOK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
      Handles BOK.MouseDown
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Right
                ' Wenn die rechte Maustaste gedrückt wird, alle Felder anzeigen um ein neues PW einzusetzen!!
                ' Für normale Passworteingabe ist die Form kleiner!
                Me.Height = _HeightNeuPW
                BOK.Top = cButtonsTopNeuPW
                BCancel.Top = cButtonsTopNeuPW
                lblPasswordNeu.Visible = True
                lblPasswordWiederholung.Visible = True
                Password_neu.Visible = True
                Password_best.Visible = True

        End Select
    End Sub

#Region " Sonstige Private Procedures "
  Private Sub J_Password_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) _
                         Handles MyBase.Load
    Dim BreiteFenster As Integer
    Dim BreiteGesamt As Integer
    Dim HoeheFenster As Integer
    Dim rechterRand As Integer
    Dim unterenRand As Integer
    ' Werte der drei Felder initialisieren
        password_ein.Text = ""
        password_neu.Text = ""
        password_best.Text = ""

    ' Vertikale Positionierung der Buttons vornehmen
        BOK.Top = cButtonsTop
        BCancel.Top = cButtonsTop

    ' Sichtbarkeit der Felder an- und abschalten
        lblPasswordNeu.Visible = False
        lblPasswordWiederholung.Visible = False
        password_neu.Visible = False
        password_best.Visible = False

    ' Passwortfelder private machen
        password_ein.PasswordChar = "*"c
        password_neu.PasswordChar = "*"c
        password_best.PasswordChar = "*"c

    ' Höhe des Fensters berechnen
    ' Die Breite des inneren Bereiches des Fensters ermitteln
        BreiteFenster = Me.DisplayRectangle.Width
    ' Die Höhe des inneren Bereiches des Fensters ermitteln
        HoeheFenster = Me.DisplayRectangle.Height
    ' Die Breitenrahmen ermitteln
        BreiteGesamt = Me.Width ' Breite des gesamten Fensters ermitteln
        Dim HoeheGesamt As Integer = Me.Height ' Höhe des gesamten Fensters ermitteln
    ' Berechnung des Rahmens
        rechterRand = (BreiteGesamt - BreiteFenster) \ 2
        unterenRand = HoeheGesamt - HoeheFenster - rechterRand

    ' Zentralisieren der Buttons

        Dim BreiteText_lblPasswort As Integer =  _
            lblPasswort.Width ' Breite des Textes lblpasswort
        Dim LinkerOberenRand As Integer = _
            (BreiteFenster - BreiteText_lblPasswort) \ 2

    ' Berechnen des Gesamtwertes
    '  Höhe OK-Button
    ' - obereRand
    '  + Höhe des linken oberen Rahmen links/oben;
    ' + Höhe des unterem Rahmen
        _Height =  cButtonsTop + BOK.Height + unterenRand + _
            LinkerOberenRand + rechterRand
        _HeightNeuPW = cButtonsTopNeuPW + BOK.Height + unterenRand + _
            LinkerOberenRand + rechterRand

        Me.Height = _Height

        ' Damit vom Forneue aufgerufenen Fenster übernommen werden kann.
        If TypeOf (Me.Owner) Is J_Form Then
            If CType(Me.Owner, J_Form).Englisch Then
                ' Englische Meldungen
                lblPasswort.Text = "Enter passwort"
                lblPasswordNeu.Text = "Enter new passwort"
                lblPasswordWiederholung.Text = "Confirm new passwort"
                BCancel.Text = "Cancel"
                strPassword = "Passwort"
                strFalschesPassword = "Wrong Passwort."
                strPasswordGeändert = "Passwort changed."
                strDasNeuePasswordUndDieBestätigungStimmenNichtÜberein = _
                      "The new passwort and the confirmed passwort does not match."
            Else
                ' Deutsche Meldungen
                lblPasswort.Text = "Passwort eingeben"
                lblPasswordNeu.Text = "Neues Passwort eingeben"
                lblPasswordWiederholung.Text = "Neues Passwort bestätigen"
                BCancel.Text = "Abbrechen"
                strPassword = "Password"
                strFalschesPassword = "Falsches Password."
                strPasswordGeändert = "Password geändert."
                strDasNeuePasswordUndDieBestätigungStimmenNichtÜberein = _
                    "Das neue Password und die Bestätigung stimmen nicht überein."
            End If
        End If
        Me.Text = strPassword
    End Sub

  ' Sub für den Abbrechennutton
  ' Abbrechen, daher Dialogebehandlung
    Private Sub BCancel_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) _
            Handles BCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

  ' Sub zur Abarbeitung des OK-Buttons
    Private Sub BOK_Click(ByVal sender As System.Object, _
                           ByVal e As System.EventArgs) _
            Handles BOK.Click
        Dim zeile As String
        Dim filePW As New IO.FileInfo(_strDateiname)
        Dim streamread As IO.StreamReader     ' Datenstrom zum Lesen
        Dim streamwrite As IO.StreamWriter    ' Datenstrom zum schreiben
        Dim neuesPW As String = ""
        Dim Zähler As Integer
        Dim Asc_zeichen As Char     ' Der ASCIIcode eines Strings
        Dim str_word As String   ' Der string zum Laden und schreiben von und auf fir

    ' Überprüfung ob Passwortdatei
        If Not filePW.Exists Then
            ' Die Datei muss erstellt werden, da sie weder vor noch nachhanden ist.
            streamwrite = New IO.StreamWriter(_strDateiname, False, System.Text.Encoding.Default)
      ' Erstellen einer leeren Datei
            streamwrite.WriteLine("")
            streamwrite.Close()
            ' Ohne Änderungsmodus ist die Eingabe damit bestätigt
            If BOK.Top = cButtonsTop Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Exit Sub
            End If
        End If
    ' Initialisierung von ein paar Strings und Datei für zugriffe
        streamread = New IO.StreamReader(_strDateiname, System.Text.Encoding.Default)
    ' Inhalt des Datenstroms in string einlesen, ohne das Zeilenende dahinter. Ein kodiertes
    ' Zeichen kann selbst ein CR oder LF sein ("J" und "M"), daher nicht zeilenweise lesen.
        zeile = streamread.ReadToEnd
        If zeile.EndsWith(vbLf, StringComparison.Ordinal) Then zeile = zeile.Remove(zeile.Length - 1)
        If zeile.EndsWith(vbCr, StringComparison.Ordinal) Then zeile = zeile.Remove(zeile.Length - 1)
    ' Variable zum temporären zwischen speichern des übersetzten Zeichen aus der pw datei
        str_word = ""
    ' Verschlüsselungscode aus der Datei ermitteln
    ' Er steht immer nur in der ersten Zeile
        For Zähler = 0 To Len(zeile) - 1
            Asc_zeichen = zeile.Chars(Zähler)
            Asc_zeichen = Chr(Asc(Asc_zeichen) Xor 71)
            str_word += Asc_zeichen
        Next
    ' Einlesedatei schließen
        streamread.Close()
    ' Passwort prüfen
        If str_word = password_ein.Text Then
            If BOK.Top = cButtonsTop Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Exit Sub
            End If
        Else
            ' Falsches Passwort
            MsgBox(strFalschesPassword, , strPassword)
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

        If password_best.Text = password_neu.Text Then
            ' Das neue Passwort in die Datei schreiben
            For Zähler = 0 To Len(password_neu.Text) - 1
                Asc_zeichen = password_neu.Text.Chars(Zähler)
                Asc_zeichen = Chr(Asc(Asc_zeichen) Xor 71)
                neuesPW += Asc_zeichen
            Next
            ' Inhalt des Datenstroms in der Passwortdatei ausgeben
            streamwrite = New IO.StreamWriter(_strDateiname, False, System.Text.Encoding.Default)
            streamwrite.Write(neuesPW & vbCrLf)
            streamwrite.Close()

            MsgBox(strPasswordGeändert, , strPassword)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox(strDasNeuePasswordUndDieBestätigungStimmenNichtÜberein, , strPassword)
            Password_best.Text = ""
            Password_neu.Text = ""
        End If
  End Sub
#End Region

#End Region
End Class
