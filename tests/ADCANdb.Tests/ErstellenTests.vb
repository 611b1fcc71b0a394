''' <summary>
''' Create Include / Simulink und die Kommandozeile GB.
''' </summary>
Partial Public Class ProgrammTests

    ''' <summary>Create Include über das Menü; der Speichern-Dialog bekommt strInc, dann die weiteren Antworten.</summary>
    Private Shared Function Erstellen(ByVal strInc As String, ByVal ParamArray weitere() As String) As List(Of String)
        Return Antworten.Bei(Sub()
                                 Haupt.SaveFileDialog.FileName = strInc
                                 Haupt.mnuErstellen.PerformClick()
                             End Sub, {""}.Concat(weitere).ToArray)
    End Function

    Private Shared Sub Optionen(ByVal strSystem As String, ByVal box As RadioButton)
        Ausfuehren(Sub()
                       Haupt.mnuAlleAktivieren.PerformClick()
                       frmAlreVia.jcmbAlreViaSystem.Text = strSystem
                       box.Checked = True
                   End Sub)
    End Sub

    <Fact>
    Public Sub Create_Include_schreibt_inc_set_DEF_und_bei_dynamischen_Boxen_die_Prozessdateien()
        Dim strOrdner As String = Neu("Fahrzeug.dbc")
        Dim datei = Function(strName As String) Path.Combine(strOrdner, strName)
        Optionen("AlreViaPro II", frmAlreVia.J_rtbMessageboxUebergeben)
        Erstellen(datei("can.inc"))
        Assert.Contains("Function Read_Motor_EngineData_EngineSpeed(", File.ReadAllText(datei("can.inc")))
        Assert.Contains("Motor_EngineData_EngineSpeed", File.ReadAllText(datei("can.DEF")))
        Assert.Contains("Signal_Signalname0=EngineSpeed", File.ReadAllText(datei("can.set")))
        Assert.False(File.Exists(datei("can_msgadmin.bas")))
        Optionen("AlreViaPro II", frmAlreVia.J_rtnMessageboxDynamisch)
        Ausfuehren(Sub() Nachricht("GearboxInfo")("MessageAktiv") = False)
        Erstellen(datei("dyn.inc"))
        Assert.All({"dyn.inc", "dyn.DEF", "dyn.set", "dyn_msgadmin.bas", "dyn.abp", "dyn_work.bas"}, Sub(n) Assert.True(File.Exists(datei(n)), n))
        Assert.Contains("dyn_work.bas", File.ReadAllText(datei("dyn.abp")))
    End Sub

    <Fact>
    Public Sub Create_Simulink_files_schreibt_je_Nachricht_Read_und_Write()
        Dim strOrdner As String = Neu("Fahrzeug.dbc")
        Optionen("Simulink", frmAlreVia.J_rtnMessageboxDynamisch)
        Ausfuehren(Sub() Nachricht("GearboxInfo")("MessageAktiv") = False)
        Try
            Antworten.Bei(Sub()
                              Haupt.J_lblSimulinkPfadMerker.Text = strOrdner
                              Haupt.mnuErstellen.PerformClick()
                          End Sub, "")
        Finally
            Optionen("AlreViaPro II", frmAlreVia.J_rtbMessageboxUebergeben)
        End Try
        Dim dateien() As String = {"ADcandbMessageList.txt", "Read_Motor_EngineData.txt", "Write_Motor_EngineData.txt"}
        Assert.Equal(dateien, dateien.Where(Function(n) File.Exists(Path.Combine(strOrdner, "ADcandb_Fahrzeug", n))))
    End Sub

    <Fact>
    Public Sub Create_Include_verweigert_gemischte_Ids_zu_viele_feste_Boxen_und_doppelte_Namen()
        Dim strOrdner As String = Neu("Fahrzeug.dbc")
        Dim strInc As String = Path.Combine(strOrdner, "x.inc")
        Optionen("AlreViaPro II", frmAlreVia.J_rtnMessageboxDynamisch)
        Assert.Equal({"Save Include", "Error"}, Erstellen(strInc, "OK"))
        Assert.False(File.Exists(strInc))
        Neu("Fahrzeug.dbc", "B.dbc", "C.dbc")
        Optionen("AlreViaPro II", frmAlreVia.J_rtbMessageboxFest)
        Assert.Equal({"Save Include", "Configurationerror"}, Erstellen(strInc, "OK"))
        Assert.False(File.Exists(strInc))
        Optionen("AlreViaPro II", frmAlreVia.J_rtbMessageboxUebergeben)
        Assert.Equal({"Save Include", "Bug"}, Erstellen(strInc, "OK"))
        Assert.Equal(0, New FileInfo(strInc).Length)
    End Sub

    ''' <summary>Startet das Programm als eigenen Prozess (Start.vb) im Ordner und wartet auf sein Ende.</summary>
    Private Shared Function Starte(ByVal strOrdner As String, ByVal ParamArray args() As String) As Integer
        Dim info As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ADCANdb.Tests.exe"), String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.WorkingDirectory = strOrdner, .UseShellExecute = False}
        Using p As Process = Process.Start(info)
            Assert.True(p.WaitForExit(90000))
            Return p.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub Kommandozeile_GB_schreibt_Include_und_Error_txt()
        Dim strOrdner As String = Ordner()
        Dim datei = Function(strName As String) Path.Combine(strOrdner, strName)
        Assert.Equal(0, Starte(strOrdner, "GB", datei("Fahrzeug.dbc"), datei("gb.inc")))
        Assert.Equal("Das Includefile wurde ohne Fehler erstellt.", File.ReadAllText(datei("Error.txt")).Trim)
        Assert.Contains("Read_Display_DisplayStatus_Mode", File.ReadAllText(datei("gb.inc")))
        Assert.True(File.Exists(datei("gb.DEF")))
        Assert.Equal(0, Starte(strOrdner, "GB", datei("fehlt.dbc"), datei("fehlt.inc")))
        Assert.Equal("Die angegebene CANdb existiert nicht. " & datei("fehlt.dbc"), File.ReadAllText(datei("Error.txt")).Trim)
    End Sub

    <Fact>
    Public Sub Exit_beendet_das_gestartete_Programm()
        Assert.Equal(0, Starte(Ordner(), "Ende"))
    End Sub

End Class
