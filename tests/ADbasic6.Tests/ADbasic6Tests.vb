Imports System.IO
Imports Microsoft.Win32
Imports AlreVia.Driver

''' <summary>
''' Die Jobs von ADbasic6, angestoßen wie im Programm, auf dem Geräte-Stand-in mit den Geräten 1
''' und &amp;H150. HOME zeigt für die Tests auf einen eigenen Ordner (test.runsettings), die
''' Registry ist also ihre eigene; jeder Test beginnt ohne Compiler-Optionen darin.
''' </summary>
Public Class ADbasic6Tests
    Implements IDisposable

    ''' <summary>
    ''' Registry key below HKCU that holds the compiler options. Each test deletes it first. The
    ''' tests then read its "Addressen" subkey to see what the dialog stored or what it will read.
    ''' </summary>
    Private Const TiCoSchluessel As String = "Software\Pelrolin Meßtechnik GmbH\AlreVia\TiCo"
    ''' <summary>
    ''' Driver entry declared directly so a test can load a process file onto device &amp;H150
    ''' before the main window builds its process rows. A return of 0 counts as success.
    ''' </summary>
    Private Declare Function ADBload Lib "alrevia32.dll" (ByVal filename As String, ByVal DeviceNo As Short, ByVal msg As Short) As Short

    ''' <summary>
    ''' Runs once before any test builds a form. Every device list the forms build therefore sees
    ''' exactly devices 1 and &amp;H150.
    ''' </summary>
    Shared Sub New()
        Environment.SetEnvironmentVariable("ALREVIA_DEVICES", "1,0x150")
    End Sub

    Public Sub New()
        ' xUnit creates a new instance for every test, so each test starts with no stored options.
        ' The False argument keeps a missing key from throwing.
        Registry.CurrentUser.DeleteSubKeyTree(TiCoSchluessel, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Die Standardinstanz liest die Registry beim Erzeugen: jeder Test bekommt eine neue.
        Global.ADbasic6.My.MyProject.Forms.FCompilerOptions = Nothing
    End Sub

    <Fact>
    Public Sub Project_Settings_OK_and_Save_writes_back_and_returns_True_Cancel_changes_nothing()
        ' The same dialog is used twice on one settings object: Cancel first, then OK. Checks
        ' after the loop can then only reflect the OK round, and the Cancel round must leave
        ' StoreDeviceNo False.
        Dim P As New Projectsettings With {.Description = "alt"}
        P.PreBuild.Add("vorher")
        Dim Geaendert As Integer, Ergebnis As Boolean
        AddHandler P.EinstellungenGeaendert, Sub(x) Geaendert += 1
        Using F As New FProjectSettings
            For Each Knopf In {F.BAbbruch, F.BOKSave}
                Beantworten(Sub() Ergebnis = F.Anzeigen(P),
                            Sub(D)
                                F.CBDeviceNo.Checked = True
                                F.TBDescription.Text = "neu"
                                ' An empty line and a space-padded line. The expected result {"a",
                                ' "b"} shows that saving trims the lines and drops the empty one.
                                F.TBPreBuild.Text = "a" & vbCrLf & vbCrLf & " b "
                                Knopf.PerformClick()
                            End Sub)
                ' Anzeigen returns True only when the dialog was closed with OK.
                Assert.Equal(Knopf Is F.BOKSave, Ergebnis)
                Assert.Equal(Knopf Is F.BOKSave, P.StoreDeviceNo)
            Next
        End Using
        Assert.Equal("neu", P.Description)
        Assert.Equal({"a", "b"}, P.PreBuild)
        ' The change event fires once, for the OK round alone; Cancel raises nothing.
        Assert.Equal(1, Geaendert)
    End Sub

    <Fact>
    Public Sub Compiler_Options_OK_writes_the_registry_and_the_next_dialog_reads_it_back()
        Using F As New FCompilerOptions
            Beantworten(Sub() F.ShowDialog(),
                        Sub(D)
                            F.ComboBoxProcessor.Text = "T12"
                            F.ComboBoxTiCo.Text = "TiCo2"
                            ' The module entry "3" ends up as the integer CardId 3 in the
                            ' registry, as checked after the dialog closes.
                            F.ComboBoxModul.Text = "3"
                            F.DeviceBox1.DeviceNo_Setzen(1)
                            F.ButtonOK.PerformClick()
                        End Sub)
        End Using
        Assert.Equal(3, Registry.CurrentUser.OpenSubKey(TiCoSchluessel & "\Addressen").GetValue("CardId"))
        ' A fresh dialog reads the registry in its constructor, so every value set above must come
        ' back unchanged.
        Using F As New FCompilerOptions
            Assert.Equal({"T12", "TiCo2", "3", "1"}, {F.ComboBoxProcessor.Text, F.TiCo, F.ComboBoxModul.Text, F.DeviceBox1.Text})
            Assert.Equal(1S, F.shtDeviceNo)
        End Using
    End Sub

    <Fact>
    Public Sub Compiler_Options_refuse_a_device_number_that_is_not_configured()
        ' 7 is not among the configured devices 1 and &H150.
        Registry.CurrentUser.CreateSubKey(TiCoSchluessel & "\Addressen").SetValue("Linkaddresse", 7)
        Dim F As FCompilerOptions = Nothing
        Assert.Equal({"Device No. 7 (hex) is not configured. The device number has been changed."},
                     Meldungen_bei(Sub() F = New FCompilerOptions))
        Assert.Equal(1S, F.shtDeviceNo)
        F.Dispose()
    End Sub

    <Fact>
    Public Sub Compiler_Options_from_the_main_window_Cancel_restores_the_values_before()
        ' The main window's menu opens the default instance, so the test changes and inspects that
        ' instance and not a new one.
        Dim F = Global.ADbasic6.My.MyProject.Forms.FCompilerOptions
        ' Taken as strings so the arrays compare by value after Cancel.
        Dim Vorher = {F.TiCo, F.DeviceBox1.Text, F.CheckBoxDoNotUse.Checked.ToString}
        Dim GeraetGesperrt As Boolean
        Using H As New FHauptform
            Beantworten(AddressOf DirectCast(H.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems(1).PerformClick,
                        Sub(D)
                            F.ComboBoxTiCo.Text = "TiCo2"
                            F.DeviceBox1.DeviceNo_Setzen(1)
                            F.CheckBoxDoNotUse.Checked = True
                            ' Read while the dialog is open: checking the do-not-use box must
                            ' disable the device box. After Cancel it has to be enabled again.
                            GeraetGesperrt = Not F.DeviceBox1.Enabled
                            F.ButtonCancel.PerformClick()
                        End Sub)
        End Using
        Assert.True(GeraetGesperrt)
        Assert.Equal(Vorher, {F.TiCo, F.DeviceBox1.Text, F.CheckBoxDoNotUse.Checked.ToString})
        Assert.True(F.DeviceBox1.Enabled)
    End Sub

    <Fact>
    Public Sub Process_Options_take_hex_and_decimal_entries_into_the_header_of_the_editor_window()
        Using E As New FEditorFenster, F As New FProcessOptions
            Beantworten(Sub() F.Anzeigen(E),
                        Sub(D)
                            ' Source "&H1F" is typed in hex, but the hex/decimal button then
                            ' switches it. The header stores 31 with the source flagged decimal.
                            ' Mask "255" is decimal, value "&Hff" is hex, so only the value keeps
                            ' its hex flag.
                            F.RBProcess3.Checked = True
                            F.RBEventSourceExternal.Checked = True
                            F.TBSource.Text = "&H1F"
                            F.BAddressHexDez.PerformClick()
                            F.TBMask.Text = "255"
                            F.TBValue.Text = "&Hff"
                            F.BOK.PerformClick()
                        End Sub)
            With E.DateiInfo
                Assert.Equal({3, 31, 255, 255}, {.Processnumber, .TiCoSource, .TiCoMask, .TiCoValue})
                Assert.Equal({False, False, True}, {.TiCoSourceHex, .TiCoMaskHex, .TiCoValueHex})
            End With
            ' In the header the hex value is written "&HFF" in capitals, with its ampersand
            ' doubled in the label text.
            Assert.StartsWith("Process_Number = 3   Eventsource = External (31 And 255 equal &&HFF)",
                              E.Controls.OfType(Of StatusStrip).Single.Items(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub Process_Options_refuse_a_delay_below_1_and_entries_that_are_no_numbers()
        Dim Gueltig As New List(Of Boolean)
        Using E As New FEditorFenster, F As New FProcessOptions
            Dim Meldungen = Beantworten(Sub() F.Anzeigen(E),
                Sub(D)
                    ' Every modal window other than the dialog is a message and is closed with OK.
                    ' The dialog itself gets this handler once.
                    If D IsNot F Then D.DialogResult = DialogResult.OK : Exit Sub
                    ' Delays are checked one after another. "0" fails with the greater-than-0
                    ' message, "x" fails with the integer message, "1" passes. That gives the
                    ' first three entries False, False, True.
                    For Each Delay In {"0", "x", "1"}
                        F.TBInitialDelay.Text = Delay
                        Gueltig.Add(F.ValidateChildren())
                    Next
                    F.TBVersion.Text = "v"
                    ' A non-numeric version makes the transfer to the header return False without
                    ' a message, since only two messages are collected.
                    Gueltig.Add(F.Form_Nach_DateiInfo())
                    F.BAbbruch.PerformClick()
                End Sub)
            Assert.Equal({"Please enter a value greater than 0.", "Please enter an integer."}, Meldungen)
        End Using
        Assert.Equal({False, False, True, False}, Gueltig)
    End Sub

    <Fact>
    Public Sub Process_Options_OK_with_an_entry_that_is_no_number_says_so_and_keeps_the_dialog_and_the_header()
        Dim Offen As New List(Of Boolean), Maske As New List(Of Integer)
        Using E As New FEditorFenster, F As New FProcessOptions
            E.DateiInfo.Eventsource = ClassDateiInfo.eEventsource.External
            ' Trace of the four OKs. "v" leaves the version invalid. "zz" makes the mask invalid
            ' too. "7" fixes the mask, but the version is still "v". "2" makes every entry valid
            ' and closes the dialog. Three refusals give three messages.
            Dim Eingaben As New Queue(Of (TextBox, String))({(F.TBVersion, "v"), (F.TBMask, "zz"), (F.TBMask, "7"), (F.TBVersion, "2")})
            ' Jede Eingabe endet mit OK; bleibt der Dialog offen, kommt danach die nächste. Mono schließt
            ' einen Dialog erst nach einer zugestellten Meldung, wie dem Klick des Benutzers: Invalidate
            ' stellt eine zu.
            Dim Weiter As Action = Nothing
            ' Records whether the dialog is open and the header mask before each entry. It then
            ' types the entry and presses OK.
            Weiter = Sub()
                         Offen.Add(F.Visible)
                         Maske.Add(E.DateiInfo.TiCoMask)
                         Dim Eingabe = Eingaben.Dequeue()
                         Eingabe.Item1.Text = Eingabe.Item2
                         F.BOK.PerformClick()
                         F.Invalidate()
                         ' BeginInvoke queues the next entry behind the current click and its
                         ' message box. Weiter therefore runs once per queued entry.
                         If Eingaben.Count > 0 Then F.BeginInvoke(Weiter)
                     End Sub
            Dim Meldungen = Beantworten(Sub() F.Anzeigen(E),
                                        Sub(D) If D IsNot F Then D.DialogResult = DialogResult.OK Else Weiter())
            Assert.Equal(Enumerable.Repeat("Invalid integer value.", 3), Meldungen)
            Assert.Equal({True, True, True, True}, Offen)
            ' The mask in the header stays 0 even after "7" was typed. A refused OK leaves the
            ' header untouched, because the third OK failed on the version.
            Assert.Equal({0, 0, 0, 0}, Maske)
            Assert.Equal({7, 2}, {E.DateiInfo.TiCoMask, E.DateiInfo.Version})
        End Using
    End Sub

    <Fact>
    Public Sub ParseHexDezZahl_reads_hex_after_AmpH_and_decimal_and_refuses_the_rest()
        Dim Hex As Boolean
        ' Surrounding spaces and a lower-case "&h" are accepted.
        Assert.Equal(31, ParseHexDezZahl(" &h1f ", Hex))
        Assert.True(Hex)
        Assert.Equal(-12, ParseHexDezZahl("-12", Hex))
        Assert.False(Hex)
        ' The empty string, hex digits without "&H", a bare "&H", bad hex digits, a fraction and a
        ' value too large for Integer are all refused with FormatException.
        For Each Falsch In {"", "1f", "&H", "&HXY", "12.5", "99999999999"}
            Assert.Throws(Of FormatException)(Function() ParseHexDezZahl(Falsch, Hex))
        Next
        ' The hex text of -1 parses back to -1, so negative values survive a round trip in hex.
        Assert.Equal(-1, ParseHexDezZahl(HexDezNachText(-1, True), Hex))
    End Sub

    <Fact>
    Public Sub Example_parameters_are_checked_against_the_compiler_options()
        Dim F = Global.ADbasic6.My.MyProject.Forms.FCompilerOptions
        ' The parameter check compares against the default compiler-options instance, so its
        ' system settings are set there first.
        F.ComboBoxTiCo.Text = "TiCo2"
        F.intAlreViaSystem = AlreViaTyp.ProII_Wert
        Dim Ergebnisse As New List(Of Boolean)
        ' The constructor runs inside Meldungen_bei so a mismatch message gets the given answer.
        ' AllesOK of each example is collected in order.
        Dim Pruefen = Function(Parameter As String, Antwort As DialogResult) Meldungen_bei(
            Sub() Ergebnisse.Add(New cExamplesParameter(Parameter).AllesOK), Antwort)
        Assert.Empty(Pruefen("PG2 P2 SP2", DialogResult.Cancel))
        Assert.Empty(Pruefen("PA SA", DialogResult.Cancel))
        ' Answering the processor message with Cancel rejects the example: the third result is
        ' False.
        Assert.StartsWith("This example is written for another processor", Pruefen("P1 SP2", DialogResult.Cancel).Single)
        ' Answering the system message with OK accepts the example anyway: the fourth result is
        ' True.
        Assert.StartsWith("This example is written for another AlreVia system", Pruefen("P2 SG2", DialogResult.OK).Single)
        Assert.Equal({True, True, False, True}, Ergebnisse)
    End Sub

    <Fact>
    Public Sub Reserved_words_of_T9_T11_and_T12()
        Dim Tabellen = {eProzessorTyp.T9, eProzessorTyp.T11, eProzessorTyp.T12}.Select(Function(P) New classHTReservierteWorte(P)).ToList
        ' One membership flag per table, in the order T9, T11, T12.
        Dim Enthalten = Function(Wort As String) Tabellen.Select(Function(T) T.ContainsKey(Wort)).ToArray
        Assert.Equal({False, False, True}, Enthalten("BEGIN_C"))
        Assert.Equal({False, True, False}, Enthalten("_EM_Local"))
        Assert.Equal({False, True, True}, Enthalten("get_array_no"))
        Assert.Equal({True, True, False}, Enthalten("_DM_Local"))
        Assert.Equal({True, True, True}, Enthalten("fpar_80"))
        Assert.Equal({False, False, False}, Enthalten("_SRAM_Extern"))
        Assert.Equal(AlreviaParser.ADLexerToken.Processor, Tabellen(1)("T11"))
        ' Table values are lexer tokens, so the entry is compared as its integer value.
        Assert.Equal(18, CInt(Tabellen(2)("data_200")))
    End Sub

    <Fact>
    Public Sub A_process_row_starts_stops_and_delays_its_process_on_the_device_chosen_in_Compiler_Options()
        Dim Ordner = Path.Combine(Path.GetTempPath, "adbasic6-tests")
        Directory.CreateDirectory(Ordner)
        ' Both files only need to exist: the empty boot file is enough for Boot, and the process
        ' file is passed to ADBload.
        File.WriteAllText(Path.Combine(Ordner, "alrevia11.btl"), "")
        File.WriteAllText(Path.Combine(Ordner, "test.TB1"), "process")
        Dim Geraet As New AlreViaSystem(&H150)
        Geraet.Boot(Path.Combine(Ordner, "alrevia11.btl"))
        Assert.Equal(0S, ADBload(Path.Combine(Ordner, "test.TB1"), &H150, 0))
        Using H As New FHauptform
            Dim Zeilen = H.Controls.OfType(Of FlowLayoutPanel).Single.Controls.OfType(Of UCProcess).ToList
            Assert.All(Zeilen, Sub(Z) Assert.True(Z.Enabled))
            ' Only one process was loaded, so the second row's Start refuses with a message and
            ' the device workload stays 0.
            Assert.Equal({"The process is not loaded."}, Meldungen_bei(AddressOf Zeilen(1).ToolStripButtonStart.PerformClick))
            Assert.Equal(0, Geraet.Workload)
            Zeilen(0).ToolStripButtonStart.PerformClick()
            Assert.Equal(10, Geraet.Workload)
            Zeilen(0).tstbDelay.Text = "2000"
            Zeilen(0).Delay_Pruefen_und_Setzen()
            ' -89 is -90 + 1. Following the driver tests, where -90 + 3 is the delay parameter of
            ' process 3, this reads the delay parameter of process 1, the first row.
            Assert.Equal(2000, Geraet.PeekPar(-89))
            Zeilen(0).ToolStripButtonStop.PerformClick()
            Assert.Equal(0, Geraet.Workload)
        End Using
    End Sub

    <Fact>
    Public Sub With_Do_Not_Access_The_Device_the_process_rows_do_not_reach_the_device()
        Dim F = Global.ADbasic6.My.MyProject.Forms.FCompilerOptions
        Using H As New FHauptform
            Beantworten(AddressOf DirectCast(H.MainMenuStrip.Items(0), ToolStripMenuItem).DropDownItems(1).PerformClick,
                        Sub(D)
                            ' The option is set through the main window's menu, so the rows
                            ' created by that window see it.
                            F.CheckBoxDoNotUse.Checked = True
                            F.ButtonOK.PerformClick()
                        End Sub)
            Dim Zeile = H.Controls.OfType(Of FlowLayoutPanel).Single.Controls.OfType(Of UCProcess).First
            Zeile.tstbDelay.Text = "3000"
            Dim Meldungen = Meldungen_bei(Sub()
                                              Zeile.ToolStripButtonStart.PerformClick()
                                              Zeile.Delay_Pruefen_und_Setzen()
                                              Zeile.ToolStripButtonStop.PerformClick()
                                          End Sub)
            ' Start, setting the delay and Stop each report the do-not-use setting once, three
            ' messages in all.
            Assert.Equal(3, Meldungen.Where(Function(M) M.StartsWith("""Do Not Access The Device"" is set")).Count)
        End Using
    End Sub

    <Fact>
    Public Sub F1_in_Project_Settings_asks_for_the_help_topic_of_the_tab()
        Using F As New FProjectSettings
            Dim Meldungen = Beantworten(Sub() F.Anzeigen(New Projectsettings),
                                        Sub(D)
                                            If D IsNot F Then D.DialogResult = DialogResult.OK : Return
                                            F.TC.SelectedTab = F.TPPrebuild
                                            ' A key message for F1 is fed through
                                            ' PreProcessMessage as if typed, with the Prebuild tab
                                            ' selected. The help topic asked for therefore belongs
                                            ' to that tab.
                                            Dim Taste = Message.Create(F.TBPreBuild.Handle, &H100, New IntPtr(Keys.F1), IntPtr.Zero)
                                            F.TBPreBuild.PreProcessMessage(Taste)
                                            F.BAbbruch.PerformClick()
                                        End Sub)
            Assert.Contains("help topic 131259 cannot be shown", Meldungen.Single)
        End Using
    End Sub

    <Fact>
    Public Sub Reset_of_the_lost_events_greys_their_icon_until_the_count_changes()
        Using F As New Form, Z As New UCProcess With {.Enabled = True}
            F.Controls.Add(Z)
            F.Show()
            Dim Aktiv As New List(Of Boolean)
            ' Trace: 5 lights the icon (True). -1 presses Reset and adds nothing. 5 again stays
            ' grey because the count did not change (False). 6 lights it again (True).
            For Each Anzahl In {5, -1, 5, 6}
                If Anzahl < 0 Then Z.ToolStripMenuItemReset.PerformClick() : Continue For
                Z.Icons_Anzeigen(False, False, False, False, Anzahl)
                Aktiv.Add(Z.ActiveLostEvents)
            Next
            Assert.Equal({True, False, True}, Aktiv)
        End Using
    End Sub

    <Fact>
    Public Sub Help_says_so_when_there_is_no_help_file()
        Using H As New FHauptform
            Assert.Contains("ADbasic.chm is missing, so help topic 131211 cannot be shown.",
                            Meldungen_bei(Sub() H.FensterHilfe_Aufrufen(131211)).Single)
        End Using
    End Sub
End Class
