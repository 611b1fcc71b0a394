''' <summary>
''' Create Include / Simulink, die Schritte der Kommandozeile GB und Exit.
''' </summary>
Partial Public Class ProgrammTests

    ''' <summary>Create Include über das Menü; der Speichern-Dialog bekommt strInc, dann die weiteren Antworten.</summary>
    Private Shared Function Erstellen(ByVal strInc As String, ByVal ParamArray weitere() As String) As List(Of String)
        ' Bei runs the click on the interface thread and answers the modal windows in the order
        ' they open. The leading "" accepts the save dialog with its AcceptButton, so it saves
        ' under the FileName set on the next line. Each string in weitere then answers the
        ' following window. The returned titles let a caller check which windows came up, e.g.
        ' Erstellen(strInc, "OK") gives {"Save Include", "Error"} when generation is refused.
        Return Antworten.Bei(Sub()
                                 ' Set before the click, so the dialog opens with this name
                                 ' already filled in.
                                 Haupt.SaveFileDialog.FileName = strInc
                                 Haupt.mnuErstellen.PerformClick()
                             End Sub, {""}.Concat(weitere).ToArray)
    End Function

    ''' <summary>
    ''' Selects all signals first, so there is something to generate, then sets the system name and
    ''' checks one radio button of the options form. The button is passed as a function so that it
    ''' is read inside Ausfuehren, on the interface thread. Tests that change these options set
    ''' "AlreViaPro II" with J_rtbMessageboxUebergeben back in a Finally block, so later tests find
    ''' that setting.
    ''' </summary>
    Private Shared Sub Optionen(ByVal strSystem As String, ByVal box As Func(Of RadioButton))
        Ausfuehren(Sub()
                       Haupt.mnuAlleAktivieren.PerformClick()
                       frmAlreVia.jcmbAlreViaSystem.Text = strSystem
                       box().Checked = True
                   End Sub)
    End Sub

    <Fact>
    Public Sub Create_Include_schreibt_inc_set_DEF_und_bei_dynamischen_Boxen_die_Prozessdateien()
        Dim strOrdner As String = Neu("Fahrzeug.dbc")
        Dim datei = Function(strName As String) Path.Combine(strOrdner, strName)
        ' With passed message boxes only the include, its DEF file and its set file are written,
        ' and no _msgadmin.bas.
        Optionen("AlreViaPro II", Function() frmAlreVia.J_rtbMessageboxUebergeben)
        Erstellen(datei("can.inc"))
        Assert.Contains("Function Read_Motor_EngineData_EngineSpeed(", File.ReadAllText(datei("can.inc")))
        Assert.Contains("''' Receiving the message Motor_EngineData from the message box.", File.ReadAllText(datei("can.inc")))
        Assert.Contains("Motor_EngineData_EngineSpeed", File.ReadAllText(datei("can.DEF")))
        Assert.Contains("Signal_Signalname0=EngineSpeed", File.ReadAllText(datei("can.set")))
        Assert.False(File.Exists(datei("can_msgadmin.bas")))
        Optionen("AlreViaPro II", Function() frmAlreVia.J_rtnMessageboxDynamisch)
        ' GearboxInfo is the one message with a 29-bit identifier. Switching it off leaves only
        ' 11-bit ones for the dynamic boxes. With all messages active, the refusal test in this
        ' class gets an Error window instead.
        Ausfuehren(Sub() Nachricht("GearboxInfo")("MessageAktiv") = False)
        Erstellen(datei("dyn.inc"))
        ' With dynamic boxes further files appear beside the include, all named after its base
        ' name dyn, and the project file .abp refers to the work module.
        Assert.All({"dyn.inc", "dyn.DEF", "dyn.set", "dyn_msgadmin.bas", "dyn.abp", "dyn_work.bas"}, Sub(n) Assert.True(File.Exists(datei(n)), n))
        Assert.Contains("dyn_work.bas", File.ReadAllText(datei("dyn.abp")))
    End Sub

    ''' <summary>
    ''' Im CANdb-Grid hinunter zu den Signalen von DisplayStatus, Mode angehakt; das Verlassen des
    ''' Grids (dgCANdb_MouseLeave) übernimmt das Häkchen in die Auswahl. Nach File → New auf dieser
    ''' Ebene öffnet der Link der zweiten Unit deren Nachrichten.
    ''' </summary>
    <Fact>
    Public Sub Ein_im_Grid_angehaktes_Signal_steht_allein_in_der_Auswahl_und_im_Include()
        Dim strInc As String = Path.Combine(Neu("Fahrzeug.dbc"), "eins.inc")
        ' Each Oeffnen goes one level down: row 0 opens the CANdb's units, row 1 the second unit
        ' Display, and row 0 its message DisplayStatus, so the grid shows that message's signals.
        ' Haken(1) ticks Mode. Only the MouseLeave on the grid moves the tick into tSelection,
        ' which Gewaehlt then reads.
        Ausfuehren(Sub()
                       For Each intZeile In {0, 1, 0}
                           Oeffnen(intZeile)
                       Next
                       Haken(1)
                       Maus("OnMouseLeave", EventArgs.Empty)
                       Assert.Equal("Mode", Gewaehlt())
                   End Sub)
        Erstellen(strInc)
        ' The regex collects the name of every line starting "Function Read_". Comparing with a
        ' one-element array proves that Mode's read routine is the only one in the include.
        Assert.Equal({"Read_Display_DisplayStatus_Mode"}, Regex.Matches(File.ReadAllText(strInc), "(?m)^Function (Read_\w+)").Cast(Of Match).Select(Function(m) m.Groups(1).Value))
        ' A second Neu clears the data and reloads the file. Opening row 0 and then row 1 must
        ' again lead to Display's messages.
        Neu("Fahrzeug.dbc")
        Ausfuehren(Sub()
                       Oeffnen(0)
                       Oeffnen(1)
                       ' The CurrencyManager for the grid's DataSource and DataMember holds the
                       ' rows the grid shows at its current level, so the test reads them instead
                       ' of the drawn grid.
                       Dim nachrichten As IList = CType(Haupt.BindingContext(Haupt.dgCANdb.DataSource, Haupt.dgCANdb.DataMember), CurrencyManager).List
                       Assert.Equal("DisplayStatus", Assert.Single(nachrichten.Cast(Of DataRowView)).Item("MessageName"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Create_Simulink_files_schreibt_je_Nachricht_Read_und_Write()
        Dim strOrdner As String = Neu("Fahrzeug.dbc")
        Optionen("Simulink", Function() frmAlreVia.J_rtnMessageboxDynamisch)
        ' GearboxInfo is switched off so that only 11-bit messages remain for the dynamic boxes.
        Ausfuehren(Sub() Nachricht("GearboxInfo")("MessageAktiv") = False)
        Try
            ' Cancel im Ordner-Dialog schreibt nichts, auch nicht in den voreingestellten Ordner.
            Antworten.Bei(Sub()
                              ' The path label is preset to the test folder before each click. The
                              ' files go into the subfolder ADcandb_Fahrzeug, named after the
                              ' loaded CANdb, which must not exist after the cancelled run.
                              Haupt.J_lblSimulinkPfadMerker.Text = strOrdner
                              Haupt.mnuErstellen.PerformClick()
                          End Sub, "Cancel")
            Assert.False(Directory.Exists(Path.Combine(strOrdner, "ADcandb_Fahrzeug")))
            ' The second run accepts the folder dialog with its AcceptButton.
            Antworten.Bei(Sub()
                              Haupt.J_lblSimulinkPfadMerker.Text = strOrdner
                              Haupt.mnuErstellen.PerformClick()
                          End Sub, "")
        Finally
            ' Restored in Finally, so a failing step above still leaves the AlreViaPro II setting
            ' for the following tests.
            Optionen("AlreViaPro II", Function() frmAlreVia.J_rtbMessageboxUebergeben)
        End Try
        Dim dateien() As String = {"ADcandbMessageList.txt", "Read_Motor_EngineData.txt", "Write_Motor_EngineData.txt"}
        ' Where keeps only the names that exist. Equality with the full array therefore proves all
        ' three files were written, and a failure shows which ones are missing.
        Assert.Equal(dateien, dateien.Where(Function(n) File.Exists(Path.Combine(strOrdner, "ADcandb_Fahrzeug", n))))
    End Sub

    ''' <summary>
    ''' Pressure als Float mit Faktor 0.5 und Offset 10: Write_ speichert den Wert so skaliert, wie Read_
    ''' ihn zurückrechnet; Read_ des vorzeichenbehafteten EngineTemp prüft nur das Vorzeichenbit.
    ''' </summary>
    <Fact>
    Public Sub Create_Include_Write_und_Read_eines_Signals_rechnen_gleich()
        ' Neu without names only starts a new project. The folder holds an unloaded copy of
        ' Fahrzeug.dbc that can be edited first.
        Dim strOrdner As String = Neu()
        Dim strDbc As String = Path.Combine(strOrdner, "Fahrzeug.dbc")
        ' The signal with unit "bar", Pressure, gets factor 0.5 and offset 10 instead of 1 and 0.
        File.WriteAllText(strDbc, File.ReadAllText(strDbc).Replace("(1,0) [0|0] ""bar""", "(0.5,10) [0|0] ""bar"""))
        Ausfuehren(Sub() Haupt.ladeCANdb(False, strDbc, False))
        Optionen("AlreViaPro II", Function() frmAlreVia.J_rtbMessageboxUebergeben)
        Erstellen(Path.Combine(strOrdner, "s.inc"))
        Dim strInc As String = File.ReadAllText(Path.Combine(strOrdner, "s.inc"))
        ' Matches from the routine header at a line start (m), lazily across lines (s), to the
        ' first END directly followed by SUB or FUNCTION, ignoring case (i). Each assertion
        ' therefore looks only inside one routine.
        Dim routine = Function(strKopf As String) Regex.Match(strInc, "(?sim)^" & strKopf & "\(.*?END(SUB|FUNCTION)").Value
        ' Worked through, a raw value of 20 reads as 20 * 0.5 + 10 = 20, and writing 20 stores (20
        ' - 10) / 0.5 = 20, so Write_ and Read_ undo each other.
        Assert.Contains("Read_Motor_EngineData_Pressure = CAST_LONGTOFLOAT(ret) * 0.5 + 10", routine("Function Read_Motor_EngineData_Pressure"))
        Assert.Contains("Fvalue = (value - 10) / 0.5", routine("SUB Write_Motor_EngineData_Pressure"))
        ' For the signed EngineTemp the read routine tests the sign bit by masking ret with
        ' buffer1.
        Assert.Contains("IF ((ret AND buffer1) = buffer1) THEN", routine("Function Read_Motor_EngineData_EngineTemp"))
    End Sub

    ''' <summary>Multiple channel auf AlreViaGold: Init_all ruft jedes Init_ mit seinem einen Parameter, dem Kanal j.</summary>
    <Fact>
    Public Sub Create_Include_Multiple_channel_auf_Gold_ruft_Init_mit_dem_Kanal()
        Dim strInc As String = Path.Combine(Neu("Fahrzeug.dbc"), "gold.inc")
        ' Gold with dynamic boxes and multiple channels; GearboxInfo is switched off so that only
        ' 11-bit messages remain.
        Optionen("AlreViaGold", Function() frmAlreVia.J_rtnMessageboxDynamisch)
        Ausfuehren(Sub()
                       frmAlreVia.J_rdbcan_noMultible.Checked = True
                       Nachricht("GearboxInfo")("MessageAktiv") = False
                   End Sub)
        ' Finally clears the multiple-channel option and restores the default options even when
        ' generation throws.
        Try
            Erstellen(strInc)
        Finally
            Ausfuehren(Sub() frmAlreVia.J_rdbcan_noMultible.Checked = False)
            Optionen("AlreViaPro II", Function() frmAlreVia.J_rtbMessageboxUebergeben)
        End Try
        Dim strText As String = File.ReadAllText(strInc)
        ' Each Init_ routine takes the channel as its parameter can_no, and Init_all passes its
        ' loop variable j.
        Assert.Contains("SUB Init_Motor_EngineData(can_no)", strText)
        Assert.Contains("INIT_Motor_EngineData(j)", strText)
    End Sub

    ''' <summary>Auf der Signal-Ebene von DisplayStatus setzen die Float-Optionen nur die passenden Signale.</summary>
    <Fact>
    Public Sub Float_Optionen_gelten_auch_fuer_eine_einzelne_Nachricht()
        Neu("Fahrzeug.dbc")
        Ausfuehren(Sub()
                       ' Rows 0, 1, 0 lead to the signals of DisplayStatus, so only Brightness and
                       ' Mode are candidates here.
                       For Each intZeile In {0, 1, 0}
                           Oeffnen(intZeile)
                       Next
                       Dim floats = Function() String.Join(",", Haupt.tSignal.Select("Float = True").Select(Function(r) CStr(r("SignalName"))).OrderBy(Function(s) s))
                       ' Each option runs after mnuAlleInteger resets every Float flag, so each
                       ' result shows that option alone. Here l1 sets only Brightness. Over the
                       ' whole CANdb it also sets EngineSpeed, which lies outside this message.
                       Haupt.mnuAlleInteger.PerformClick()
                       Haupt.mnuEnabFloats_l1.PerformClick()
                       Assert.Equal("Brightness", floats())
                       Haupt.mnuAlleInteger.PerformClick()
                       Haupt.mnuEnabFloats_decimal.PerformClick()
                       Assert.Equal("Brightness,Mode", floats())
                   End Sub)
    End Sub

    ''' <summary>ScanDevice, beim ersten Aufruf mit einem leeren Array, liefert die Geräte des Stand-ins.</summary>
    <Fact>
    Public Sub ScanDevice_mit_leerem_Array_findet_die_Geraete()
        ' The variable lists 0x151 before 0x150, yet the array comes back sorted. The empty array
        ' is passed by reference and replaced with the two devices, and the return value is their
        ' count. The variable stays set for the rest of the test process.
        Environment.SetEnvironmentVariable("ALREVIA_DEVICES", "0x151,0x150")
        Dim geraete() As Short = {}
        Assert.Equal(2, AlreVia.ScanDevice(geraete))
        Assert.Equal(New Short() {&H150, &H151}, geraete)
    End Sub

    <Fact>
    Public Sub Create_Include_verweigert_gemischte_Ids_zu_viele_feste_Boxen_und_doppelte_Namen()
        Dim strOrdner As String = Neu("Fahrzeug.dbc")
        Dim strInc As String = Path.Combine(strOrdner, "x.inc")
        Optionen("AlreViaPro II", Function() frmAlreVia.J_rtnMessageboxDynamisch)
        ' All messages active with dynamic boxes mixes 11-bit and 29-bit identifiers. The save
        ' dialog is followed by an Error window, answered OK, and no include is written.
        Assert.Equal({"Save Include", "Error"}, Erstellen(strInc, "OK"))
        Assert.False(File.Exists(strInc))
        ' Three copies of the same file give every message three times. With fixed boxes this ends
        ' in Configurationerror, again without a file.
        Neu("Fahrzeug.dbc", "B.dbc", "C.dbc")
        Optionen("AlreViaPro II", Function() frmAlreVia.J_rtbMessageboxFest)
        Assert.Equal({"Save Include", "Configurationerror"}, Erstellen(strInc, "OK"))
        Assert.False(File.Exists(strInc))
        ' With passed boxes the same three copies, whose message names are all duplicated, are
        ' refused with a window titled Bug.
        Optionen("AlreViaPro II", Function() frmAlreVia.J_rtbMessageboxUebergeben)
        Assert.Equal({"Save Include", "Bug"}, Erstellen(strInc, "OK"))
        Assert.False(File.Exists(strInc))
    End Sub

    ''' <summary>
    ''' main.StartApplication liest GB aus der Kommandozeile des Prozesses, und ein gestartetes
    ''' Programm fragt zuerst nach der Lizenz: der Test ruft hinter ihr, was der GB-Zweig aufruft.
    ''' </summary>
    <Fact>
    Public Sub Kommandozeile_GB_schreibt_das_Include_mit_allen_Nachrichten_als_Float()
        ' Neu without names leaves the folder unloaded. The steps below are the ones the GB branch
        ' performs, called directly on the interface thread because a started program would first
        ' ask for the license.
        Dim strInc As String = Path.Combine(Neu(), "gb.inc")
        Ausfuehren(Sub()
                       Haupt.ladeCANdb(False, Path.Combine(Path.GetDirectoryName(strInc), "Fahrzeug.dbc"), False)
                       ' The same handler serves both menu items. The sender passed decides
                       ' between activating all signals and making them all Float.
                       Haupt.mnuAlleAktivieren_Click(Haupt.mnuAlleAktivieren, Nothing)
                       Haupt.mnuAlleAktivieren_Click(Haupt.mnuAlleFloat, Nothing)
                       ' Quellcode_erstellen takes the path directly, so the test runs it with
                       ' Ausfuehren and no answered save dialog.
                       Haupt.Quellcode_erstellen(strInc, False, False)
                   End Sub)
        Assert.Contains("Read_Display_DisplayStatus_Mode", File.ReadAllText(strInc))
        ' The DEF file is written next to the include, with the same base name.
        Assert.True(File.Exists(Path.ChangeExtension(strInc, "DEF")))
    End Sub

    <Fact>
    Public Sub Exit_schliesst_das_Hauptfenster()
        ' A separate J_frmMain is created, so the shared main window stays open for the other
        ' tests. Its Exit menu item must dispose it.
        Ausfuehren(Sub()
                       Using f As New J_frmMain
                           f.mnuProgrammende.PerformClick()
                           Assert.True(f.IsDisposed)
                       End Using
                   End Sub)
    End Sub

End Class
