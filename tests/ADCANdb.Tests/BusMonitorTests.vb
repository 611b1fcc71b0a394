Imports System.Threading

''' <summary>
''' The bus monitor (Options → Bus monitor..., Start/Stop bus monitor, tmrOnline) on the device
''' stand-in (stubs/libalrevia32.so, devices &amp;H150 and &amp;H151) with the ADbasic compiler
''' stand-in (stubs/ADbasicCompiler), behind the licence check.
''' </summary>
Public Class BusMonitorTests

    ''' <summary>
    ''' Folder in the temp directory that Einstellen gives the bus monitor as its btl directory.
    ''' </summary>
    Private Shared ReadOnly Btl As String = Path.Combine(Path.GetTempPath(), "adcandb-tests-btl")
    ''' <summary>
    ''' For /P11 and process number 1, the compiler writes the source name with the extension .TB1
    ''' beside the source, so this file appearing shows the compiler ran.
    ''' </summary>
    Private Shared ReadOnly Prozessdatei As String = Path.Combine(Application.StartupPath, "Intern_msgadmin.TB1")

    Shared Sub New()
        ' Set before any test in this class runs; the dialog test still expects 150 before 151,
        ' although the variable names 0x151 first.
        Environment.SetEnvironmentVariable("ALREVIA_DEVICES", "0x151,0x150")
        Directory.CreateDirectory(Btl)
        ' Created empty; Boot in the block test reads it by this name.
        File.WriteAllText(Path.Combine(Btl, "alrevia11.btl"), "")
    End Sub

    ''' <summary>File → New, the test CANdb with all signals selected, the bus monitor options on the stand-ins.</summary>
    Private Shared Sub Einstellen(ByVal blnBooten As Boolean, ByVal strGeraet As String)
        ' The list that Antworten.Bei returns is what the tests compare with the expected message
        ' titles, such as {"Warning", "Error"}.
        Antworten.Bei(Sub() Haupt.mnuNew.PerformClick(), "Yes")
        Ausfuehren(Sub()
                       Haupt.ladeCANdb(False, Path.Combine(Ordner(), "Fahrzeug.dbc"), False)
                       Haupt.mnuAlleAktivieren_Click(Haupt.mnuAlleAktivieren, Nothing)
                       With frmOnlineModus
                           .J_ChbOnlineZulassen.Checked = True
                           .J_ChbAutoBoot_BM.Checked = blnBooten
                           .J_CmbDevice_BM.Text = strGeraet
                           .J_CmbAlreViaSystem_BM.Text = "AlreViaPro II"
                           .J_CmbProzessor_BM.Text = "T11"
                           .J_drsBtlDirectory.Verzeichnis = Btl
                           ' Five directory levels up from the test binaries, then into the
                           ' compiler's Debug/net48 build output.
                           .J_drsADBasicDirectory.Verzeichnis = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/ADbasicCompiler/bin/Debug/net48"))
                       End With
                   End Sub)
    End Sub

    <Fact>
    Public Sub Start_zeigt_die_Werte_des_Geraets_und_Stop_gibt_die_Menues_frei()
        Einstellen(True, "150")
        Assert.Equal({"Warning"}, Antworten.Bei(Sub() Haupt.mnuOnline.PerformClick(), "Yes"))
        Dim rowLong As DataRow = Nothing, rowFloat As DataRow = Nothing
        Ausfuehren(Sub()
                       Assert.True(File.Exists(Prozessdatei))
                       ' Processor 11 matches the T11 chosen in Einstellen.
                       Assert.Equal(11S, AlreVia.Processor_Type())
                       Assert.False(Haupt.mnuDatei.Enabled)
                       ' The bus monitor process keeps pairs of signal id and value in Data_198 (long) and Data_199 (float).
                       rowLong = Haupt.tSelection.Rows(0)
                       rowFloat = Haupt.tSelection.Rows(1)
                       ' The arrays are written from index 1 for 2 elements, so element 0 is
                       ' padding, and the pair sits at 1 and 2: {0, id, 4711}.
                       AlreVia.SetData_Integer(198, 1, 2, {0, CInt(rowLong("SignalId")), 4711})
                       AlreVia.SetData_Float(199, 1, 2, {0, CSng(rowFloat("SignalId")), 2.5F})
                   End Sub)
        Dim strWert As String = ""
        ' Polls for up to 50 × 100 ms = 5 s until tmrOnline has filled in the first value.
        For i As Integer = 1 To 50
            Thread.Sleep(100)
            Ausfuehren(Sub() strWert = rowLong("Wert").ToString)
            If strWert <> "" Then Exit For
        Next
        Ausfuehren(Sub()
                       Assert.Equal("4711", rowLong("Wert"))
                       Assert.Equal("2.5", rowFloat("Wert"))
                       ' The second click stops the monitor, which must disable the timer and
                       ' release the menus again.
                       Haupt.mnuOnline.PerformClick()
                       Assert.False(Haupt.tmrOnline.Enabled)
                       Assert.True(Haupt.mnuDatei.Enabled)
                       Assert.Equal("Start bus monitor", Haupt.mnuOnline.Text)
                   End Sub)
    End Sub

    ''' <summary>Parameter- und Datenblöcke des gebooteten Geräts kommen im Array des Aufrufers an.</summary>
    <Fact>
    Public Sub Block_Lesungen_fuellen_das_Array_des_Aufrufers()
        Ausfuehren(Sub()
                       ' &H150 is the device listed as "150" in the dialog.
                       AlreVia.DeviceNo = &H150S
                       AlreVia.Boot(Path.Combine(Btl, "alrevia11.btl"), 0)
                       AlreVia.Set_Par(80, 4711)
                       AlreVia.Set_Fpar(2, 2.5F)
                       AlreVia.SetData_Integer(5, 1, 2, {0, 7, 8})
                       ' Upper bounds of 80 and 2 give index 0 as padding, so Par 80 lands at
                       ' pars(80) and Fpar 2 at fpars(2).
                       Dim pars(80) As Integer, fpars(80) As Single, daten(2) As Integer
                       AlreVia.Get_Par_All(pars)
                       AlreVia.Get_Fpar_All(fpars)
                       AlreVia.GetData_Packed_Integer(5, 1, 2, daten)
                       ' Both arrays are inferred as Single, so 4711 is compared as 4711.0.
                       Assert.Equal({4711, 2.5F}, {pars(80), fpars(2)})
                       Assert.Equal({0, 7, 8}, daten)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Der_Dialog_listet_die_Geraete_und_ein_ungebootetes_meldet_den_Fehler()
        ' Opening the options dialog and cancelling it is enough to fill the device list checked
        ' next.
        Antworten.Bei(Sub() Haupt.mnuOnlinemodus.PerformClick(), "Cancel")
        Ausfuehren(Sub() Assert.Equal({"150", "151"}, frmOnlineModus.J_CmbDevice_BM.Items.Cast(Of String)))
        Einstellen(False, "151")
        ' Device 151 is not booted here, so the start shows a warning and then an error.
        Assert.Equal({"Warning", "Error"}, Antworten.Bei(Sub() Haupt.mnuOnline.PerformClick(), "Yes", "OK"))
        Ausfuehren(Sub()
                       ' The compiler still ran, but after the error the timer stays off and the
                       ' menus stay enabled.
                       Assert.True(File.Exists(Prozessdatei))
                       Assert.False(Haupt.tmrOnline.Enabled)
                       Assert.True(Haupt.mnuDatei.Enabled)
                   End Sub)
    End Sub

End Class
