Imports System.ComponentModel
Imports System.IO

<DefaultEvent("VorSpeichere"), ToolboxBitmap(GetType(J_Verwaltung), "J_Verwaltung.bmp")> _
Public Class J_Verwaltung
    Inherits System.ComponentModel.Component

#Region " Enumartionen "

    ''' <summary>
    ''' Each mode selects the J_Objekt method that Iterieren calls for every J_Objekt it finds.
    ''' </summary>
    Public Enum enumMode
        modeSpeichereEinstellungen
        modeLadeEinstellungen
        modeMerkeAktuelleWerte
        modeSetzeGemerkteWerte
        modeSetzeStandardWerte
        modeEinstellungWurdeGeaendert
        modeSetupWurdeGeaendert
    End Enum

    ''' <summary>
    ''' Applied by ArrayList_Laden when the setup's Programmversion is below Mindestversion.
    ''' </summary>
    Public Enum enumVersionskonflikt
        Warnung
        Abbruch
        Ignorieren
    End Enum


    ''' <summary>
    ''' Objektbezogen keys translations by control path, Textbezogen by the original text.
    ''' EinSprachig writes no control lines and leaves texts unchanged.
    ''' </summary>
    Public Enum enumSprachmode
        Objektbezogen
        Textbezogen
        EinSprachig
    End Enum
