<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Die Aufgaben des Hauptfensters, wie ein Benutzer sie über die Menüs auslöst, auf der
''' Test-CANdb Daten\Fahrzeug.dbc (Nachrichten EngineData, GearboxInfo: Motor; DisplayStatus: Display).
''' </summary>
Partial Public Class ProgrammTests

    ''' <summary>File → New (Ja), dann die CANdbs des Ordners laden wie GB und Quellcode_erstellen.</summary>
    Private Shared Function Neu(ByVal ParamArray dateien() As String) As String
        ' Each call uses a new temporary folder holding a copy of Fahrzeug.dbc, so tests do not
        ' share files.
        Dim strOrdner As String = Ordner()
        ' File → New, answered Yes, clears the data of the one main window that all tests share.
        Antworten.Bei(Sub() Haupt.mnuNew.PerformClick(), "Yes")
        Ausfuehren(Sub()
                       For Each strDatei In dateien
                           ' Every other name is created as a copy of Fahrzeug.dbc.
                           ' Neu("Fahrzeug.dbc", "Anhang.dbc") thus loads two CANdbs with
                           ' identical content, in that order. With no names nothing is loaded and
                           ' only the folder is returned.
                           If strDatei <> "Fahrzeug.dbc" Then File.Copy(Path.Combine(strOrdner, "Fahrzeug.dbc"), Path.Combine(strOrdner, strDatei))
                           Haupt.ladeCANdb(False, Path.Combine(strOrdner, strDatei))
                       Next
                   End Sub)
        Return strOrdner
    End Function

    Private Shared Function Signal(ByVal strName As String) As DataRow
        ' Indexing with (0) throws when no signal has this name. With several CANdbs loaded it
        ' returns the first match.
        Return Haupt.tSignal.Select("SignalName = '" & strName & "'")(0)
    End Function

    Private Shared Function Nachricht(ByVal strName As String) As DataRow
        ' Same lookup for messages; with copies of one file loaded this is the first of the
        ' equally named rows.
        Return Haupt.tMessage.Select("MessageName = '" & strName & "'")(0)
    End Function

    Private Shared Function Gewaehlt() As String
        ' Sorted and comma-joined, so the result does not depend on row order and is "" for an
        ' empty selection.
        Return String.Join(",", Haupt.tSelection.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("SignalName"))).OrderBy(Function(s) s))
    End Function

    ''' <summary>Ein Häkchen in Spalte 0 der Zeile: der erste Klick wählt die Zelle, der zweite hakt.</summary>
    Private Shared Sub Haken(ByVal intZeile As Integer)
        ' Adding 5 puts the click inside the cell, clear of its border.
        Dim zelle As Rectangle = Haupt.dgCANdb.GetCellBounds(intZeile, 0)
        Klick(zelle.X + 5, zelle.Y + 5)
        Klick(zelle.X + 5, zelle.Y + 5)
    End Sub

    ''' <summary>Eine Ebene tiefer im CANdb-Grid: Häkchen, "+" im Zeilenkopf (steht dort kein "-"), dann der Link unter der Zeile.</summary>
    Private Shared Sub Oeffnen(ByVal intZeile As Integer)
        ' Tick first, then expand: X - 3 lies in the row header left of the cell, where the "+"
        ' is, and Bottom + 4 hits the link drawn just under the expanded row. IsExpanded avoids
        ' clicking a "-", which would collapse the row again.
        Dim zelle As Rectangle = Haupt.dgCANdb.GetCellBounds(intZeile, 0)
        Haken(intZeile)
        If Not Haupt.dgCANdb.IsExpanded(intZeile) Then Klick(zelle.X - 3, zelle.Y + 5)
        Klick(zelle.X + 5, zelle.Bottom + 4)
    End Sub

    <Fact>
    Public Sub Open_CANdb_laedt_mehrere_Dateien_ueber_den_Dialog()
        ' Neu loads both files only to create Anhang.dbc. File → New clears them again, and each
        ' file is then loaded through the open dialog, accepted with its AcceptButton.
        Dim strOrdner As String = Neu("Fahrzeug.dbc", "Anhang.dbc")
        Antworten.Bei(Sub() Haupt.mnuNew.PerformClick(), "Yes")
        For Each strDatei In {"Fahrzeug.dbc", "Anhang.dbc"}
            Antworten.Bei(Sub()
                              Haupt.OpenFileDialog.FileName = Path.Combine(strOrdner, strDatei)
                              Haupt.mnuCANdbLaden.PerformClick()
                          End Sub, "")
        Next
        Ausfuehren(Sub()
                       ' Each file has two units and six signals, so two files give 2 CANdbs, 4
                       ' units and 12 signals. The path label holds the last file opened.
                       Assert.Equal(2, Haupt.tCANdb.Rows.Count)
                       Assert.Equal(4, Haupt.tUnit.Rows.Count)
                       Assert.Equal(12, Haupt.tSignal.Rows.Count)
                       Assert.Equal(Path.Combine(strOrdner, "Anhang.dbc"), Haupt.J_lblCANdbPfadMerker.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Der_dbc_Leser_unterscheidet_Id_Laenge_Byte_Reihenfolge_Vorzeichen_und_Float()
        Neu("Fahrzeug.dbc")
        Ausfuehren(Sub()
                       Assert.Equal({"Display", "Motor"}, Haupt.tUnit.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Unitname"))).OrderBy(Function(s) s))
                       Assert.Equal(3, Haupt.tMessage.Rows.Count)
                       ' EngineData has the 11-bit id 100, and GearboxInfo the extended 29-bit id
                       ' 528.
                       Assert.Equal({"11 bit", "100", "False"}, {Nachricht("EngineData")("ID_Length"), Nachricht("EngineData")("ID"), Nachricht("EngineData")("Extendet").ToString})
                       Assert.Equal({"29 bit", "528", "True"}, {Nachricht("GearboxInfo")("ID_Length"), Nachricht("GearboxInfo")("ID"), Nachricht("GearboxInfo")("Extendet").ToString})
                       Assert.Equal({"Motorola", "DST_Unsigned"}, {Signal("Gear")("Format"), Signal("Gear")("Typ")})
                       ' The comma is replaced so that the check holds under a culture that writes
                       ' 0,25.
                       Assert.Equal({"Intel", "DST_Unsigned", "0.25"}, {Signal("EngineSpeed")("Format"), Signal("EngineSpeed")("Typ"), Signal("EngineSpeed")("Multiplier").ToString.Replace(",", ".")})
                       Assert.Equal({"DST_Signed", "-40", "degC"}, {Signal("EngineTemp")("Typ"), Signal("EngineTemp")("Offset").ToString, Signal("EngineTemp")("Physical unit")})
                       Assert.Equal("DST_Float", Signal("Pressure")("Typ"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Group_commands_waehlen_und_setzen_Datentypen()
        Neu("Fahrzeug.dbc")
        Ausfuehren(Sub()
                       Dim floats = Function() String.Join(",", Haupt.tSignal.Select("Float = True").Select(Function(r) CStr(r("SignalName"))).OrderBy(Function(s) s))
                       ' Select all puts all six signals into the selection and enables Create.
                       ' Select none at the end empties it and disables Create again.
                       Haupt.mnuAlleAktivieren.PerformClick()
                       Assert.Equal("Brightness,EngineSpeed,EngineTemp,Gear,Mode,Pressure", Gewaehlt())
                       Assert.True(Haupt.mnuErstellen.Enabled)
                       Haupt.mnuAlleFloat.PerformClick()
                       Assert.Equal(6, Haupt.tSignal.Select("Float = True").Length)
                       Haupt.mnuAlleInteger.PerformClick()
                       Assert.Equal("", floats())
                       ' l1 and decimal add to the Float flags without clearing them: l1 gives
                       ' Brightness and EngineSpeed, and decimal then adds only Mode.
                       Haupt.mnuEnabFloats_l1.PerformClick()
                       Assert.Equal("Brightness,EngineSpeed", floats())
                       Haupt.mnuEnabFloats_decimal.PerformClick()
                       Assert.Equal("Brightness,EngineSpeed,Mode", floats())
                       Haupt.mnuAlleDeaktivieren.PerformClick()
                       Assert.Equal("", Gewaehlt())
                       Assert.False(Haupt.mnuErstellen.Enabled)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Zwei CANdbs; zu den Units der ersten und mit dem Zurück-Pfeil wieder hinauf, dann Select all:
    ''' das Häkchen der ersten ist gezeichnet wie das der zweiten, und nach ihrem Link bleibt es.
    ''' </summary>
    <Fact>
    Public Sub Nach_Select_all_zeigt_und_behaelt_das_Grid_die_Haekchen_jeder_Zeile()
        Neu("Fahrzeug.dbc", "Anhang.dbc")
        Ausfuehren(Sub()
                       ' The row header click expands the first CANdb, and the link below the row
                       ' opens its units.
                       Dim zelle As Rectangle = Haupt.dgCANdb.GetCellBounds(0, 0)
                       Klick(zelle.X - 3, zelle.Y + 5)
                       Klick(zelle.X + 5, zelle.Bottom + 4)
                       ' The back arrow's rectangle is a private field of DataGrid, read by
                       ' reflection. Clicking just inside its corner returns to the CANdb level.
                       Dim zurueck As Rectangle = GetType(DataGrid).GetField("back_button_rect", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Haupt.dgCANdb)
                       Klick(zurueck.X + 3, zurueck.Y + 3)
                       Haupt.mnuAlleAktivieren.PerformClick()
                       Using bild As New Bitmap(Haupt.dgCANdb.Width, Haupt.dgCANdb.Height)
                           Haupt.dgCANdb.DrawToBitmap(bild, New Rectangle(Point.Empty, bild.Size))
                           ' Range(-4, 9) spans -4 to 4, so each row yields the 81 pixels of a 9
                           ' by 9 square around X + 23, Y + 7 of its first cell. Equal sequences
                           ' mean the first row's tick is drawn exactly like the second's.
                           Dim kaestchen = Function(z As Integer) Enumerable.Range(-4, 9).SelectMany(Function(dy) Enumerable.Range(-4, 9).Select(Function(dx) bild.GetPixel(Haupt.dgCANdb.GetCellBounds(z, 0).X + 23 + dx, Haupt.dgCANdb.GetCellBounds(z, 0).Y + 7 + dy)))
                           Assert.Equal(kaestchen(1), kaestchen(0))
                       End Using
                       zelle = Haupt.dgCANdb.GetCellBounds(0, 0)
                       ' After following the first CANdb's link, its CANdbAktiv must still be
                       ' True.
                       Klick(zelle.X + 5, zelle.Bottom + 4)
                       Assert.True(CBool(Haupt.tCANdb.Rows(0)("CANdbAktiv")))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Ein_Haekchen_und_ein_Zeilenwechsel_bringen_das_Signal_in_die_Auswahl()
        Neu("Fahrzeug.dbc")
        Ausfuehren(Sub()
                       ' The flags are set along the whole path (CANdb, unit, message, signal),
                       ' and blnRowChangednmerker marks a pending row change for the program to
                       ' process.
                       Haupt.tCANdb.Rows(0)("CANdbAktiv") = True
                       Nachricht("EngineData").GetParentRow("UnitToMessage")("UnitAktiv") = True
                       Nachricht("EngineData")("MessageAktiv") = True
                       Signal("EngineSpeed")("SignalAktiv") = True
                       Haupt.blnRowChangednmerker = True
                   End Sub)
        ' tmrUpdate ticks in the program's own message loop.
        Dim bis As Date = Now.AddSeconds(5)
        ' Polling runs on the test thread, outside Ausfuehren, so the interface thread is free to
        ' run the timer. After five seconds the loop gives up and the assertion reports the
        ' result.
        Do While Haupt.blnRowChangednmerker And Now < bis
            Threading.Thread.Sleep(50)
        Loop
        Ausfuehren(Sub() Assert.Equal("EngineSpeed", Gewaehlt()))
    End Sub

    <Fact>
    Public Sub View_zeigt_CANdb_und_Auswahl_und_Ids_dezimal_oder_hexadezimal()
        Neu("Fahrzeug.dbc")
        Ausfuehren(Sub()
                       ' Both views are switched on first, whatever an earlier test left, because
                       ' each click toggles.
                       If Not Haupt.mnuAuswahl.Checked Then Haupt.mnuAuswahl.PerformClick()
                       If Not Haupt.mnuCANdb.Checked Then Haupt.mnuCANdb.PerformClick()
                       Assert.True(Haupt.Panel1.Visible And Haupt.Panel2.Visible And Haupt.Splitter1.Visible)
                       ' Hiding the CANdb view hides Panel2 and unticks its check box while Panel1
                       ' stays visible. The next click shows it again.
                       Haupt.mnuCANdb.PerformClick()
                       Assert.False(Haupt.Panel2.Visible Or Haupt.J_chbAnsichtCANdb.Checked)
                       Assert.True(Haupt.Panel1.Visible)
                       Haupt.mnuCANdb.PerformClick()
                       Haupt.mnuHEX.PerformClick()
                       ' 528 in hexadecimal is 210 (2 * 256 + 1 * 16), and DEC turns it back.
                       Assert.Equal("210", Nachricht("GearboxInfo")("ID"))
                       Haupt.mnuDEC.PerformClick()
                       Assert.Equal("528", Nachricht("GearboxInfo")("ID"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Setup_speichern_neu_und_wieder_oeffnen()
        Dim strOrdner As String = Neu("Fahrzeug.dbc")
        Dim strSetup As String = Path.Combine(strOrdner, "a.set")
        ' Select all gives six selected signals numbered from 0, so the setup contains
        ' Signal_Signalname5. It also stores form settings under J_Objekt keys.
        Ausfuehren(Sub() Haupt.mnuAlleAktivieren.PerformClick())
        Antworten.Bei(Sub()
                          Haupt.Setup.Dateiname = strSetup
                          Haupt.mnuSetupSpeichernAls.PerformClick()
                      End Sub, "")
        Dim strInhalt As String = File.ReadAllText(strSetup)
        Assert.Contains("Signal_Signalname5=", strInhalt)
        Assert.Contains("J_Objekt\J_frmCalculationProcess\", strInhalt)
        ' After File → New no signals remain, so the counts below come from the setup alone.
        Antworten.Bei(Sub() Haupt.mnuNew.PerformClick(), "Yes")
        Ausfuehren(Sub() Assert.Equal(0, Haupt.tSignal.Rows.Count))
        ' The open dialog is accepted as offered. The window title then ends with the path of
        ' a.set, which shows that the setup saved above is the one loaded.
        Antworten.Bei(Sub() Haupt.mnuSetupLaden.PerformClick(), "")
        Ausfuehren(Sub()
                       Assert.Equal(6, Haupt.tSelection.Rows.Count)
                       Assert.EndsWith(strSetup, Haupt.Text)
                       ' Save runs inside Ausfuehren, where no window is answered, and writes back
                       ' to the same file. The first signal is then stored as inactive.
                       Haupt.mnuAlleDeaktivieren.PerformClick()
                       Haupt.mnuSetupSpeichern.PerformClick()
                   End Sub)
        Assert.Contains("Signal_SignalAktiv0=False", File.ReadAllText(strSetup))
    End Sub

    ''' <summary>Ein auf der Signal-Ebene gespeichertes Setup: nach File → New öffnet Open Setup wieder diese Ebene.</summary>
    <Fact>
    Public Sub Open_Setup_oeffnet_die_gespeicherte_Ebene()
        Dim strSetup As String = Path.Combine(Neu("Fahrzeug.dbc"), "ebene.set")
        Ausfuehren(Sub()
                       ' Rows 0, 0, 1 lead to the CANdb, then its first unit Motor, then that
                       ' unit's second message GearboxInfo, whose only signal is Gear.
                       For Each intZeile In {0, 0, 1}
                           Oeffnen(intZeile)
                       Next
                   End Sub)
        Antworten.Bei(Sub()
                          Haupt.Setup.Dateiname = strSetup
                          Haupt.mnuSetupSpeichernAls.PerformClick()
                      End Sub, "")
        Antworten.Bei(Sub() Haupt.mnuNew.PerformClick(), "Yes")
        Antworten.Bei(Sub() Haupt.mnuSetupLaden.PerformClick(), "")
        Ausfuehren(Sub()
                       ' After loading, the grid is again at the signal level of GearboxInfo, so
                       ' its list holds only Gear.
                       Dim signale As IList = CType(Haupt.BindingContext(Haupt.dgCANdb.DataSource, Haupt.dgCANdb.DataMember), CurrencyManager).List
                       Assert.Equal("Gear", Assert.Single(signale.Cast(Of DataRowView)).Item("SignalName"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub Update_from_CANdb_uebernimmt_Aenderungen_der_Datei()
        Dim strOrdner As String = Neu("Fahrzeug.dbc")
        Dim strDbc As String = Path.Combine(strOrdner, "Fahrzeug.dbc")
        Ausfuehren(Sub() Haupt.mnuAlleAktivieren.PerformClick())
        Dim strText As String = File.ReadAllText(strDbc)
        ' Cutting from "BO_ 200" up to the comments removes DisplayStatus, as the assertion below
        ' confirms. A new signal Oil is inserted before Pressure.
        strText = strText.Substring(0, strText.IndexOf("BO_ 200")) & strText.Substring(strText.IndexOf("CM_"))
        File.WriteAllText(strDbc, strText.Replace(" SG_ Pressure", " SG_ Oil : 40|8@1+ (1,0) [0|255] """" Display" & vbLf & " SG_ Pressure"))
        Ausfuehren(Sub()
                       ' The update keeps the selection of the signals that still exist and drops
                       ' those of the removed message. The new Oil stays inactive.
                       Haupt.mnuCANdbUpdaten.PerformClick()
                       Assert.Empty(Haupt.tMessage.Select("MessageName = 'DisplayStatus'"))
                       Assert.False(CBool(Signal("Oil")("SignalAktiv")))
                       Assert.Equal("EngineSpeed,EngineTemp,Gear,Pressure", Gewaehlt())
                   End Sub)
    End Sub

    <Fact>
    Public Sub Link_to_similar_CANdb_tauscht_die_eine_CANdb_aus()
        Dim strOrdner As String = Neu("Fahrzeug.dbc", "Anhang.dbc")
        ' With two CANdbs loaded, Link opens exactly one window, answered OK, and no open dialog
        ' follows.
        Assert.Single(Antworten.Bei(Sub() Haupt.mnuCANdbLink.PerformClick(), "OK"))
        Neu("Fahrzeug.dbc")
        Dim strAehnlich As String = Path.Combine(strOrdner, "Aehnlich.dbc")
        Dim strText As String = File.ReadAllText(Path.Combine(strOrdner, "Fahrzeug.dbc"))
        ' Aehnlich.dbc is Fahrzeug.dbc without the text from the "BO_ 2147484176" line up to "BO_
        ' 200", which the assertions below show to be GearboxInfo.
        File.WriteAllText(strAehnlich, strText.Substring(0, strText.IndexOf("BO_ 2147484176")) & strText.Substring(strText.IndexOf("BO_ 200")))
        ' Selecting all before the link lets the test check which selections survive. The open
        ' dialog is accepted with the preset file.
        Antworten.Bei(Sub()
                          Haupt.mnuAlleAktivieren.PerformClick()
                          Haupt.OpenFileDialog.FileName = strAehnlich
                          Haupt.mnuCANdbLink.PerformClick()
                      End Sub, "")
        Ausfuehren(Sub()
                       Assert.Equal(strAehnlich, Haupt.tCANdb.Rows(0)("CANdbName"))
                       Assert.Empty(Haupt.tMessage.Select("MessageName = 'GearboxInfo'"))
                       ' CANdbName now holds the new path. Five of the six signals stay active:
                       ' all but Gear, which belonged to GearboxInfo.
                       Assert.Equal(5, Haupt.tSignal.Select("SignalAktiv = True").Length)
                   End Sub)
    End Sub

    ''' <summary>
    ''' Press steht vor Pressure, dessen SIG_VALTYPE_-Zeile es nicht betrifft.
    ''' </summary>
    <Fact>
    Public Sub Der_dbc_Leser_nimmt_nur_den_eigenen_Wertetyp()
        Dim strDbc As String = Path.Combine(Neu(), "Praefix.dbc")
        ' Press is inserted before Pressure, and its name is a prefix of Pressure. The value-type
        ' line of Pressure makes it Float, and Press must stay unsigned.
        File.WriteAllText(strDbc, File.ReadAllText(Path.Combine(Path.GetDirectoryName(strDbc), "Fahrzeug.dbc")).Replace(" SG_ Pressure", " SG_ Press : 56|8@1+ (1,0) [0|255] """" Display" & vbLf & " SG_ Pressure"))
        Ausfuehren(Sub()
                       Assert.True(Haupt.ladeCANdb(False, strDbc))
                       Assert.Equal({"DST_Unsigned", "DST_Float"}, {Signal("Press")("Typ"), Signal("Pressure")("Typ")})
                   End Sub)
    End Sub

    ''' <summary>
    ''' Das Hauptfenster hat CANdbName als Schlüssel, und zieht der Benutzer den Splitter hinauf
    ''' oder vergrößert das Fenster, so endet das CANdb-Grid am Splitter über der Auswahl.
    ''' </summary>
    <Fact>
    Public Sub Das_Hauptfenster_hat_seinen_Schluessel_und_teilt_den_Platz_am_Splitter()
        Ausfuehren(Sub()
                       ' tCANdb is keyed by CANdbName alone, which holds a file's path, so each
                       ' path can appear in only one row.
                       Assert.Equal({"CANdbName"}, Haupt.tCANdb.PrimaryKey.Select(Function(c) c.ColumnName))
                       Using f As New J_frmMain
                           ' A separate J_frmMain is used. After the splitter is set to 200 and
                           ' the window enlarged, Panel1 keeps 200 pixels. The gap between the
                           ' bottom of Panel2 and the top of Panel1 is at most the splitter's
                           ' height.
                           f.Splitter1.SplitPosition = 200
                           f.ClientSize = New Size(816, 700)
                           Assert.Equal(200, f.Panel1.Height)
                           Assert.InRange(f.Panel1.Top - f.Panel2.Bottom, 0, f.Splitter1.Height)
                       End Using
                   End Sub)
    End Sub

    ''' <summary>
    ''' Zwei CANdbs; der Benutzer öffnet die erste Unit der zweiten. Ihre Id wird gemerkt, und nach
    ''' dem Laden einer dritten CANdb zeigt das Grid wieder deren Nachrichten.
    ''' </summary>
    <Fact>
    Public Sub Eine_Unit_der_zweiten_CANdb_bleibt_auch_nach_dem_Laden_geoeffnet()
        Dim strOrdner As String = Neu("Fahrzeug.dbc", "Anhang.dbc")
        File.Copy(Path.Combine(strOrdner, "Fahrzeug.dbc"), Path.Combine(strOrdner, "Dritte.dbc"))
        ' Reads the MessageUnit of every row the grid currently shows.
        Dim nachrichten = Function() CType(Haupt.BindingContext(Haupt.dgCANdb.DataSource, Haupt.dgCANdb.DataMember), CurrencyManager).List.Cast(Of DataRowView).Select(Function(r) CInt(r("MessageUnit")))
        Ausfuehren(Sub()
                       ' Opens the second CANdb's units, then that CANdb's first unit. The stored
                       ' CanDbId must be the CANdb of the stored UnitId.
                       Oeffnen(1)
                       Oeffnen(0)
                       Assert.Equal(Haupt.CanDbId, CInt(Haupt.tUnit.Select("UnitId = " & Haupt.UnitId)(0)("UnitCANdb")))
                       ' After loading a third file the grid must still be at the message level
                       ' and show only rows of the remembered unit. NotEmpty comes first because
                       ' All would pass on an empty list.
                       Haupt.ladeCANdb(False, Path.Combine(strOrdner, "Dritte.dbc"))
                       Assert.Equal("CANdb.CANdbToUnit.UnitToMessage", Haupt.dgCANdb.DataMember)
                       Assert.NotEmpty(nachrichten())
                       Assert.All(nachrichten(), Sub(u) Assert.Equal(Haupt.UnitId, u))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Die erste CANdb bekommt nachträglich die Unit Gateway, die die zweite schon hat: ein
    ''' gespeichertes Setup öffnet beide wieder, jede mit ihrer Nachricht.
    ''' </summary>
    <Fact>
    Public Sub Ein_Setup_mit_gleich_benannten_Units_zweier_CANdbs_oeffnet_beide()
        Dim strOrdner As String = Neu()
        Dim strDbc As String = Path.Combine(strOrdner, "Fahrzeug.dbc")
        ' Inserts the message GatewayInfo of a new unit Gateway before the comment section.
        Dim strGateway As String = File.ReadAllText(strDbc).Replace("CM_ BO_", "BO_ 300 GatewayInfo: 1 Gateway" & vbLf & " SG_ Hop : 0|8@1+ (1,0) [0|255] """" Motor" & vbLf & vbLf & "CM_ BO_")
        File.WriteAllText(Path.Combine(strOrdner, "Anhang.dbc"), strGateway)
        Ausfuehren(Sub()
                       ' Fahrzeug.dbc is loaded, then Anhang.dbc with Gateway. Fahrzeug.dbc is
                       ' then overwritten and reloaded from the same path, which gives the first
                       ' CANdb a Gateway unit too.
                       Haupt.ladeCANdb(False, strDbc)
                       Haupt.ladeCANdb(False, Path.Combine(strOrdner, "Anhang.dbc"))
                       File.WriteAllText(strDbc, strGateway)
                       Haupt.ladeCANdb(False, strDbc)
                   End Sub)
        Antworten.Bei(Sub()
                          Haupt.Setup.Dateiname = Path.Combine(strOrdner, "gateway.set")
                          Haupt.mnuSetupSpeichernAls.PerformClick()
                      End Sub, "")
        Antworten.Bei(Sub() Haupt.mnuNew.PerformClick(), "Yes")
        ' Only the open dialog appears while the setup loads; any further window would add a title
        ' and fail Single.
        Assert.Single(Antworten.Bei(Sub() Haupt.mnuSetupLaden.PerformClick(), ""))
        Ausfuehren(Sub()
                       Dim gateways() As DataRow = Haupt.tUnit.Select("Unitname = 'Gateway'")
                       ' Two Gateway units with different UnitCANdb, each with exactly one
                       ' message, show that neither unit's message went to the other.
                       Assert.Equal(2, gateways.Select(Function(r) r("UnitCANdb")).Distinct.Count)
                       Assert.All(gateways, Sub(r) Assert.Single(r.GetChildRows("UnitToMessage")))
                   End Sub)
    End Sub

    ''' <summary>Fester Kanal mit übergebenen Boxen: TRANSMIT bekommt Modul und Kanal vor der Box.</summary>
    <Fact>
    Public Sub Create_Include_sendet_bei_festem_Kanal_mit_Modul_und_Kanal()
        Dim strInc As String = Path.Combine(Neu("Fahrzeug.dbc"), "fest.inc")
        Dim blnFest As Boolean
        Dim strAufruf As String = ""
        Optionen("AlreViaPro II", Function() frmAlreVia.J_rtbMessageboxUebergeben)
        Ausfuehren(Sub()
                       ' The fixed-channel setting is remembered before it is changed. The
                       ' expected call is built from the module address and channel number
                       ' currently on the form.
                       blnFest = frmAlreVia.J_rdbcan_noFixed.Checked
                       frmAlreVia.J_rdbcan_noFixed.Checked = True
                       strAufruf = "P2_TRANSMIT(" & frmAlreVia.J_nmbModuladresse.IntegerWert & "," & frmAlreVia.J_nmbKanalnummer.IntegerWert & ",send_msgbox)"
                   End Sub)
        Try
            Erstellen(strInc)
        Finally
            ' Switches back to flexible only if the channel was not fixed before the test.
            Ausfuehren(Sub() If Not blnFest Then frmAlreVia.J_rdbcan_noFlexible.Checked = True)
        End Try
        ' The tab prefix requires the call as an indented statement of its own.
        Assert.Contains(vbTab & strAufruf, File.ReadAllText(strInc))
    End Sub

    <Fact>
    Public Sub Options_Create_Bus_monitor_Calculation_process_About_und_Change_License()
        Neu("Fahrzeug.dbc")
        Ausfuehren(Sub() Haupt.mnuAlleAktivieren.PerformClick())
        ' The options window is confirmed with OK, after which its example label shows the Read_
        ' routine of EngineSpeed.
        Assert.Equal({"""Create"" Options"}, Antworten.Bei(Sub() Haupt.mnuAlreViaSystem.PerformClick(), "OK"))
        Ausfuehren(Sub() Assert.StartsWith("Function Read_Motor_EngineData_EngineSpeed", frmAlreVia.J_Lbl_BeispielRead.Text))
        ' The bus monitor options are cancelled. The check box is then set on the form directly:
        ' clearing it disables the Online menu, and setting it enables it again.
        Assert.Equal({"Bus Monitor Options"}, Antworten.Bei(Sub() Haupt.mnuOnlinemodus.PerformClick(), "Cancel"))
        Ausfuehren(Sub()
                       frmOnlineModus.J_ChbOnlineZulassen.Checked = True
                       frmOnlineModus.J_ChbOnlineZulassen.Checked = False
                       Assert.False(Haupt.mnuOnline.Enabled)
                       frmOnlineModus.J_ChbOnlineZulassen.Checked = True
                       Assert.True(Haupt.mnuOnline.Enabled)
                   End Sub)
        ' Item 2 of the settings menu opens Calculation Process.
        Assert.Equal({"Calculation Process"}, Antworten.Bei(Sub() Haupt.mnuEinstellungen.MenuItems(2).PerformClick(), "OK"))
        Assert.EndsWith(" ADcandb", Assert.Single(Antworten.Bei(Sub() Haupt.mnuAbout.PerformClick(), "OK")))
        ' With the license flag cleared, Change License opens three windows in turn, answered OK,
        ' OK, Cancel. Finally sets the flag back, because the startup in Oberflaeche set it True
        ' for every test.
        Variablen.blnLicenseOK = False
        Try
            Assert.Equal(3, Antworten.Bei(Sub() Haupt.mnuChangeLicense.PerformClick(), "OK", "OK", "Cancel").Count)
        Finally
            Variablen.blnLicenseOK = True
        End Try
    End Sub

End Class
