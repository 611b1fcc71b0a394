Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports LorviVia

Public Class DialogTests

    <Fact>
    Public Sub Password_lets_in_with_the_stored_password_and_changes_it()
        ' The password file starts out absent and is shared by every attempt below, so each
        ' attempt sees the password stored by the one before it.
        Dim datei = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".bin")
        ' Returns the dialog result and the number of messages shown.
        Dim Versuch = Function(ein As String, neu As String) As String
                          ' Each message window is answered with OK. The Dialogantwort counts the
                          ' messages for the returned text.
                          Using p As New J_Password With {.Dateiname = datei}, w As New Dialogantwort(Sub(m) Dialogantwort.Klicke(m, "OK"))
                              p.Show()
                              Dim ok = CType(p.Controls("BOK"), Button)
                              If neu IsNot Nothing Then
                                  ' A right mouse-down on OK is raised through the protected
                                  ' OnMouseDown before the new-password fields are filled. This is
                                  ' the path this test uses to set a new password.
                                  Dialogantwort.Ausloesen(ok, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 1, 1, 0))
                                  p.Controls("Password_neu").Text = neu
                                  p.Controls("Password_best").Text = neu
                              End If
                              p.Controls("Password_ein").Text = ein
                              ok.PerformClick()
                              Return p.DialogResult.ToString & "/" & w.Titel.Count
                          End Using
                      End Function
        ' With no stored password, an empty entry passes without any message.
        Assert.Equal("OK/0", Versuch("", Nothing))
        Assert.Equal("OK/1", Versuch("", "geheim"))
        ' The stored file must not contain the new password as plain text.
        Assert.DoesNotContain("geheim", File.ReadAllText(datei))
        Assert.Equal("OK/0", Versuch("geheim", Nothing))
        ' Once a password is stored, an empty entry is refused with one message and the result
        ' Cancel.
        Assert.Equal("Cancel/1", Versuch("", Nothing))
        ' "M" and "J" are stored as a line feed and a carriage return.
        Assert.Equal("OK/1", Versuch("geheim", "MaJ"))
        ' The password stored after the change must be accepted without any message.
        Assert.Equal("OK/0", Versuch("MaJ", Nothing))
        File.Delete(datei)
    End Sub

    <Fact>
    Public Sub Kalibrierung_converts_values_digits_and_amplitudes_per_channel()
        ' Channel 1 has gain 1. Channel 2 has gain 10 and offset 1.
        Using k As New J_Kalibrierung With {.KanalAnzahl = 2}
            k.Verstaerkung(1) = 1
            k.Verstaerkung(2) = 10
            k.Offset(2) = 1
            Assert.Equal(49152, k.WertNachDigit(2, 4.0))
            Assert.Equal(4.0, k.DigitNachWert(2, 49152), 3)
            ' A tenfold gain gives a tenth of the digits: 0.5 gives 16384 on channel 1 but only
            ' 1638 on channel 2.
            Assert.Equal({16384, 1638}, {k.AmplitudeNachDigit(1, 0.5), k.AmplitudeNachDigit(2, 0.5)})
            ' 1638.375 digits on channel 2 map back to exactly 0.5, so the 1638 above is that
            ' value after rounding. 8192 digits give about 2.5.
            Assert.Equal({2.50004, 0.5}, {Math.Round(k.DigitNachAmplitude(2, 8192), 5), Math.Round(k.DigitNachAmplitude(2, 1638.375), 5)})
        End Using
    End Sub

    Private Class Hauptfenster
        Inherits Form
    End Class

    <Fact>
    Public Sub InfoBox_shows_the_host_programs_assembly_information()
        Dim gezeigt As New List(Of String)
        Using f As New Hauptfenster, w As New Dialogantwort(Sub(d)
                                                               ' The answer collects the text of every label whose
                                                               ' name starts with "lbl" and every line of LBInfo,
                                                               ' then closes the box. ShowDialog must still return
                                                               ' OK.
                                                               gezeigt.AddRange(Dialogantwort.Alle(d).Where(Function(c) c.Name.StartsWith("lbl")).Select(Function(c) c.Text))
                                                               gezeigt.AddRange(CType(d.Controls("LBInfo"), ListBox).Items.Cast(Of String))
                                                               d.Close()
                                                           End Sub)
            f.Show()
            Assert.Equal(DialogResult.OK, New J_InfoBox With {.Englisch = True, .Link = "https://lorvivia.example"}.ShowDialog(CType(f, Form)))
        End Using
        Dim asm = GetType(Hauptfenster).Assembly
        Assert.Contains(asm.GetCustomAttribute(Of AssemblyTitleAttribute).Title, gezeigt)
        Assert.Contains(asm.GetCustomAttribute(Of AssemblyDescriptionAttribute).Description, gezeigt)
        Assert.Contains("https://lorvivia.example", gezeigt)
        Assert.Contains("Copyright : #" & asm.GetCustomAttribute(Of AssemblyCopyrightAttribute).Copyright, gezeigt)
        Assert.Contains("Trademark : #" & asm.GetCustomAttribute(Of AssemblyTrademarkAttribute).Trademark, gezeigt)
    End Sub

    ''' <summary>
    ''' Keeps, in file order, the header lines whose key before the comma is one of the given keys.
    ''' The comma is part of the match, so key "22" does not match "220,2".
    ''' </summary>
    Private Shared Function Zeilen(ByVal Kopf As String(), ByVal ParamArray Schluessel As String()) As IEnumerable(Of String)
        Return Kopf.Where(Function(z) Schluessel.Any(Function(s) z.StartsWith(s & ",")))
    End Function

    <Fact>
    Public Sub ChannelWriter_writes_a_DAT_header_and_each_channels_values_one_after_another()
        Dim basis = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Using w As New DiademChannelWriter
            ' The first two arguments are left as Nothing. The header must then hold 101 with the
            ' name "Versuch" and 103 with "Tester".
            w.Datensatzinfo_Hinzufuegen(Nothing, Nothing, "Versuch", "Tester")
            Dim u = {1.5, 2.5, 3.7}, n = {7, 8}
            ' Channel U takes two values starting at index 1 of u, so it writes 2.5 and 3.7.
            ' Channel N takes two values from index 0, so it writes 7 and 8.
            w.NeuerKanal("U", "V", "Spannung", 1, 2, u)
            w.NeuerKanal("N", "", "", 0, 2, n)
            Assert.True(w.schreibeDIAdemDateien(basis, DIAdemWriter.DIAdemDatentyp.REAL64))
            Dim kopf = File.ReadAllLines(basis & ".DAT")
            Assert.Equal({"101,Versuch", "103,Tester"}, Zeilen(kopf, "101", "103"))
            ' For channel U, 220 holds the value count 2 and 221 holds its start position 1 in the
            ' data file. Channel N follows at position 3.
            Assert.Equal({"200,U", "202,V", "211," & Path.GetFileName(basis) & ".R64", "213,CHANNEL", "214,REAL64", "220,2", "221,1"}, _
                         Zeilen(kopf, "200", "202", "211", "213", "214", "220", "221").Take(7))
            Assert.Equal({"220,2", "221,3"}, Zeilen(kopf, "220", "221").Skip(2))
            Using r As New BinaryReader(File.OpenRead(basis & ".R64"))
                ' The channels' values follow one another in the .R64 file as doubles.
                Assert.Equal({2.5, 3.7, 7.0, 8.0}, Enumerable.Range(0, 4).Select(Function(i) r.ReadDouble()))
            End Using
            ' The INT32 write uses the same base name and must produce 2 and 3 from 2.5 and 3.7,
            ' so the conversion drops the fraction instead of rounding.
            Assert.True(w.schreibeDIAdemDateien(basis, DIAdemWriter.DIAdemDatentyp.INT32))
            Assert.Contains("214,INT32", File.ReadAllLines(basis & ".DAT"))
            Using r As New BinaryReader(File.OpenRead(basis & ".I32"))
                Assert.Equal({2, 3, 7, 8}, Enumerable.Range(0, 4).Select(Function(i) r.ReadInt32()))
            End Using
        End Using
        ' The cleanup deletes every file with the base name, meaning the .DAT header and each data
        ' file.
        For Each d In Directory.GetFiles(Path.GetTempPath(), Path.GetFileName(basis) & ".*") : File.Delete(d) : Next
    End Sub

    <Fact>
    Public Sub A_write_that_fails_leaves_the_files_free_for_the_next_write()
        Dim basis = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Using w As New DiademChannelWriter With {.AusnahmeAusloesen = False}
            w.Datensatzinfo_Hinzufuegen()
            ' Asking for three values from a two-element array makes the first write fail.
            w.NeuerKanal("U", "", "", 0, 3, {1.5, 2.5})
            Assert.Throws(Of DIAdemWriter.DIAdemException)(Function() w.schreibeDIAdemDateien(basis, DIAdemWriter.DIAdemDatentyp.REAL64))
            ' After the failure the channels are cleared and given again. The next write to the
            ' same base name must succeed, so the failed write must not keep its files open.
            w.LoescheKanaele()
            w.Datensatzinfo_Hinzufuegen()
            w.NeuerKanal("U", "", "", 0, 2, {1.5, 2.5})
            Assert.True(w.schreibeDIAdemDateien(basis, DIAdemWriter.DIAdemDatentyp.REAL64))
        End Using
        For Each d In Directory.GetFiles(Path.GetTempPath(), Path.GetFileName(basis) & ".*") : File.Delete(d) : Next
    End Sub

    <Fact>
    Public Sub BlockWriter_creates_and_appends_rows_and_counts_them_all_in_the_header()
        Dim basis = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Using w As New DiademBlockWriter
            w.Datensatzinfo_Hinzufuegen()
            Dim a As Single() = {1, 2, 3}, b As Single() = {10, 20, 30}
            ' Channel A reads from index 0 of a, and channel B from index 1 of b.
            w.NeuerKanal("A", "", "", 0, a)
            w.NeuerKanal("B", "", "", 1, b)
            ' The CREATE write stores two rows, with A then B in each row: 1 and 20, then 2 and
            ' 30.
            Assert.True(w.schreibeDIAdemDateien(basis, DIAdemWriter.DIAdemDateiModus.CREATE, DIAdemWriter.DIAdemDatentyp.REAL32, 2))
            ' The APPEND write stores one more row, starting again from each channel's start
            ' index, so it picks up the changed a(0)=5 and b(1)=50.
            a(0) = 5
            b(1) = 50
            Assert.True(w.schreibeDIAdemDateien(basis, DIAdemWriter.DIAdemDateiModus.APPEND, DIAdemWriter.DIAdemDatentyp.REAL32, 1))
            Dim kopf = File.ReadAllLines(basis & ".DAT")
            Assert.Equal({"213,BLOCK", "214,REAL32", "220,3", "221,1", "222,2", "213,BLOCK", "214,REAL32", "220,3", "221,2", "222,2"}, _
                         Zeilen(kopf, "213", "214", "220", "221", "222"))
            Using r As New BinaryReader(File.OpenRead(basis & ".R32"))
                Assert.Equal({1.0F, 20, 2, 30, 5, 50}, Enumerable.Range(0, 6).Select(Function(i) r.ReadSingle()))
            End Using
        End Using
        For Each d In Directory.GetFiles(Path.GetTempPath(), Path.GetFileName(basis) & ".*") : File.Delete(d) : Next
    End Sub

End Class