#End Region
#Region " Deklarationen "
    Private enuSprachmode As enumSprachmode = enumSprachmode.EinSprachig
    Private strVersionMin As String = "1.0.0"
    Private strObjektPfad As String
    Private strDateiname As String = ""
    Private strDirectory As String = ""
    ''' <summary>
    ''' Holds "key=value" lines. After saving it holds the three header lines followed by the data,
    ''' and after loading only the data lines.
    ''' </summary>
    Private arlSpeicherListe As New ArrayList
    Private arlFormListe As New ArrayList
    Private arlFormSprachListe As New ArrayList
    ''' <summary>
    ''' Index of the entry where the next SucheInArrayList call begins. It is reset to 0 after each
    ''' load.
    ''' </summary>
    Private intPositionsMerker As Integer = 0
    Private enuversionskonflikt As enumVersionskonflikt = enumVersionskonflikt.Ignorieren
    Friend WithEvents myLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' A language file name is the language name plus "." plus this extension.
    ''' </summary>
    Const SprachExtention As String = "lng"
#End Region
#Region " Events "
    Public Event VorSpeichere(ByVal Verwaltung As J_Verwaltung)
    Public Event NachLade(ByVal Verwaltung As J_Verwaltung)
    Public Event VorLade(ByVal Verwaltung As J_Verwaltung)
    Public Event StandardKomponenteGefunden(ByVal Verwaltung As J_Verwaltung, ByVal komponente As ComponentModel.Component, ByVal mode As enumMode)
    Public Event J_KomponenteGefunden(ByVal Verwaltung As J_Verwaltung, ByVal komponente As ComponentModel.Component, ByVal mode As enumMode)
    Public Event NachVersionskonflikt(ByVal Verwaltung As J_Verwaltung, ByVal strVersionAktuell As String, ByVal strVersionMin As String, ByVal e As System.ComponentModel.CancelEventArgs)
    Public Event VorSprachdateiSchreiben(ByVal Verwaltung As J_Verwaltung, ByRef liste As System.Collections.ArrayList, ByVal e As System.ComponentModel.CancelEventArgs)
    Public Event NachSprachdateiLesen(ByVal Verwaltung As J_Verwaltung, ByRef liste As System.Collections.ArrayList, ByVal e As System.ComponentModel.CancelEventArgs)
#End Region
#Region " Eigenschaften "
    <Category("Jaeger"), Description("Dateiname mit Speicherpfad für die Speicherung als Datei."), DefaultValue("")> _
    Public Property Dateiname() As String
        Get
            Return strDateiname
        End Get
        Set(ByVal Value As String)
            strDateiname = Value
        End Set
    End Property
    <Category("Jaeger"), Description("Legt fest, wie die Sprachinformationen dieser Form gesichert werden."), DefaultValue(enumSprachmode.EinSprachig)> _
    Public Property Sprachmode() As enumSprachmode
        Get
            Return enuSprachmode
        End Get
        Set(ByVal Value As enumSprachmode)
            enuSprachmode = Value
        End Set
    End Property
    <Category("Jaeger"), Description("Legt den Pfad fest, mit dem die Dialogboxen beginnen."), DefaultValue("")> _
    Public Property InitialDirectory() As String
        Get
            Return strDirectory
        End Get
        Set(ByVal Value As String)
            strDirectory = Value
            ' A dialog shown with a file name replaces this folder with that file's own folder.
            OpenFileDialog.InitialDirectory = strDirectory
            SaveFileDialog.InitialDirectory = strDirectory
        End Set
    End Property
    <Category("Jaeger"), Description("Legt die Programmversion fest mit der ein Setup mindestens erstellt sein muss."), DefaultValue("1.0.0")> _
    Public Property Mindestversion() As String
        Get
            Return strVersionMin
        End Get
        Set(ByVal Value As String)
            Dim blnFehler As Boolean
            Dim strArray() As String
            Dim intWert As Integer
            ' A valid value has exactly three dot-separated integer parts, such as "2.10.0".
            ' Anything else shows a message and falls back to "1.0.0" instead of keeping the
            ' previous value.
            strArray = Value.Split("."c)
            If strArray.Length <> 3 Then blnFehler = True
            Try
                intWert = Integer.Parse(strArray(0))
                intWert = Integer.Parse(strArray(1))
                intWert = Integer.Parse(strArray(2))
            Catch
                blnFehler = True
            End Try
            If blnFehler Then
                MsgBox("Die Eingabe der Versionsnummen muss in folgendem Format erfolgen: ""*.*.*"" .", , "Eingabefehler")
                strVersionMin = "1.0.0"
            Else
                strVersionMin = Value
            End If
        End Set
    End Property
    <Category("Jaeger"), Description("Legt fest was im Fall eines Versionskonflikts passieren soll."), DefaultValue(enumVersionskonflikt.Ignorieren)> _
    Public Property Versionskonflikt() As enumVersionskonflikt
        Get
            Return enuversionskonflikt
        End Get
        Set(ByVal Value As enumVersionskonflikt)
            enuversionskonflikt = Value
        End Set
    End Property
#End Region
#Region " Konstruktor "
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Komponenten-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent() Aufruf hinzu.
    End Sub
#End Region
#Region " Interne Funktionen "
    ''' <summary>
    ''' Findet passende Werte in der ArrayList.
    ''' </summary>
    ''' <param name="strWert">Gefundener Wert.</param>
    ''' <param name="strName">Zu suchender Name.</param>
    ''' <param name="arlListe">Zu durchsuchende ArrayList.</param>
    ''' <param name="strStandardwert">Standardwert, der übergeben werden kann, falls kein passender Wert gefunden wird.</param>
    ''' <returns>True, wenn Wert gefunden, ansonsten false.</returns>
    Private Function SucheInArrayList(ByRef strWert As String, ByVal strName As String, ByRef arlListe As ArrayList, ByVal strStandardwert As String) As Boolean
        Dim blnFound As Boolean = False
        Dim intStart As Integer
        Dim arlString() As String

        ' The search is circular and starts where the previous hit left off. Controls read their
        ' values in the order they were written, so the wanted entry is usually the first one
        ' tried. With entries A,B,C,D,E and the marker on 3, the probe order is D,E,A,B,C.
        intStart = intPositionsMerker
        strWert = strStandardwert
        ' An empty list skips the loop, and the function returns False with strWert left at the
        ' default.
        Do While arlListe.Count > 0
            arlString = CStr(arlListe.Item(intPositionsMerker)).Split(New Char() {"="c}, 2)
            ' When a name occurs more than once, the first copy at or after the marker wins, so
            ' repeated keys are read back in the order they were saved.
            If arlString(0) = strName Then
                strWert = arlString(1)
                ' The marker moves past the hit and wraps to 0, so the following lookup starts at
                ' the next saved entry.
                intPositionsMerker = intPositionsMerker + 1
                If intPositionsMerker >= arlListe.Count Then intPositionsMerker = 0
                Return True
            Else
                intPositionsMerker = intPositionsMerker + 1
                If intPositionsMerker >= arlListe.Count Then intPositionsMerker = 0
                ' Coming back to the start index means every entry was tried once without a match.
                If intStart = intPositionsMerker Then Return False
            End If
        Loop
    End Function
    ''' <summary>
    ''' Speichert die in der ArrayList abgelegten Werte ab.
    ''' </summary>
    ''' <param name="Dateiname">Name der Datei.</param>
    ''' <param name="AnzeigenDialog">Legt fest ob das SaveFileDialog angezeigt wird.</param>
    ''' <returns>True, wenn Speichern OK.</returns>
    Private Function ArrayList_Speichern(ByVal Dateiname As String, Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Dim DatenWriter As StreamWriter
        Dim strText As String
        Dim Ergebnis As DialogResult

        ' Handlers run after the controls have been collected and before the header is inserted,
        ' so values they add with FuegeWertAn land behind the control entries.
        RaiseEvent VorSpeichere(Me)
        ' Showing the dialog needs a non-empty file name, because its folder and name seed the
        ' dialog. The chosen file also becomes the new Dateiname property.
        If AnzeigenDialog Then
            SaveFileDialog.FileName = Path.GetFileName(Dateiname)
            SaveFileDialog.InitialDirectory = Path.GetDirectoryName(Dateiname)
            Ergebnis = SaveFileDialog.ShowDialog
            If Ergebnis = DialogResult.OK Then
                Dateiname = SaveFileDialog.FileName
                strDateiname = Dateiname
            End If
            ' Cancel returns False before anything is written.
            If Ergebnis = DialogResult.Cancel Then Return False
        End If
        ' The three header lines go in front of the control values. ArrayList_Laden takes exactly
        ' the first three lines as header and reads the version from the second one, so their
        ' order and count must stay as they are.
        arlSpeicherListe.Insert(0, "Programmname=" & Application.ProductName)
        arlSpeicherListe.Insert(1, "Programmversion=" & Application.ProductVersion)
        arlSpeicherListe.Insert(2, "Mindestversion=" & Mindestversion)
        ' The file is overwritten, not appended, and written in the system ANSI code page.
        ' ArrayList_Laden reads it with the same Encoding.Default, so both sides must change
        ' together.
        DatenWriter = New StreamWriter(Dateiname, False, System.Text.Encoding.Default)
        For Each strText In arlSpeicherListe
            DatenWriter.WriteLine(strText)
        Next
        DatenWriter.Close()
        Return True
    End Function
    ''' <summary>
    ''' Lädt die Werte aus der Datei in die ArrayList.
    ''' </summary>
    ''' <param name="Dateiname">Name der Datei.</param>
    ''' <param name="AnzeigenDialog">Legt fest ob das OpenFileDialog angezeigt wird.</param>
    ''' <returns>True bei erfolgreichem Laden, ansonsten false.</returns>
    Private Function ArrayList_Laden(ByVal Dateiname As String, Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Dim DatenReader As StreamReader
        Dim arlKopf As New ArrayList
        Dim Ergebnis As DialogResult
        Dim arlString() As String
        Dim e As New ComponentModel.CancelEventArgs

        If AnzeigenDialog Then
            OpenFileDialog.FileName = Path.GetFileName(Dateiname)
            OpenFileDialog.InitialDirectory = Path.GetDirectoryName(Dateiname)
            Ergebnis = OpenFileDialog.ShowDialog
            If Ergebnis = DialogResult.OK Then
                Dateiname = OpenFileDialog.FileName
                strDateiname = Dateiname
            End If
            If Ergebnis = DialogResult.Cancel Then Return False
        End If
        DatenReader = New StreamReader(Dateiname, System.Text.Encoding.Default)
        ' Only the first three lines are the header. Everything after them becomes the searchable
        ' data list.
        Do While DatenReader.Peek() > -1 And arlKopf.Count < 3
            arlKopf.Add(DatenReader.ReadLine())
        Loop
        ' The second header line has the form "Programmversion=x.y.z", so index 1 after splitting
        ' on "=" is the version. A file with fewer than two lines, or a version line without "=",
        ' throws here, and the public callers catch that and return False.
        arlString = CStr(arlKopf.Item(1)).Split("="c)
        ' NachVersionskonflikt fires on every conflict, before the Versionskonflikt setting is
        ' applied. Setting e.Cancel in a handler stops the load quietly, without the message boxes
        ' below.
        If IstVersionKonflikt(arlString(1), Mindestversion) Then RaiseEvent NachVersionskonflikt(Me, arlString(1), Mindestversion, e)
        If e.Cancel Then
            DatenReader.Close()
            Return False
        Else
            ' Abbruch refuses the file with a message, Warnung lets the user choose, and
            ' Ignorieren loads without asking.
            If Versionskonflikt = enumVersionskonflikt.Abbruch Then
                If IstVersionKonflikt(arlString(1), Mindestversion) Then
                    MsgBox("Das gewählte Setup ist mit einer zu alten Version der Software erstellt worden. Der Ladevorgang wird abgebrochen." & vbCrLf & _
                           "Setupversion : " & arlString(1) & vbCrLf & _
                           "Mindestversion : " & Mindestversion)
                    DatenReader.Close()
                    Return False
                End If
            End If
            If Versionskonflikt = enumVersionskonflikt.Warnung Then
                If IstVersionKonflikt(arlString(1), Mindestversion) Then
                    If MsgBox("Das gewählte Setup ist mit einer zu alten Version der Software erstellt worden. Soll das Setup trotzdem geladen werden?" & vbCrLf & _
                              "Setupversion : " & arlString(1) & vbCrLf & _
                              "Mindestversion : " & Mindestversion, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        DatenReader.Close()
                        Return False
                    End If
                End If
            End If
            ' The old data is dropped only after the version checks pass, so a refused file leaves
            ' the previous values in place.
            arlSpeicherListe.Clear()
            Do While DatenReader.Peek() > -1
                arlSpeicherListe.Add(DatenReader.ReadLine())
            Loop
            DatenReader.Close()
            ' The search marker restarts at the first data line of the new file.
            intPositionsMerker = 0
            ' VorLade runs with the new data loaded but before any control reads it, so handlers
            ' can read user values first.
            RaiseEvent VorLade(Me)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Vergleicht die Versionsnummer der Setupdatei und der Software auf Konflikt.
    ''' </summary>
    ''' <param name="strSetupversion">Versionsnummer des Setups.</param>
    ''' <param name="strMindestversion">Versionsnummer der Software.</param>
    ''' <returns>True wenn Konflikt, ansonsten false.</returns>
    Private Function IstVersionKonflikt(ByVal strSetupversion As String, ByVal strMindestversion As String) As Boolean
        Dim arlSetup() As String
        Dim arlSoftware() As String
        arlSetup = strSetupversion.Split("."c)
        arlSoftware = strMindestversion.Split("."c)
        Try
            ' Later checks override earlier ones. The major part decides when it differs, then the
            ' minor part, then the patch part. Example: setup "1.2.5" against minimum "1.3.0" is a
            ' conflict because 2 is below 3, even though 5 is above 0.
            If Val(arlSetup(2)) < Val(arlSoftware(2)) Then IstVersionKonflikt = True
            If Val(arlSetup(1)) < Val(arlSoftware(1)) Then IstVersionKonflikt = True
            If Val(arlSetup(1)) > Val(arlSoftware(1)) Then IstVersionKonflikt = False
            If Val(arlSetup(0)) < Val(arlSoftware(0)) Then IstVersionKonflikt = True
            If Val(arlSetup(0)) > Val(arlSoftware(0)) Then IstVersionKonflikt = False
        Catch
            ' A version with fewer than three parts fails the index access and counts as no
            ' conflict.
            IstVersionKonflikt = False
        End Try
    End Function
    ''' <summary>
    ''' Diese Funktion iteriert über alle Komponenten eines Containers und schickt bei einem J_Objekt die im parameter
    ''' Mode festgelegte Meldung.
    ''' </summary>
    ''' <param name="ControlListe">Enthält den Container, der iteriert werden soll.</param>
    ''' <param name="Mode">Enthält die Funktion, die dem J_Objekt übergeben werden soll.</param>
    ''' <param name="Speichername">Wird für die Sprachabhängigkeit gebraucht.</param>
    ''' <returns>True falls eine gewisse Funktion erfüllt wird (z.B. "EinstellungWurdeGeaendert = true").</returns>
    Private Function Iterieren(ByVal ControlListe As System.Windows.Forms.Control, ByVal Mode As enumMode, Optional ByVal Speichername As String = "") As Boolean
        Dim Ctrl As System.Windows.Forms.Control

        For Each Ctrl In ControlListe.Controls
            ' strObjektPfad is the key prefix that J_Objekt methods use through FuegeWertAnInt and
            ' LeseWertAusInt. It is overwritten for every control, so those calls only hit the
            ' right key while this loop is handling that control. Example: J_Objekt "Txt1" in
            ' "Panel1" on "Form1" gets "J_Objekt\Form1\Panel1\Txt1".
            strObjektPfad = "Standard_Objekt" & "\" & Speichername & "\" & Ctrl.Name
            If TypeOf Ctrl Is J_Objekt Then
                strObjektPfad = "J_Objekt" & "\" & Speichername & "\" & Ctrl.Name
                RaiseEvent J_KomponenteGefunden(Me, Ctrl, Mode)
                Select Case Mode
                    Case enumMode.modeSetzeGemerkteWerte
                        CType(Ctrl, J_Objekt).SetzeGemerkteWerte()
                    Case enumMode.modeEinstellungWurdeGeaendert
                        ' Only the two check modes stop the walk early. All other modes visit
                        ' every control, and the function ends with its default False.
                        If CType(Ctrl, J_Objekt).EinstellungWurdeGeaendert Then Return True
                    Case enumMode.modeSetupWurdeGeaendert
                        If CType(Ctrl, J_Objekt).SetupWurdeGeaendert(Me) Then Return True
                    Case enumMode.modeSetzeStandardWerte
                        CType(Ctrl, J_Objekt).SetzeStandardWerte()
                    Case enumMode.modeMerkeAktuelleWerte
                        CType(Ctrl, J_Objekt).MerkeAktuelleWerte()
                    Case enumMode.modeSpeichereEinstellungen
                        CType(Ctrl, J_Objekt).SpeichereEinstellungen(Me)
                    Case enumMode.modeLadeEinstellungen
                        CType(Ctrl, J_Objekt).LadeEinstellungen(Me)
                End Select
            Else
                RaiseEvent StandardKomponenteGefunden(Me, Ctrl, Mode)
            End If
            'Rekursiver Aufruf
            If Ctrl.Controls.Count > 0 Then
                ' Children of every control are walked after the control itself, including
                ' children of a J_Objekt. A True from a nested level ends the whole walk.
                If Iterieren(Ctrl, Mode, Speichername & "\" & Ctrl.Name) Then Return True
            End If
        Next Ctrl
    End Function
#End Region
#Region " Externe Funktionen "
    ''' <summary>
    ''' Mit dieser Funktion wird der komplette Inhalt einer Form gespeichert.
    ''' </summary>
    ''' <param name="Form">Enthält die Adresse der Form, deren Inhalt gespeichert werden soll.</param>
    ''' <param name="Dateiname">Enthält (wenn notwendig) den Dateinamen in den die Form gespeichert werden soll.</param>
    ''' <param name="AnzeigenDialog">Bestimmt ob immer der Standarddialog zum Speichern angezeigt werden soll
    ''' (SaveFileDialogbox). True benötigt im Parameter Dateiname einen Wert.</param>
    ''' <returns>True bei Fehlerfreier Ausführung, sonst False (z.B. Datei kann nicht gefunden werden).</returns>
    Public Function SpeichereEinstellungen(ByRef Form As System.Windows.Forms.Form, Optional ByVal Dateiname As String = "", Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Try
            ' An empty argument falls back to the Dateiname property.
            If Dateiname = "" Then Dateiname = strDateiname
            ' The list is cleared before collecting, so values added with FuegeWertAn before this
            ' call are lost. Add them from a VorSpeichere handler instead.
            arlSpeicherListe.Clear()
            Iterieren(Form, enumMode.modeSpeichereEinstellungen, Form.Name)
            ' A cancelled dialog makes ArrayList_Speichern return False, and this function then
            ' ends with its default False.
            If ArrayList_Speichern(Dateiname, AnzeigenDialog) Then Return True
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird der komplette Inhalt mehrerer Forms gespeichert.
    ''' </summary>
    ''' <param name="Forms">Enthält das Form-Array, dessen Inhalt gespeichert werden soll.</param>
    ''' <param name="Dateiname">Enthält (wenn notwendig) den Dateinamen in den die Form gespeichert werden soll.</param>
    ''' <param name="AnzeigenDialog">Bestimmt ob immer der Standarddialog zum Speichern angezeigt werden soll
    ''' (SaveFileDialogbox). True benötigt im Parameter Dateiname einen Wert.</param>
    ''' <returns>True bei Fehlerfreier Ausführung, sonst False (z.B. Datei kann nicht gefunden werden).</returns>
    Public Function SpeichereEinstellungen(ByRef Forms() As Form, Optional ByVal Dateiname As String = "", Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Dim Frm As Form

        Try
            If Dateiname = "" Then Dateiname = strDateiname
            arlSpeicherListe.Clear()
            For Each Frm In Forms
                If Not Frm Is Nothing Then Iterieren(Frm, enumMode.modeSpeichereEinstellungen, Frm.Name)
            Next
            If ArrayList_Speichern(Dateiname, AnzeigenDialog) Then Return True
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird der komplette Inhalt mehrerer Forms gespeichert.
    ''' </summary>
    ''' <param name="Forms">Enthält die ArrayList, dessen Inhalt gespeichert werden soll.</param>
    ''' <param name="Dateiname">Enthält (wenn notwendig) den Dateinamen in den die Form gespeichert werden soll.</param>
    ''' <param name="AnzeigenDialog">Bestimmt ob immer der Standarddialog zum Speichern angezeigt werden soll
    ''' (SaveFileDialogbox). True benötigt im Parameter Dateiname einen Wert.</param>
    ''' <returns>True bei Fehlerfreier Ausführung, sonst False (z.B. Datei kann nicht gefunden werden).</returns>
    Public Function SpeichereEinstellungen(ByRef Forms As ArrayList, Optional ByVal Dateiname As String = "", Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Dim Frm As Form

        Try
            If Dateiname = "" Then Dateiname = strDateiname
            arlSpeicherListe.Clear()
            ' Every entry must be a non-Nothing Form. Anything else throws inside the loop, is
            ' passed to Fehler_ausgeben, and the function returns False without writing the file.
            For Each Frm In Forms
                Iterieren(Frm, enumMode.modeSpeichereEinstellungen, Frm.Name)
            Next
            If ArrayList_Speichern(Dateiname, AnzeigenDialog) Then Return True
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird der komplette Inhalt mehrerer Forms gespeichert.
    ''' </summary>
    ''' <param name="Dateiname">Enthält (wenn notwendig) den Dateinamen in den die Form gespeichert werden soll.</param>
    ''' <param name="AnzeigenDialog">Bestimmt ob immer der Standarddialog zum Speichern angezeigt werden soll
    ''' (SaveFileDialogbox). True benötigt im Parameter Dateiname einen Wert.</param>
    ''' <returns>True bei Fehlerfreier Ausführung, sonst False (z.B. Datei kann nicht gefunden werden).</returns>
    Public Function SpeichereEinstellungen(Optional ByVal Dateiname As String = "", Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Dim Frm As Form

        Try
            If Dateiname = "" Then Dateiname = strDateiname
            arlSpeicherListe.Clear()
            ' Walks the forms registered with FuegeFormHinzu, in the order they were added.
            For Each Frm In arlFormListe
                Iterieren(Frm, enumMode.modeSpeichereEinstellungen, Frm.Name)
            Next
            If ArrayList_Speichern(Dateiname, AnzeigenDialog) Then Return True
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird der komplette Inhalt einer Form geladen.
    ''' </summary>
    ''' <param name="Form">Enthält die Adresse der Form, deren Inhalt geladen werden soll.</param>
    ''' <param name="Dateiname">Enthält (wenn notwendig) den Dateinamen in den die Form geladen werden soll.</param>
    ''' <param name="AnzeigenDialog">Bestimmt ob immer der Standarddialog zum Laden angezeigt werden soll
    ''' (SaveFileDialogbox). True benötigt im Parameter Dateiname einen Wert.</param>
    ''' <returns>True bei Fehlerfreier Ausführung, sonst False (z.B. Datei kann nicht gefunden werden).</returns>
    Public Function LadeEinstellungen(ByRef Form As System.Windows.Forms.Form, Optional ByVal Dateiname As String = "", Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Try
            If Dateiname = "" Then Dateiname = strDateiname
            ' A refused or cancelled load returns False without touching any control.
            If Not ArrayList_Laden(Dateiname, AnzeigenDialog) Then Exit Function
            Iterieren(Form, enumMode.modeLadeEinstellungen, Form.Name)
            ' NachLade fires only after every form has received its values.
            RaiseEvent NachLade(Me)
            Return True
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird der komplette Inhalt mehrerer Forms geladen.
    ''' </summary>
    ''' <param name="Forms">Enthält das Form Array, dessen Inhalt geladen werden soll.</param>
    ''' <param name="Dateiname">Enthält (wenn notwendig) den Dateinamen in den die Form geladen werden soll.</param>
    ''' <param name="AnzeigenDialog">Bestimmt ob immer der Standarddialog zum Laden angezeigt werden soll
    ''' (SaveFileDialogbox). True benötigt im Parameter Dateiname einen Wert.</param>
    ''' <returns>True bei Fehlerfreier Ausführung, sonst False (z.B. Datei kann nicht gefunden werden).</returns>
    Public Function LadeEinstellungen(ByRef Forms() As Form, Optional ByVal Dateiname As String = "", Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Dim Frm As Form

        Try
            If Dateiname = "" Then Dateiname = strDateiname
            If Not ArrayList_Laden(Dateiname, AnzeigenDialog) Then Exit Function
            For Each Frm In Forms
                If Not Frm Is Nothing Then Iterieren(Frm, enumMode.modeLadeEinstellungen, Frm.Name)
            Next
            RaiseEvent NachLade(Me)
            Return True
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird der komplette Inhalt mehrerer Forms geladen.
    ''' </summary>
    ''' <param name="Forms">Enthält die ArrayList, dessen Inhalt geladen werden soll.</param>
    ''' <param name="Dateiname">Enthält (wenn notwendig) den Dateinamen in den die Form geladen werden soll.</param>
    ''' <param name="AnzeigenDialog">Bestimmt ob immer der Standarddialog zum Laden angezeigt werden soll
    ''' (SaveFileDialogbox). True benötigt im Parameter Dateiname einen Wert.</param>
    ''' <returns>True bei Fehlerfreier Ausführung, sonst False (z.B. Datei kann nicht gefunden werden).</returns>
    Public Function LadeEinstellungen(ByRef Forms As ArrayList, Optional ByVal Dateiname As String = "", Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Dim Frm As Form

        Try
            If Dateiname = "" Then Dateiname = strDateiname
            If Not ArrayList_Laden(Dateiname, AnzeigenDialog) Then Exit Function
            ' As with saving, every entry must be a non-Nothing Form, or the load is reported
            ' through Fehler_ausgeben and returns False.
            For Each Frm In Forms
                Iterieren(Frm, enumMode.modeLadeEinstellungen, Frm.Name)
            Next
            RaiseEvent NachLade(Me)
            Return True
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird der komplette Inhalt mehrerer Forms geladen.
    ''' </summary>
    ''' <param name="Dateiname">Enthält (wenn notwendig) den Dateinamen in den die Form geladen werden soll.</param>
    ''' <param name="AnzeigenDialog">Bestimmt ob immer der Standarddialog zum Laden angezeigt werden soll
    ''' (SaveFileDialogbox). True benötigt im Parameter Dateiname einen Wert.</param>
    ''' <returns>True bei Fehlerfreier Ausführung, sonst False (z.B. Datei kann nicht gefunden werden).</returns>
    Public Function LadeEinstellungen(Optional ByVal Dateiname As String = "", Optional ByVal AnzeigenDialog As Boolean = False) As Boolean
        Dim Frm As Form

        Try
            If Dateiname = "" Then Dateiname = strDateiname
            If Not ArrayList_Laden(Dateiname, AnzeigenDialog) Then Exit Function
            For Each Frm In arlFormListe
                Iterieren(Frm, enumMode.modeLadeEinstellungen, Frm.Name)
            Next
            RaiseEvent NachLade(Me)
            Return True
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion werden alle Daten der J_Objekt-Elemente einer Form zur Wiederherstellung zwischengespeichert.
    ''' </summary>
    ''' <param name="Form">Enthält die Adresse der Form, deren Inhalt überprüft werden soll.</param>
    Public Sub MerkeAktuelleWerte(ByRef Form As System.Windows.Forms.Form)
        Try
            Iterieren(Form, enumMode.modeMerkeAktuelleWerte)
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mit dieser Funktion werden alle Daten der J_Objekt-Elemente der Formen zur Wiederherstellung zwischengespeichert.
    ''' </summary>
    ''' <param name="Forms">Enthält das Form-Array, deren Inhalt überprüft werden soll.</param>
    Public Sub MerkeAktuelleWerte(ByRef Forms() As Form)
        Dim Frm As Form

        Try
            For Each Frm In Forms
                If Not Frm Is Nothing Then Iterieren(Frm, enumMode.modeMerkeAktuelleWerte)
            Next
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mit dieser Funktion werden alle Daten der J_Objekt-Elemente der Formen zur Wiederherstellung zwischengespeichert.
    ''' </summary>
    ''' <param name="Forms">Enthält die ArrayList, deren Inhalt überprüft werden soll.</param>
    Public Sub MerkeAktuelleWerte(ByRef Forms As ArrayList)
        Dim Frm As Form

        Try
            For Each Frm In Forms
                Iterieren(Frm, enumMode.modeMerkeAktuelleWerte)
            Next
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mit dieser Funktion werden alle Daten der J_Objekt-Elemente der Formen zur Wiederherstellung zwischengespeichert.
    ''' </summary>
    Public Sub MerkeAktuelleWerte()
        Dim Frm As Form

        Try
            For Each Frm In arlFormListe
                Iterieren(Frm, enumMode.modeMerkeAktuelleWerte)
            Next
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mit dieser Funktion wird jedes J_Objekt-Element einer Form auf ihren gemerkten Wert überprüft.
    ''' </summary>
    ''' <param name="Form">Enthält die Adresse der Form, deren Inhalt überprüft werden soll.</param>
    ''' <returns>True wenn Einstellung geändert, sonst False.</returns>
    Public Function EinstellungWurdeGeaendert(ByRef Form As System.Windows.Forms.Form) As Boolean
        Try
            Return Iterieren(Form, enumMode.modeEinstellungWurdeGeaendert)
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird jedes J_Objekt-Element einer Form auf ihren gemerkten Wert überprüft.
    ''' </summary>
    ''' <param name="Forms">Enthält das Form-Array, deren Inhalt überprüft werden soll.</param>
    ''' <returns>True wenn eine der Einstellungen geändert wurde, sonst False.</returns>
    Public Function EinstellungWurdeGeaendert(ByRef Forms() As Form) As Boolean
        Dim Frm As Form

        Try
            For Each Frm In Forms
                If Not Frm Is Nothing Then
                    If Iterieren(Frm, enumMode.modeEinstellungWurdeGeaendert) Then Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird jedes J_Objekt-Element der Formen auf ihren gemerkten Wert überprüft.
    ''' </summary>
    ''' <param name="Forms">Enthält die ArrayList deren Inhalt überprüft werden soll.</param>
    ''' <returns>True wenn eine der Einstellungen geändert wurde, sonst False.</returns>
    Public Function EinstellungWurdeGeaendert(ByRef Forms As ArrayList) As Boolean
        Dim Frm As Form

        Try
            For Each Frm In Forms
                If Iterieren(Frm, enumMode.modeEinstellungWurdeGeaendert) Then Return True
            Next
            Return False
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird jedes J_Objekt-Element der Formen auf ihren gemerkten Wert überprüft.
    ''' </summary>
    ''' <returns>True wenn eine der Einstellungen geändert wurde, sonst False.</returns>
    Public Function EinstellungWurdeGeaendert() As Boolean
        Dim Frm As Form

        Try
            For Each Frm In arlFormListe
                If Iterieren(Frm, enumMode.modeEinstellungWurdeGeaendert) Then Return True
            Next
            Return False
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Function
    ''' <summary>
    ''' Alle Einstellungen aller J_objekte einer Form werden auf ihren Standardwert zurückgesetzt.
    ''' </summary>
    ''' <param name="Form">Enthält die Adresse der Form, deren Inhalt überprüft werden soll.</param>
    Public Sub SetzeStandardWerte(ByRef Form As System.Windows.Forms.Form)
        Try
            Iterieren(Form, enumMode.modeSetzeStandardWerte)
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Alle Einstellungen aller J_objekte mehrerer Form werden auf ihren Standardwert zurückgesetzt.
    ''' </summary>
    ''' <param name="Forms">Enthält das Form-Array, dessen Inhalt überprüft werden soll.</param>
    Public Sub SetzeStandardWerte(ByRef Forms() As Form)
        Dim Frm As Form

        Try
            For Each Frm In Forms
                If Not Frm Is Nothing Then Iterieren(Frm, enumMode.modeSetzeStandardWerte)
            Next
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Alle Einstellungen aller J_objekte mehrerer Formen werden auf ihren Standardwert zurückgesetzt.
    ''' </summary>
    ''' <param name="Forms">Enthält die ArrayList, dessen Inhalt überprüft werden soll.</param>
    Public Sub SetzeStandardWerte(ByRef Forms As ArrayList)
        Dim Frm As Form

        Try
            For Each Frm In Forms
                Iterieren(Frm, enumMode.modeSetzeStandardWerte)
            Next
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Alle Einstellungen aller J_objekte mehrerer Formen werden auf ihren Standardwert zurückgesetzt.
    ''' </summary>
    Public Sub SetzeStandardWerte()
        Dim Frm As Form

        Try
            For Each Frm In arlFormListe
                Iterieren(Frm, enumMode.modeSetzeStandardWerte)
            Next
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mit dieser Funktion werden alle Daten der J_Objekt-Elemente einer Form wieder in den Ausgangszustand zurückgesetzt.
    ''' </summary>
    ''' <param name="Form">Enthält die Adresse der Form, deren Inhalt überprüft werden soll.</param>
    Public Sub SetzeGemerkteWerte(ByRef Form As System.Windows.Forms.Form)
        Try
            Iterieren(Form, enumMode.modeSetzeGemerkteWerte)
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mit dieser Funktion werden alle Daten der J_Objekt-Elemente der Formen wieder in den Ausgangszustand zurückgesetzt.
    ''' </summary>
    ''' <param name="Forms">Enthält das Form-Array, deren Inhalt überprüft werden soll.</param>
    Public Sub SetzeGemerkteWerte(ByRef Forms() As Form)
        Dim Frm As Form

        Try
            For Each Frm In Forms
                If Not Frm Is Nothing Then Iterieren(Frm, enumMode.modeSetzeGemerkteWerte)
            Next
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mit dieser Funktion werden alle Daten der J_Objekt-Elemente der Formen wieder in den Ausgangszustand zurückgesetzt.
    ''' </summary>
    ''' <param name="Forms">Enthält die ArrayList, deren Inhalt überprüft werden soll.</param>
    Public Sub SetzeGemerkteWerte(ByRef Forms As ArrayList)
        Dim Frm As Form

        Try
            For Each Frm In Forms
                Iterieren(Frm, enumMode.modeSetzeGemerkteWerte)
            Next
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mit dieser Funktion werden alle Daten der J_Objekt-Elemente der Formen wieder in den Ausgangszustand zurückgesetzt.
    ''' </summary>
    Public Sub SetzeGemerkteWerte()
        Dim Frm As Form

        Try
            For Each Frm In arlFormListe
                Iterieren(Frm, enumMode.modeSetzeGemerkteWerte)
            Next
        Catch ex As Exception
            Call Fehler_ausgeben(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Mit dieser Funktion wird jedes J_Objekt-Element einer Form auf ihren Versionswert überprüft.
    ''' </summary>
    ''' <param name="Form">Enthält die Adresse der Form, deren Inhalt überprüft werden soll.</param>
    ''' <returns>True wenn Setup geändert, sonst False.</returns>
    Public Function SetupWurdeGeaendert(ByRef Form As System.Windows.Forms.Form) As Boolean
        If Iterieren(Form, enumMode.modeSetupWurdeGeaendert, Form.Name) Then Return True
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird jedes J_Objekt-Element einer Form auf ihren Versionswert überprüft.
    ''' </summary>
    ''' <param name="Forms">Enthält das Form-Array, dessen Inhalt überprüft werden soll.</param>
    ''' <returns>True wenn eine der Einstellungen geändert wurde, sonst False.</returns>
    Public Function SetupWurdeGeaendert(ByRef Forms() As Form) As Boolean
        Dim Frm As Form

        For Each Frm In Forms
            If Not Frm Is Nothing Then
                If Iterieren(Frm, enumMode.modeSetupWurdeGeaendert, Frm.Name) Then Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird jedes J_Objekt-Element einer Form auf ihren Versionswert überprüft.
    ''' </summary>
    ''' <param name="Forms">Enthält die ArrayList, dessen Inhalt überprüft werden soll.</param>
    ''' <returns>True wenn eine der Einstellungen geändert wurde, sonst False.</returns>
    Public Function SetupWurdeGeaendert(ByRef Forms As ArrayList) As Boolean
        Dim Frm As Form

        For Each Frm In Forms
            If Iterieren(Frm, enumMode.modeSetupWurdeGeaendert, Frm.Name) Then Return True
        Next
    End Function
    ''' <summary>
    ''' Mit dieser Funktion wird jedes J_Objekt-Element einer Form auf ihren Versionswert überprüft.
    ''' </summary>
    ''' <returns>True wenn eine der Einstellungen geändert wurde, sonst False.</returns>
    Public Function SetupWurdeGeaendert() As Boolean
        Dim Frm As Form

        For Each Frm In arlFormListe
            If Iterieren(Frm, enumMode.modeSetupWurdeGeaendert, Frm.Name) Then Return True
        Next
    End Function
    ''' <summary>
    ''' Fügt dem Speicher einen neuen Namen und Wert als String hinzu.
    ''' </summary>
    ''' <param name="strName">Eindeutige Zeichenfolge zur Identifizierung des Wertes beim Lesen.</param>
    ''' <param name="wert">Hinzuzufügender Wert.</param>
    ''' <param name="blnIstObjekt">Gibt ob es sich um ein J_Objekt handelt.</param>
    ''' <returns>True wenn kein Fehler auftrat, sonst false.</returns>
    Public Function FuegeWertAn(ByVal strName As String, ByVal wert As String, Optional ByVal blnIstObjekt As Boolean = False) As Boolean
        ' Sonderzeichen rejects a name that contains "=". In that case nothing is stored and
        ' the function returns False.
        If Sonderzeichen(strName) Then Exit Function

        If blnIstObjekt = True Then
            ' With blnIstObjekt the key uses the current strObjektPfad, which is set only while
            ' Iterieren visits a control. Example: name "Breite" on Txt1 gives the key
            ' "J_Objekt\Form1\Panel1\Txt1\Breite".
            arlSpeicherListe.Add(strObjektPfad & "\" & strName & "=" & wert)
            Return True
        Else
            ' User values live under the "Benutervariable\" prefix. The LeseWertAus overloads
            ' build the same prefix, so the spelling has to match on both sides.
            arlSpeicherListe.Add("Benutervariable\" & strName & "=" & wert)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Fügt dem Speicher einen neuen Namen und Wert als Boolean hinzu.
    ''' </summary>
    ''' <param name="strName">Eindeutige Zeichenfolge zur Identifizierung des Wertes beim Lesen.</param>
    ''' <param name="wert">Hinzuzufügender Wert.</param>
    ''' <param name="blnIstObjekt">Gibt ob es sich um ein J_Objekt handelt.</param>
    ''' <returns>True wenn kein Fehler auftrat, sonst false.</returns>
    Public Function FuegeWertAn(ByVal strName As String, ByVal wert As Boolean, Optional ByVal blnIstObjekt As Boolean = False) As Boolean
        If Sonderzeichen(strName) Then Exit Function
        If blnIstObjekt = True Then
            arlSpeicherListe.Add(strObjektPfad & "\" & strName & "=" & wert.ToString)
            Return True
        Else
            arlSpeicherListe.Add("Benutervariable\" & strName & "=" & wert.ToString)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Fügt dem Speicher einen neuen Namen und Wert als Double hinzu.
    ''' </summary>
    ''' <param name="strName">Eindeutige Zeichenfolge zur Identifizierung des Wertes beim Lesen.</param>
    ''' <param name="wert">Hinzuzufügender Wert.</param>
    ''' <param name="blnIstObjekt">Gibt ob es sich um ein J_Objekt handelt.</param>
    ''' <returns>True wenn kein Fehler auftrat, sonst false.</returns>
    Public Function FuegeWertAn(ByVal strName As String, ByVal wert As Double, Optional ByVal blnIstObjekt As Boolean = False) As Boolean
        If Sonderzeichen(strName) Then Exit Function
        If blnIstObjekt = True Then
            ' Double.ToString uses the current culture, so the decimal separator in the file
            ' depends on the culture at save time.
            arlSpeicherListe.Add(strObjektPfad & "\" & strName & "=" & wert.ToString)
            Return True
        Else
            arlSpeicherListe.Add("Benutervariable\" & strName & "=" & wert.ToString)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Fügt dem Speicher einen neuen Namen und Wert als Integer hinzu.
    ''' </summary>
    ''' <param name="strName">Eindeutige Zeichenfolge zur Identifizierung des Wertes beim Lesen.</param>
    ''' <param name="wert">Hinzuzufügender Wert.</param>
    ''' <param name="blnIstObjekt">Gibt ob es sich um ein J_Objekt handelt.</param>
    ''' <returns>True wenn kein Fehler auftrat, sonst false.</returns>
    Public Function FuegeWertAn(ByVal strName As String, ByVal wert As Integer, Optional ByVal blnIstObjekt As Boolean = False) As Boolean
        If Sonderzeichen(strName) Then Exit Function
        If blnIstObjekt = True Then
            arlSpeicherListe.Add(strObjektPfad & "\" & strName & "=" & wert.ToString)
            Return True
        Else
            arlSpeicherListe.Add("Benutervariable\" & strName & "=" & wert.ToString)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Fügt dem Speicher einen neuen Wert als String hinzu.
    ''' </summary>
    ''' <param name="wert">Hinzuzufügender Wert.</param>
    ''' <param name="strPfaderweiterung">Gibt an ob nach dem Namen des Objektes noch ein zusätztlicher Wert erfasst werden soll.</param>
    Friend Function FuegeWertAnInt(ByVal wert As String, Optional ByVal strPfaderweiterung As String = "") As Boolean
        ' Without an extension the key is the object path itself. With "Farbe" it becomes the
        ' object path plus "\Farbe". The function returns its default False.
        If strPfaderweiterung <> "" Then strPfaderweiterung = "\" & strPfaderweiterung
        arlSpeicherListe.Add(strObjektPfad & strPfaderweiterung & "=" & wert)
    End Function
    ''' <summary>
    ''' Fügt dem Speicher einen neuen Wert als Boolean hinzu.
    ''' </summary>
    ''' <param name="wert">Hinzuzufügender Wert.</param>
    ''' <param name="strPfaderweiterung">Gibt an ob nach dem Namen des Objektes noch ein zusätztlicher Wert erfasst werden soll.</param>
    Friend Function FuegeWertAnInt(ByVal wert As Boolean, Optional ByVal strPfaderweiterung As String = "") As Boolean
        If strPfaderweiterung <> "" Then strPfaderweiterung = "\" & strPfaderweiterung
        arlSpeicherListe.Add(strObjektPfad & strPfaderweiterung & "=" & wert.ToString)
    End Function
    ''' <summary>
    ''' Fügt dem Speicher einen neuen Wert als Double hinzu.
    ''' </summary>
    ''' <param name="wert">Hinzuzufügender Wert.</param>
    ''' <param name="strPfaderweiterung">Gibt an ob nach dem Namen des Objektes noch ein zusätztlicher Wert erfasst werden soll.</param>
    Friend Function FuegeWertAnInt(ByVal wert As Double, Optional ByVal strPfaderweiterung As String = "") As Boolean
        If strPfaderweiterung <> "" Then strPfaderweiterung = "\" & strPfaderweiterung
        arlSpeicherListe.Add(strObjektPfad & strPfaderweiterung & "=" & wert.ToString)
    End Function
    ''' <summary>
    ''' Fügt dem Speicher einen neuen Wert als Integer hinzu.
    ''' </summary>
    ''' <param name="wert">Hinzuzufügender Wert.</param>
    ''' <param name="strPfaderweiterung">Gibt an ob nach dem Namen des Objektes noch ein zusätztlicher Wert erfasst werden soll.</param>
    Friend Function FuegeWertAnInt(ByVal wert As Integer, Optional ByVal strPfaderweiterung As String = "") As Boolean
        If strPfaderweiterung <> "" Then strPfaderweiterung = "\" & strPfaderweiterung
        arlSpeicherListe.Add(strObjektPfad & strPfaderweiterung & "=" & wert.ToString)
    End Function
    ''' <summary>
    ''' Liest einen Wert als String aus dem Array.
    ''' </summary>
    ''' <param name="Wert">Gefundener Wert.</param>
    ''' <param name="strStandardWert">Standardwert der in "Wert" geschrieben wird, falls nichts gefunden wird.</param>
    ''' <param name="strPfaderweiterung">Gibt an ob nach dem Namen des Objektes noch ein zusätztlicher Wert erfasst werden soll.</param>
    ''' <returns>True wenn kein Fehler auftrat, sonst false.</returns>
    Friend Function LeseWertAusInt(ByRef Wert As String, ByVal strStandardWert As String, Optional ByVal strPfaderweiterung As String = "") As Boolean
        If strPfaderweiterung <> "" Then strPfaderweiterung = "\" & strPfaderweiterung
        Return SucheInArrayList(Wert, strObjektPfad & strPfaderweiterung, arlSpeicherListe, strStandardWert)
    End Function
    ''' <summary>
    ''' Liest einen Wert als Boolean aus dem Array.
    ''' </summary>
    ''' <param name="Wert">Gefundener Wert.</param>
    ''' <param name="strStandardWert">Standardwert der in "Wert" geschrieben wird, falls nichts gefunden wird.</param>
    ''' <param name="strPfaderweiterung">Gibt an ob nach dem Namen des Objektes noch ein zusätztlicher Wert erfasst werden soll.</param>
    ''' <returns>True wenn kein Fehler auftrat, sonst false.</returns>
    Friend Function LeseWertAusInt(ByRef Wert As Boolean, ByVal strStandardWert As String, Optional ByVal strPfaderweiterung As String = "") As Boolean
        Dim strWert As String = ""
        If strPfaderweiterung <> "" Then strPfaderweiterung = "\" & strPfaderweiterung
        If SucheInArrayList(strWert, strObjektPfad & strPfaderweiterung, arlSpeicherListe, strStandardWert) Then
            ' The default string is converted too when nothing is found, so strStandardWert must
            ' be convertible by CBool. An empty default throws.
            Wert = CBool(strWert)
            Return True
        Else
            Wert = CBool(strWert)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Liest einen Wert als Integer aus dem Array.
    ''' </summary>
    ''' <param name="Wert">Gefundener Wert.</param>
    ''' <param name="strStandardWert">Standardwert der in "Wert" geschrieben wird, falls nichts gefunden wird.</param>
    ''' <param name="strPfaderweiterung">Gibt an ob nach dem Namen des Objektes noch ein zusätztlicher Wert erfasst werden soll.</param>
    ''' <returns>True wenn kein Fehler auftrat, sonst false.</returns>
    Friend Function LeseWertAusInt(ByRef Wert As Integer, ByVal strStandardWert As String, Optional ByVal strPfaderweiterung As String = "") As Boolean
        Dim strWert As String = ""
        If strPfaderweiterung <> "" Then strPfaderweiterung = "\" & strPfaderweiterung
        If SucheInArrayList(strWert, strObjektPfad & strPfaderweiterung, arlSpeicherListe, strStandardWert) Then
            ' CInt also converts the default when the key is missing, so the default must be a
            ' valid integer string.
            Wert = CInt(strWert)
            Return True
        Else
            Wert = CInt(strWert)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Liest einen Wert als Double aus dem Array.
    ''' </summary>
    ''' <param name="Wert">Gefundener Wert.</param>
    ''' <param name="strStandardWert">Standardwert der in "Wert" geschrieben wird, falls nichts gefunden wird.</param>
    ''' <param name="strPfaderweiterung">Gibt an ob nach dem Namen des Objektes noch ein zusätztlicher Wert erfasst werden soll.</param>
    ''' <returns>True wenn kein Fehler auftrat, sonst false.</returns>
    Friend Function LeseWertAusInt(ByRef Wert As Double, ByVal strStandardWert As String, Optional ByVal strPfaderweiterung As String = "") As Boolean
        Dim strWert As String = ""
        If strPfaderweiterung <> "" Then strPfaderweiterung = "\" & strPfaderweiterung
        If SucheInArrayList(strWert, strObjektPfad & strPfaderweiterung, arlSpeicherListe, strStandardWert) Then
            ' DoubleParser gets the default string when nothing was found.
            DoubleParser(strWert, Wert, "", "", False)
            Return True
        Else
            DoubleParser(strWert, Wert, "", "", False)
            Return False
        End If
    End Function
    ''' <summary>
    ''' Sucht nach einem Objekt mit vollem Pfad innerhalb der ArrayList und liefert dessen Wert zurück.
    ''' </summary>
    ''' <param name="strName">Zu suchender Name.</param>
    ''' <param name="wert">Enthält den gefundenen Wert des Namens.</param>
    ''' <returns>Enthält true wenn der Wert gefunden wurde, sonst false.</returns>
    ''' <remarks>Diese Funktion darf nur verwendet werden, wenn der Name eines Objekts bekannt ist und
    ''' nicht als J-Objekt erzeugt wurde.</remarks>
    Public Function LeseWertMitPfadAus(ByVal strName As String, ByRef wert As String) As Boolean
        ' strName must be the full key as stored, such as "J_Objekt\Form1\Txt1" or
        ' "Benutervariable\Name", because no prefix is added here. A missing key gives an empty
        ' string.
        Return SucheInArrayList(wert, strName, arlSpeicherListe, "")
    End Function
    ''' <summary>
    ''' Sucht nach einem Objekt innerhalb der ArrayList und liefert dessen Wert als String zurück.
    ''' </summary>
    ''' <param name="strName">Zu suchender Name.</param>
    ''' <param name="wert">Enthält den gefundenen Wert des Namens.</param>
    ''' <param name="blnObjekt">Gibt an ob es sich um eine J-Objekt handelt.</param>
    ''' <returns>Enthält true wenn der Wert gefunden wurde, sonst false.</returns>
    ''' <remarks>Diese Funktion erlaubt das Suchen eines J-Objekt oder eines Benutzerdefinierten
    ''' Wertes.</remarks>
    Public Function LeseWertAus(ByVal strName As String, ByRef wert As String, Optional ByVal blnObjekt As Boolean = False) As Boolean
        If blnObjekt = True Then
            Return SucheInArrayList(wert, strObjektPfad & "\" & strName, arlSpeicherListe, "")
        Else
            Return SucheInArrayList(wert, "Benutervariable" & "\" & strName, arlSpeicherListe, "")
        End If
    End Function
    ''' <summary>
    ''' Sucht nach einem Objekt innerhalb der ArrayList und liefert dessen Wert als Integer zurück.
    ''' </summary>
    ''' <param name="strName">Zu suchender Name.</param>
    ''' <param name="wert">Enthält den gefundenen Wert des Namens.</param>
    ''' <param name="blnObjekt">Gibt an ob es sich um eine J-Objekt handelt.</param>
    ''' <returns>Enthält true wenn der Wert gefunden wurde, sonst false.</returns>
    ''' <remarks>Diese Funktion erlaubt das Suchen eines J-Objektes oder eines Benutzerdefinierten
    ''' Wertes.</remarks>
    Public Function LeseWertAus(ByVal strName As String, ByRef wert As Integer, Optional ByVal blnObjekt As Boolean = False) As Boolean
        Dim strTemp As String = ""
        If blnObjekt = True Then
            If Not SucheInArrayList(strTemp, strObjektPfad & "\" & strName, arlSpeicherListe, "") Then
                ' A missing key gives 0 and False. A key stored with an empty or unconvertible
                ' value gives 0 and True.
                wert = 0
                Return False
            End If
        Else
            If Not SucheInArrayList(strTemp, "Benutervariable\" & strName, arlSpeicherListe, "") Then
                wert = 0
                Return False
            End If
        End If
        If strTemp = "" Then
            wert = 0
            Return True
        Else
            Try
                wert = CType(strTemp, Integer)
                Return True
            Catch
                wert = 0
                Return True
            End Try
        End If
    End Function
    ''' <summary>
    ''' Sucht nach einem Objekt innerhalb der ArrayList und liefert dessen Wert als Double zurück.
    ''' </summary>
    ''' <param name="strName">Zu suchender Name.</param>
    ''' <param name="wert">Enthält den gefundenen Wert des Namens.</param>
    ''' <param name="blnObjekt">Gibt an ob es sich um eine J-Objekt handelt.</param>
    ''' <returns>Enthält true wenn der Wert gefunden wurde, sonst false.</returns>
    ''' <remarks>Diese Funktion erlaubt das Suchen eines J-Objektes oder eines Benutzerdefinierten
    ''' Wertes.</remarks>
    Public Function LeseWertAus(ByVal strName As String, ByRef wert As Double, Optional ByVal blnObjekt As Boolean = False) As Boolean
        Dim strTemp As String = ""
        If blnObjekt = True Then
            If Not SucheInArrayList(strTemp, strObjektPfad & "\" & strName, arlSpeicherListe, "") Then
                wert = 0
                Return False
            End If
        Else
            If Not SucheInArrayList(strTemp, "Benutervariable\" & strName, arlSpeicherListe, "") Then
                wert = 0
                Return False
            End If
        End If
        If strTemp = "" Then
            wert = 0
            Return True
        Else
            Try
                ' The result of DoubleParser is passed on as the return value.
                Return DoubleParser(strTemp, wert, "", "", False)
            Catch
                wert = 0
                Return True
            End Try
        End If
    End Function
    ''' <summary>
    ''' Sucht nach einem Objekt innerhalb der ArrayList und liefert dessen Wert als Single zurück.
    ''' </summary>
    ''' <param name="strName">Zu suchender Name.</param>
    ''' <param name="wert">Enthält den gefundenen Wert des Namens.</param>
    ''' <param name="blnObjekt">Gibt an ob es sich um eine J-Objekt handelt.</param>
    ''' <returns>Enthält true wenn der Wert gefunden wurde, sonst false.</returns>
    ''' <remarks>Diese Funktion erlaubt das Suchen eines J-Objektes oder eines Benutzerdefinierten
    ''' Wertes.</remarks>
    Public Function LeseWertAus(ByVal strName As String, ByRef wert As Single, Optional ByVal blnObjekt As Boolean = False) As Boolean
        Dim strTemp As String = ""
        If blnObjekt = True Then
            If Not SucheInArrayList(strTemp, strObjektPfad & "\" & strName, arlSpeicherListe, "") Then
                wert = 0
                Return False
            End If
        Else
            If Not SucheInArrayList(strTemp, "Benutervariable\" & strName, arlSpeicherListe, "") Then
                wert = 0
                Return False
            End If
        End If
        If strTemp = "" Then
            wert = 0
            Return True
        Else
            Try
                ' The result of SingleParser is passed on as the return value.
                Return SingleParser(strTemp, wert)
            Catch
                wert = 0
                Return True
            End Try
        End If
    End Function
    ''' <summary>
    ''' Sucht nach einem Objekt innerhalb der ArrayList und liefert dessen Wert als Boolean zurück.
    ''' </summary>
    ''' <param name="strName">Zu suchender Name.</param>
    ''' <param name="wert">Enthält den gefundenen Wert des Namens.</param>
    ''' <param name="blnObjekt">Gibt an ob es sich um eine J-Objekt handelt.</param>
    ''' <returns>Enthält true wenn der Wert gefunden wurde, sonst false.</returns>
    ''' <remarks>Diese Funktion erlaubt das Suchen eines J-Objektes oder eines Benutzerdefinierten
    ''' Wertes.</remarks>
    Public Function LeseWertAus(ByVal strName As String, ByRef wert As Boolean, Optional ByVal blnObjekt As Boolean = False) As Boolean
        Dim strTemp As String = ""
        If blnObjekt = True Then
            If Not SucheInArrayList(strTemp, strObjektPfad & "\" & strName, arlSpeicherListe, "") Then
                wert = False
                Return False
            End If
        Else
            If Not SucheInArrayList(strTemp, "Benutervariable\" & strName, arlSpeicherListe, "") Then
                wert = False
                Return False
            End If
        End If
        If strTemp = "" Then
            wert = False
            Return True
        Else
            Try
                wert = CType(strTemp, Boolean)
                Return True
            Catch
                wert = False
                Return True
            End Try
        End If
    End Function
    ''' <summary>
    ''' Fügt eine Form der Form-Liste hinzu, damit ihre Inhalte später automatisch archiviert werden können.
    ''' </summary>
    ''' <param name="NeueForm">Neu hinzuzufügende Form.</param>
    Public Sub FuegeFormHinzu(ByRef NeueForm As System.Windows.Forms.Form)
        ' There is no duplicate check, so a form added twice is visited twice by every call that
        ' uses the form list.
        arlFormListe.Add(NeueForm)
    End Sub
    ''' <summary>
    ''' Fügt eine Form der Form-Liste hinzu, damit ihre Inhalte später automatisch archiviert werden können.
    ''' </summary>
    ''' <param name="NeueForm">Neu hinzuzufügende Form.</param>
    Public Sub FuegeSprachFormHinzu(ByRef NeueForm As System.Windows.Forms.Form)
        ' This list is the default target of Sprache_Einstellen when no object is passed.
        arlFormSprachListe.Add(NeueForm)
    End Sub
    ''' <summary>
    ''' Löscht den Inhalt der Form-Liste. Hierdurch werden also alle Zuweisungen aufgehoben.
    ''' </summary>
    Public Sub LoescheFormListe()
        arlFormListe.Clear()
    End Sub
    ''' <summary>
    ''' Löscht den Inhalt der Sprachform-Liste. Hierdurch werden also alle Zuweisungen aufgehoben.
    ''' </summary>
    Public Sub LoescheFormSprachliste()
        arlFormSprachListe.Clear()
    End Sub
#End Region
#Region " Sprachdatei "
    ''' <summary>
    ''' Überprüft ob einer der Chars, die nicht verwendet werden dürfen enthalten ist.
    ''' </summary>
    ''' <param name="strName">Zu überprüfender String.</param>
    ''' <returns>Boolean True falls ein Char im String vorhanden ist.</returns>
    Private Function Sonderzeichen(ByVal strName As String) As Boolean
        ' A name containing "=" counts, since "=" separates the name from the value.
        If InStr(strName, "=") <> 0 Then Return True
    End Function
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog

    Private Sub InitializeComponent()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog = New System.Windows.Forms.SaveFileDialog
        Me.myLabel = New System.Windows.Forms.Label
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.DefaultExt = "set"
        Me.OpenFileDialog.Filter = "Setupdateien *.set| *.set"
        Me.OpenFileDialog.ReadOnlyChecked = True
        Me.OpenFileDialog.RestoreDirectory = True
        Me.OpenFileDialog.Title = "Setup laden"
        '
        'SaveFileDialog
        '
        Me.SaveFileDialog.DefaultExt = "set"
        Me.SaveFileDialog.Filter = "Setupdateien *.set| *.set"
        Me.SaveFileDialog.RestoreDirectory = True
        Me.SaveFileDialog.Title = "Setup speichern"
        '
        'myLabel
        '
        Me.myLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.myLabel.Location = New System.Drawing.Point(0, 0)
        Me.myLabel.Name = "myLabel"
        Me.myLabel.Size = New System.Drawing.Size(200, 5000)
        Me.myLabel.TabIndex = 0
        Me.myLabel.Text = "Label1"
    End Sub

    ''' <summary>
    ''' Funktion zur Sprach-Einstellung, oder deren Erstellung.
    ''' </summary>
    ''' <remarks>Sprache ist dann vom Typ .lng</remarks>
    Public Sub Sprache_Einstellen(Optional ByVal Objekt As Object = Nothing, Optional ByVal Erstellen As Boolean = True, _
                                 Optional ByVal AnfangsPfad As String = "", Optional ByVal Sprache As String = "")

        Dim liste As New ArrayList
        Dim strSprachdatei As String
        Dim subfenster As Form
        Dim openlang As OpenFileDialog
        Dim savelang As SaveFileDialog
        Dim einlesen As CancelEventArgs
        Dim lesen As StreamReader
        Dim arraylang As ArrayList
        Dim Speichern As CancelEventArgs
        Dim pruefe_datei As System.IO.FileInfo
        Dim schreiben As StreamWriter
        Dim Element As String
        Dim i, j, l As Integer

        ' Kontrolle ob wir Objekt aus öffentliche Form hat.
        If Objekt Is Nothing Then Objekt = arlFormSprachListe

        ' Kontrolle ob wir Sprachdatei vorbestimmt hat
        If Sprache <> "" Then
            ' AnfangsPfad is prepended as it is, so it needs a trailing separator. "Lang\" with
            ' "en" gives "Lang\en.lng".
            strSprachdatei = AnfangsPfad & Sprache & "." & SprachExtention
        Else
            ' Without a preset language, reading lets the user pick an existing file. Creating
            ' accepts a new name without an overwrite prompt, because an existing file is merged
            ' further down.
            If Not Erstellen Then
                openlang = New OpenFileDialog
                openlang.InitialDirectory = AnfangsPfad
                openlang.Filter = "Languagefile *." & SprachExtention & "| *." & SprachExtention
                openlang.Title = "Select a language"
                openlang.Multiselect = False
                If openlang.ShowDialog() <> DialogResult.OK Then Exit Sub
                strSprachdatei = openlang.FileName
            Else
                savelang = New SaveFileDialog
                savelang.InitialDirectory = AnfangsPfad
                savelang.Filter = "Languagefile *." & SprachExtention & "| *." & SprachExtention
                savelang.Title = "Enter a language"
                savelang.CheckFileExists = False
                savelang.OverwritePrompt = False
                If savelang.ShowDialog() <> DialogResult.OK Then Exit Sub
                strSprachdatei = savelang.FileName
            End If
        End If

        If Not Erstellen Then
            lesen = New StreamReader(strSprachdatei, System.Text.Encoding.Default)

            Do While lesen.Peek > -1
                liste.Add(lesen.ReadLine)
            Loop

            lesen.Close()

            einlesen = New System.ComponentModel.CancelEventArgs
            ' liste is passed ByRef, so a handler may edit or replace the lines before they are
            ' applied to the controls.
            RaiseEvent NachSprachdateiLesen(Me, liste, einlesen)
            If einlesen.Cancel Then Exit Sub
        End If

        ' The progress window is modeless on the UI thread. Update paints it once, since the work
        ' below processes no messages except in the merge loop.
        subfenster = New Form
        ' myLabel is reused across calls by moving it into each temporary window.
        myLabel.Parent = subfenster
        myLabel.Visible = True
        If Erstellen Then
            myLabel.Text = vbCrLf & "Creating file. " & vbCrLf & vbCrLf & "Please wait."
            subfenster.Text = "Creating file. "
        Else
            myLabel.Text = vbCrLf & "Reading file. " & vbCrLf & vbCrLf & "Please wait."
            subfenster.Text = "Reading file. "
        End If
        subfenster.Height = 120
        subfenster.StartPosition = FormStartPosition.CenterScreen
        subfenster.TopMost = True
        subfenster.Show()
        subfenster.Update()

        ' Gehe zur Unterfunktion und start das Aufbau des Spracharchiv.
        Call Sprachdatei(Objekt, "", Erstellen, liste, strSprachdatei)

        ' Wenn Erstellen; Datei Speichern.
        If Erstellen Then

            ' ArrayList für eventuelle Übersetzung.
            arraylang = New ArrayList

            ' Prüfen ob eine Übersetzung quellendatei schon existiert.
            pruefe_datei = New System.IO.FileInfo(strSprachdatei)

            ' An existing file keeps its translations by being merged into the freshly generated
            ' lines.
            If pruefe_datei.Exists Then

                ' Einlesen Übersetzung quellendatei
                lesen = New StreamReader(strSprachdatei, System.Text.Encoding.Default)

                Do While lesen.Peek > -1
                    arraylang.Add(lesen.ReadLine)
                Loop

                lesen.Close()

                ' Suche nach Übersetzten Text in die Neue Speicherarray.
                For i = 0 To liste.Count - 1
                    For j = 0 To arraylang.Count - 1
                        Try

                            ' A new line matches when an old line starts with it and a tab. On a
                            ' match the whole old line, translation included, replaces it.
                            ' Example: new "Form1\Button1[Tab]OK" matches old
                            ' "Form1\Button1[Tab]OK[Tab]Ja", and in Textbezogen new "OK" matches
                            ' old "OK[Tab]Ja".
                            If InStr(CStr(arraylang.Item(j)), CStr(liste.Item(i)) & ChrW(9)) = 1 Then
                                liste.Item(i) = arraylang.Item(j)
                            End If

                        Catch
                        End Try
                        ' DoEvents keeps the progress window responsive during this nested loop,
                        ' which runs liste.Count times arraylang.Count.
                        Application.DoEvents()
                    Next
                Next

            End If

            ' Prüfung ob nur ein mal gleich Sprachtext vorhanden oder Sprache nach Objektpfad.
            If Sprachmode = enumSprachmode.Textbezogen Then
                ' Textbezogen keeps one line per distinct text. Later copies are removed, and
                ' after each removal the scan starts again from the front. Indexes past the end
                ' throw and are swallowed by the empty Catch, and the loop ends once j passes the
                ' list length.
                j = 0
                l = 0

                Do
                    Try
                        If l > liste.Count Then
                            j = j + 1
                            l = j
                        End If
                        l = l + 1
                        If CStr(liste.Item(j)) = CStr(liste.Item(l)) Then
                            liste.RemoveAt(l)
                            j = 0
                            l = 0
                        End If

                    Catch
                    End Try
                Loop While j <= liste.Count
            End If

            ' Danach; Save archif.
            Speichern = New System.ComponentModel.CancelEventArgs
            ' Handlers can change or extend liste here, for example with
            ' FuegeProgramminterneTexteAn, before it is written.
            RaiseEvent VorSprachdateiSchreiben(Me, liste, Speichern)

            ' The language file is rewritten completely in the system ANSI code page, the same
            ' encoding used when reading it. A handler that sets Cancel keeps the file as it is.
            If Not Speichern.Cancel Then
            schreiben = New StreamWriter(strSprachdatei, False, System.Text.Encoding.Default)

            For Each Element In liste
                schreiben.WriteLine(Element)
            Next

            schreiben.Close()
            End If
        End If

        ' Abschluss: Entferne hilfsfenster und frage...
        myLabel.Parent = Nothing
        ' myLabel was detached just before this line, because Close disposes a modeless form
        ' together with its child controls, and the label is needed again on the next call.
        subfenster.Close()

    End Sub

    ''' <summary>
    ''' Fügt Zeilen nach Notwendigkeit Hinzu.
    ''' </summary>
    ''' <param name="liste">ArrayList mit gewünschten Werte.</param>
    ''' <param name="text">Wert den hinzugefügt werden soll.</param>
    Private Sub Zeile_anfügen(ByRef liste As ArrayList, ByVal text As String)
        ' EinSprachig adds nothing, so in that mode no control lines reach the file. Textbezogen
        ' drops the path, so "Form1\Button1[Tab]OK" becomes "OK".
        Select Case Sprachmode
            Case enumSprachmode.Objektbezogen
                liste.Add(text)
            Case enumSprachmode.Textbezogen
                liste.Add(Mid(text, InStr(text, ChrW(9)) + 1))
        End Select
    End Sub

    ''' <summary>
    ''' Suchfunktion für und Erstellung der Sprachdatei
    ''' </summary>
    ''' <remarks>Namen und Pfad der Datei sind nicht absolut den Bedürfnissen einer Speicherdatei entnommen.</remarks>
    Private Function Sprachdatei(ByVal Objekt As Object, ByVal objektpfad As String, ByVal Erstellen As Boolean, ByRef liste As ArrayList, _
                                 Optional ByVal Pfad_Dateiname As String = "") As ArrayList

        ' Objekt is late bound. Each block below probes for one shape (SubItems, Items, Count with
        ' indexer, Controls), and an empty Catch treats a missing member as "not this shape".
        ' Creating and reading walk the same tree, so the keys written when creating match those
        ' looked up when reading.
        Dim arlErgebnis As New ArrayList
        Dim Element As Object
        Dim i, j, speicherZeiger As Integer
        Dim neues_Objekt, In_kontrolle As Boolean
        Dim element_subitem, element_subcontrol As Object

        speicherZeiger = 0
        In_kontrolle = False
        neues_Objekt = False

        ' Find out if it is an listview and its sub_items.
        Try
            ' Named subitems, as in a ListView item, are keyed as path plus subitem name.
            For Each element_subitem In Objekt.subitems

                ' Annahme, eine Objekt_Item kann keine leeren Name bekommen.
                If Not element_subitem.Name = "" Then
                    If Erstellen Then
                        Zeile_anfügen(liste, objektpfad & element_subitem.Name & ChrW(9) & element_subitem.Text)
                    Else
                        ' In_kontrolle Speicherung.
                        element_subitem.Text = finde_text(element_subitem.Text, objektpfad & element_subitem.Name, liste)
                    End If
                End If
            Next

            ' Exception weil nicht jedes Control eine Items Reihe hat.
        Catch
        End Try

        ' Find out if it has sub items.
        Try
            For i = 0 To (Objekt.items.count - 1)
                Element = Objekt.items(i)
                ' Any object with at least one item counts as handled, and its Controls collection
                ' is then not walked.
                In_kontrolle = True
                Try
                    ' Plain string items have no name, so they are keyed by their 1-based
                    ' position. Items "Rot" and "Grün" under "Form1\Combo1\" get the keys
                    ' "Form1\Combo1\1" and "Form1\Combo1\2". The numbering restarts after any
                    ' non-string item, so the keys depend on item order.
                    If TypeOf (Element) Is String Then
                        ' Recomended format "Name & ChrW(9) & Text"
                        speicherZeiger = speicherZeiger + 1

                        ' Annahme, eine Objekt_Item kann keine leeren Name bekommen.
                        If Erstellen Then
                            Zeile_anfügen(liste, objektpfad & speicherZeiger.ToString & ChrW(9) & Element)
                        Else
                            ' In_kontrolle Speicherung.
                            Objekt.items(speicherZeiger - 1) = finde_text(Objekt.items(speicherZeiger - 1), objektpfad & speicherZeiger.ToString, liste)
                        End If

                    Else

                        ' Reset Speicherzeiger
                        speicherZeiger = 0

                        ' Annahme, eine Objekt_Item kann keine leeren Name bekommen.
                        If Not Element.Name = "" Then
                            If Erstellen Then
                                Zeile_anfügen(liste, objektpfad & Element.Name & ChrW(9) & Element.Text)
                            Else
                                ' In_kontrolle Speicherung.
                                Element.text = finde_text(Element.text, objektpfad & Element.Name, liste)
                            End If

                            ' Find out if it has sub Items.
                            If Element.Items.Count > 0 Then
                                arlErgebnis = Sprachdatei(Element, objektpfad & Element.name & "\", Erstellen, liste)
                            End If

                        End If
                    End If

                Catch
                    ' fait nichts, weil keine Items vorhanden
                End Try

                ' Find out if it has sub items.
                Try
                    If Element.subItems.Count > 0 Then
                        arlErgebnis = Sprachdatei(Element, objektpfad & Element.name & "\", Erstellen, liste)
                    End If
                Catch
                    ' fait nichts, weil keine Items vorhanden
                End Try

            Next
        Catch
            ' fait nichts, weil keine Items vorhanden
        End Try

        'Find out wither it is an collapsed control with subItems or not.
        Try
            ' This branch handles indexed collections such as the form list. Each named element
            ' gets a line with its Text (for a form, "Form1[Tab]" plus its caption), and its
            ' controls are then walked under "Form1\".
            For j = 0 To (Objekt.count - 1)
                Element = Objekt(j)

                ' Annahme, eine Objekt_Item kann keine leeren Name bekommen.
                If Not Element.Name = "" Then
                    If Erstellen Then
                        Zeile_anfügen(liste, objektpfad & Element.Name & ChrW(9) & Element.Text)
                    Else
                        ' In_kontrolle Speicherung.
                        Element.text = finde_text(Element.text, objektpfad & Element.Name, liste)
                    End If

                    ' Prüfe ob Collapse Controls.
                    If Element.controls.Count > 0 Then
                        arlErgebnis = Sprachdatei(Element, objektpfad & Element.name & "\", Erstellen, liste)
                    End If
                End If


            Next

            ' Exception also weil nicht jedes Control eine Items Reihe hat.
        Catch
        End Try

        ' Wenn der Übersetzung Standard Object is, Fertig.
        If In_kontrolle Then
            ' liste is filled in place, and the return value is that same list.
            Return liste
        Else
            ' Find Out if it is a Panel or collapsecontrols with subControls Controls online.
            Try
                For Each element_subcontrol In Objekt.Controls
                    In_kontrolle = True

                    If TypeOf element_subcontrol Is J_Objekt Then
                        Try
                            ' A J_Objekt whose Uebersetzen is False is skipped along with its
                            ' children. If the member cannot be read, the Catch leaves the control
                            ' included.
                            If element_subcontrol.Uebersetzen = False Then
                                In_kontrolle = False
                            End If
                        Catch
                        End Try
                    End If

                    ' Suche nach Subcontrols in J_Objekt.
                    If In_kontrolle Then
                        ' For a call without a path, the next step sets the prefix once to the
                        ' parent's name plus "\", and it then holds for all siblings.
                        neues_Objekt = False

                        ' Prüfe ob es ein Container ist mit Collapse Subitems.
                        If Not element_subcontrol.Name = "" Then
                            ' Bereite für eventuelle Unterebene vor.
                            If objektpfad = "" Then objektpfad = element_subcontrol.parent.Name & "\"

                            ' Prüfe ob editieren an oder aus.
                            If Erstellen Then
                                Zeile_anfügen(liste, objektpfad & element_subcontrol.Name & ChrW(9) & element_subcontrol.Text)
                            Else
                                ' In_kontrolle Speicherung.
                                element_subcontrol.text = finde_text(element_subcontrol.text, objektpfad & element_subcontrol.Name, liste)
                            End If
                        End If

                        ' If Collapsecontrol then Find Out if it has subItems.
                        Try
                            ' Controls with items are walked through their items only, and
                            ' neues_Objekt prevents a second walk through Controls.
                            If element_subcontrol.Items.Count > 0 Then
                                arlErgebnis = Sprachdatei(element_subcontrol, objektpfad & element_subcontrol.name & "\", Erstellen, liste)
                                neues_Objekt = True
                            End If

                        Catch
                        End Try

                        ' If not controls online then Find out if it has Other controls.
                        If Not neues_Objekt Then
                            If element_subcontrol.Controls.Count > 0 Then
                                arlErgebnis = Sprachdatei(element_subcontrol, objektpfad & element_subcontrol.name & "\", Erstellen, liste)
                            End If
                        End If

                    End If

                Next

            Catch

                ' fait nichts, weil keine Items vorhanden
            End Try

            Return liste
        End If
    End Function

    ''' <summary>
    ''' Suchfunktion für und Erstellung der Sprachdatei
    ''' </summary>
    ''' <param name="Objekttext">Original Wert im Schlüssel.</param>
    ''' <param name="Objektpfad">Pfad und Name von Objekt.</param>
    ''' <param name="liste">ArrayList mit gewünschten Werte.</param>
    ''' <returns>Übersetzten Text (Sprachschlüssel).</returns>
    ''' <remarks>Endalternative zu Objekttext sollte zurückgeliefert werden und darf nicht abkürzen.</remarks>
    Private Function finde_text(ByVal Objekttext As String, ByVal Objektpfad As String, ByVal liste As ArrayList) As String
        Dim Eintrag As String

        ' Sprachmode bestimmt Text suchen nach Objektpfad oder textschlüssel.
        Select Case Sprachmode
            ' Objektbezogen matches on the path followed by a tab. The line
            ' "Form1\Button1[Tab]OK[Tab]Ja" returns "Ja", while a line without a translation,
            ' "Form1\Button1[Tab]OK", returns "OK".
            Case enumSprachmode.Objektbezogen
                For Each Eintrag In liste
                    If InStr(Eintrag, Objektpfad & ChrW(9)) <> 0 Then
                        If InStr(InStr(Eintrag, ChrW(9)) + 1, Eintrag, ChrW(9)) = 0 Then
                            Return Mid(Eintrag, InStr(Eintrag, ChrW(9)) + 1)
                        Else
                            Return Mid(Eintrag, InStr(InStr(Eintrag, ChrW(9)) + 1, Eintrag, ChrW(9)) + 1)
                        End If
                    End If

                Next

            ' Textbezogen matches a line that starts with the original text followed by a tab
            ' and returns everything after the first tab, so "OK[Tab]Ja" turns "OK" into "Ja".
            Case enumSprachmode.Textbezogen
                For Each Eintrag In liste
                    If InStr(Eintrag, Objekttext & ChrW(9)) = 1 Then
                        Return Mid(Eintrag, InStr(Eintrag, ChrW(9)) + 1)
                    End If

                Next

        End Select
        ' Without a match, and always in EinSprachig, the control keeps its current text.
        Return Objekttext

    End Function

    ''' <summary>
    ''' Führt Programminterne Texte an die Sprachliste an.
    ''' </summary>
    ''' <param name="arlTexte">ArrayList aus denen Sprachtexte genommen werden.</param>
    ''' <param name="liste">ArrayList mit gewünschten Werte.</param>
    ''' <remarks>Die liste enthält gleichzeitig alle LeerZeichen und programmiernen Texte für folgendes anspassung.</remarks>
    Public Sub FuegeProgramminterneTexteAn(ByVal arlTexte As ArrayList, ByRef liste As ArrayList)
        Dim i As Integer
        Dim strString, strText As String

        Select Case Sprachmode
            Case enumSprachmode.Objektbezogen
                i = 0
                For Each strString In arlTexte
                    i = i + 1
                    ' Keys are numbered from 1 in arlTexte order, and reading returns the texts in
                    ' file order. The order of arlTexte must therefore stay the same between
                    ' creating and reading.
                    liste.Add("Programminterner Text " & i & ChrW(9) & strString)
                Next

            Case enumSprachmode.Textbezogen
                ' This marker line separates control texts from program texts, and
                ' LeseProgramminterneTexteAus collects everything after it.
                liste.Add("Beginn der programminternen Texte.")
                For Each strText In arlTexte
                    liste.Add(strText)
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Liest Programminterne Texte aus der Sprachliste.
    ''' </summary>
    ''' <param name="liste">ArrayList mit gewünschten Werte.</param>
    ''' <returns>Alle Texte die augelesen wurden.</returns>
    Public Function LeseProgramminterneTexteAus(ByRef liste As ArrayList) As ArrayList
        Dim arlTextliste As New ArrayList
        Dim Element As String
        Dim blnSammeln As Boolean = False

        Select Case Sprachmode
            Case enumSprachmode.Objektbezogen

                For Each Element In liste

                    If InStr(Element, "Programminterner Text ") Then
                        ' Returns the text after the second tab, which is the translation column,
                        ' or without one the text after the first tab.
                        If InStr(InStr(Element, ChrW(9)) + 1, Element, ChrW(9)) = 0 Then
                            arlTextliste.Add(Mid(Element, InStr(Element, ChrW(9)) + 1))
                        Else
                            arlTextliste.Add(Mid(Element, InStr(InStr(Element, ChrW(9)) + 1, Element, ChrW(9)) + 1))
                        End If
                    End If
                Next

            Case enumSprachmode.Textbezogen
                For Each Element In liste

                    ' The marker line itself is not collected, because the flag is set after this
                    ' check. A line without a tab is returned whole.
                    If blnSammeln Then arlTextliste.Add(Mid(Element, InStr(Element, ChrW(9)) + 1))
                    If InStr(Element, "Beginn der programminternen Texte.") Then blnSammeln = True

                Next
        End Select

        Return arlTextliste
    End Function
#End Region

    Private Sub OpenFileDialog_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog.FileOk

    End Sub
End Class
