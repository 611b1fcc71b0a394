Imports System.Threading

''' <summary>
''' Alle Tests laufen auf einem Thread mit Nachrichtenschleife, auf dem das Hauptfenster des
''' Programms einmal hinter der Lizenzprüfung gestartet wird (erster Start ohne init.set).
''' </summary>
Friend Module Oberflaeche
    Private ReadOnly Marshaller As Control
    ''' <summary>Was das Programm in der Nachrichtenschleife nicht abfängt (sonst endete es mit Application.Exit).</summary>
    Private Unbehandelt As Exception

    Sub New()
        Dim bereit As New ManualResetEvent(False)
        Dim ctl As Control = Nothing
        Dim t As New Thread(Sub()
                                ctl = New Control
                                ctl.CreateControl()
                                Dim h As IntPtr = ctl.Handle
                                AddHandler Application.ThreadException, Sub(o, e) Unbehandelt = e.Exception
                                bereit.Set()
                                Application.Run()
                            End Sub)
        t.SetApartmentState(ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        bereit.WaitOne()
        Marshaller = ctl
        Ausfuehren(Sub()
                       File.Delete(Path.Combine(Application.StartupPath, "init.set"))
                       Variablen.blnLicenseOK = True
                       Global.ADCANdb.main.frmMain.Show()
                   End Sub)
    End Sub

    ''' <summary>Führt aktion auf dem Oberflächen-Thread aus; Ausnahmen kommen beim Aufrufer an.</summary>
    Sub Ausfuehren(ByVal aktion As Action)
        Dim fehler As Exception = Nothing
        Marshaller.Invoke(Sub()
                              Try
                                  aktion()
                              Catch ex As Exception
                                  fehler = ex
                              End Try
                          End Sub)
        If fehler Is Nothing Then fehler = Unbehandelt
        Unbehandelt = Nothing
        If fehler IsNot Nothing Then Throw New Exception(fehler.Message, fehler)
    End Sub

    Function Haupt() As J_frmMain
        Return Global.ADCANdb.main.frmMain
    End Function

    ''' <summary>Ein Mausereignis des Benutzers (OnMouseDown, OnMouseUp, OnMouseLeave) im CANdb-Grid.</summary>
    Sub Maus(ByVal strEreignis As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(strEreignis, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Haupt.dgCANdb, {e})
    End Sub

    ''' <summary>Ein Klick mit der linken Maustaste an der Stelle x, y des CANdb-Grids.</summary>
    Sub Klick(ByVal x As Integer, ByVal y As Integer)
        Maus("OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
        Maus("OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    ''' <summary>Ein neuer Ordner mit einer Kopie der Test-CANdb.</summary>
    Function Ordner() As String
        Dim strOrdner As String = Path.Combine(Path.GetTempPath(), "adcandb_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(strOrdner)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Daten", "Fahrzeug.dbc"), Path.Combine(strOrdner, "Fahrzeug.dbc"))
        Return strOrdner
    End Function
End Module

''' <summary>
''' Beantwortet die modalen Fenster (Meldungen, Datei-Dialoge, Dialoge), die eine Aktion öffnet,
''' der Reihe nach: eine Antwort ist die Aufschrift des Buttons, "" der AcceptButton. Die Titel
''' der beantworteten Fenster stehen danach in Titel.
''' </summary>
Friend Class Antworten
    Public ReadOnly Titel As New List(Of String)
    Private ReadOnly Offen As Queue(Of String)
    Private WithEvents Uhr As New System.Windows.Forms.Timer With {.Interval = 200}

    Private Sub New(ByVal ParamArray antworten() As String)
        Offen = New Queue(Of String)(antworten)
    End Sub

    ''' <summary>Führt aktion auf dem Oberflächen-Thread aus und beantwortet dabei die Fenster.</summary>
    Shared Function Bei(ByVal aktion As Action, ByVal ParamArray antworten() As String) As List(Of String)
        Dim a As Antworten = Nothing
        Ausfuehren(Sub()
                       a = New Antworten(antworten)
                       a.Uhr.Start()
                       aktion()
                       a.Uhr.Stop()
                   End Sub)
        Assert.Empty(a.Offen)
        Assert.DoesNotContain(a.Titel, Function(t) t.StartsWith("Unerwartet"))
        Return a.Titel
    End Function

    Private Sub Uhr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Uhr.Tick
        Dim fenster As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If fenster Is Nothing Then Return
        If Offen.Count = 0 Then
            Titel.Add("Unerwartet: " & fenster.Text)
            fenster.BeginInvoke(Sub() fenster.Close())
            Return
        End If
        Titel.Add(fenster.Text)
        Dim strAntwort As String = Offen.Dequeue
        Dim knopf As IButtonControl = fenster.AcceptButton
        If strAntwort <> "" Then knopf = Knoepfe(fenster).FirstOrDefault(Function(b) b.Text.Replace("&", "") = strAntwort)
        ' Erst nach diesem Tick klicken: ein Klick, der eine weitere Meldung öffnet, hielte sonst die Uhr an.
        fenster.BeginInvoke(Sub() If knopf Is Nothing Then fenster.Close() Else knopf.PerformClick())
    End Sub

    Private Shared Iterator Function Knoepfe(ByVal c As Control) As IEnumerable(Of Button)
        For Each k As Control In c.Controls
            If TypeOf k Is Button Then Yield CType(k, Button)
            For Each b In Knoepfe(k)
                Yield b
            Next
        Next
    End Function
End Class
