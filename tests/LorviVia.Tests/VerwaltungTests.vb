Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports LorviVia

Public Class VerwaltungTests

    Private Class Fall
        ''' <summary>
        ''' One case per control: Setze(n) puts it into state 1 or 2, which always differ, Lies
        ''' turns its state into a comparable string, and Standard is that string after
        ''' SetzeStandardWerte.
        ''' </summary>
        Public Ctl As Control, Setze As Action(Of Integer), Lies As Func(Of String), Standard As String
    End Class

    Private Shared Function Baum(ByVal t As TreeView) As TreeView
        t.CheckBoxes = True
        t.Nodes.Add("A", "A").Nodes.Add("A1", "A1")
        t.Nodes.Add("B", "B")
        Return t
    End Function

    ''' <summary>
    ''' State 1 checks A1 and expands A. State 2 checks only B and collapses A, so the two states
    ''' differ in both checks and expansion.
    ''' </summary>
    Private Shared Sub SetzeBaum(ByVal t As TreeView, ByVal n As Integer)
        t.Nodes(0).Nodes(0).Checked = (n = 1)
        t.Nodes(1).Checked = (n = 2)
        If n = 1 Then t.Nodes(0).Expand() Else t.Nodes(0).Collapse()
    End Sub

    Private Shared Function LiesBaum(ByVal t As TreeView) As String
        ' Visits the roots and their direct children in order. It returns the checked texts, then
        ' "|", then the expanded texts: state 1 gives "A1|A" and state 2 gives "B|".
        Dim alle = t.Nodes.Cast(Of TreeNode).SelectMany(Function(k) {k}.Concat(k.Nodes.Cast(Of TreeNode)))
        Return String.Join(",", alle.Where(Function(k) k.Checked).Select(Function(k) k.Text)) & "|" & _
               String.Join(",", alle.Where(Function(k) k.IsExpanded).Select(Function(k) k.Text))
    End Function

    Private Shared Function Faelle() As List(Of Fall)
        Dim l As New List(Of Fall)
        Dim Neu = Sub(c As Control, s As Action(Of Integer), r As Func(Of String), std As String) l.Add(New Fall With {.Ctl = c, .Setze = s, .Lies = r, .Standard = std})
        Dim tb As New J_TextBox With {.Name = "tb", .StandardWert = "std"}
        Neu(tb, Sub(n) tb.Text = "t" & n, Function() tb.Text, "std")
        Dim lb As New J_Label With {.Name = "lbl", .StandardWert = "std"}
        Neu(lb, Sub(n) lb.Text = "l" & n, Function() lb.Text, "std")
        Dim cb As New J_CheckBox With {.Name = "cb", .StandardWert = CheckState.Indeterminate}
        Neu(cb, Sub(n) cb.Checked = (n = 1), Function() cb.CheckState.ToString, "Indeterminate")
        Dim rb As New J_RadioButton With {.Name = "rb"}
        Neu(rb, Sub(n) rb.Checked = (n = 1), Function() rb.Checked.ToString, "False")
        Dim co As New J_ComboBox With {.Name = "co", .StandardWert = "std"}
        co.Items.AddRange({"a", "b", "c"})
        Neu(co, Sub(n) co.SelectedIndex = n - 1, Function() co.Text, "std")
        Dim li As New J_ListBox With {.Name = "li", .SetzeStandard = True}
        li.Items.AddRange({"a", "b", "c"})
        li.StandardListe.AddRange({"x", "y"})
        ' SetzeStandard with StandardListe x,y means the standard replaces the items with x and y
        ' and leaves nothing selected, which reads as "x,y|-1".
        Neu(li, Sub(n) li.SelectedIndex = n - 1, Function() String.Join(",", li.Items.Cast(Of String)) & "|" & li.SelectedIndex, "x,y|-1")
        Dim cl As New J_CheckedListBox With {.Name = "cl", .SetzeStandard = True}
        cl.Items.AddRange({"a", "b", "c"})
        cl.StandardListe.Add("x")
        ' WertUndListe stores both the items and the checks. The standard list "x" with no checks
        ' reads as "x|".
        cl.Speichern = J_CheckedListBox.Auswahl.WertUndListe
        Neu(cl, Sub(n)
                    ' State 1 checks a and b, and state 2 checks only c.
                    For i = 0 To 2 : cl.SetItemChecked(i, If(n = 1, i < 2, i = 2)) : Next
                End Sub, Function() String.Join(",", cl.Items.Cast(Of String)) & "|" & String.Join(",", cl.CheckedIndices.Cast(Of Integer)), "x|")
        Dim lv As New J_ListView With {.Name = "lv"}
        Neu(lv, Sub(n)
                    lv.Items.Clear()
                    lv.Items.Add("a" & n).SubItems.AddRange({"s" & n, "t"})
                    If n = 1 Then lv.Items.Add("b").SubItems.Add("u")
                End Sub, Function() String.Join(";", lv.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("/", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text)))), "")
        Dim tv = Baum(New J_TreeView With {.Name = "tv"})
        Neu(tv, Sub(n) SetzeBaum(tv, n), Function() LiesBaum(tv), "|")
        Dim ms = Baum(New J_MultiStateTreeView With {.Name = "ms"})
        Neu(ms, Sub(n) SetzeBaum(ms, n), Function() LiesBaum(ms), "|")
        Dim nb As New J_NumericBox With {.Name = "nb", .StandardWert = 7}
        ' State 1 gives 1.5 and state 2 gives 3. The standard 7 reads as "7".
        Neu(nb, Sub(n) nb.DoubleWert = n * 1.5, Function() nb.DoubleWert.ToString, "7")
        Dim nu As New J_NumericUpDown With {.Name = "nu", .StandardWert = 7}
        Neu(nu, Sub(n) nu.DoubleWert = n * 2, Function() nu.DoubleWert & "/" & nu.Value, "7/7")
        Dim led As New J_Led With {.Name = "led"}
        Neu(led, Sub(n) led.An = (n = 1), Function() led.An.ToString, "False")
        Dim fa As New J_Farben With {.Name = "fa", .StandardWert = Color.Blue}
        Neu(fa, Sub(n) fa.Farbe = If(n = 1, Color.Red, Color.Green), Function() Hex(fa.Farbe.ToArgb), Hex(Color.Blue.ToArgb))
        Dim fs As New J_Fileselect With {.Name = "fs", .Standardwert = "std"}
        ' The path is typed into the inner TxtFilename box and read back through Filename.
        Neu(fs, Sub(n) fs.Controls("TxtFilename").Text = "/d/f" & n, Function() fs.Filename, "std")
        Dim ds As New J_Directoryselect With {.Name = "ds", .Standardwert = "std"}
        Neu(ds, Sub(n) ds.Verzeichnis = "/d" & n, Function() ds.Verzeichnis, "std")
        Return l
    End Function

    <Fact>
    Public Sub Every_J_control_saves_loads_remembers_restores_resets_and_reports_its_changes()
        Dim datei = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".set")
        Dim l = Faelle()
        ' Any modal window is closed, but Titel must still be empty at the end, so no step may
        ' show a message.
        Using f As New Form With {.Name = "Alle"}, w As New Dialogantwort
            For Each c In l
                f.Controls.Add(c.Ctl)
                ' Every control is put into state 1 before the form is shown, saved and
                ' remembered.
                c.Setze(1)
            Next
            f.Show()
            Dim v As New J_Verwaltung
            Assert.True(v.SpeichereEinstellungen(CType(f, Form), datei))
            v.MerkeAktuelleWerte(CType(f, Form))
            Assert.False(v.EinstellungWurdeGeaendert(CType(f, Form)))
            Assert.False(v.SetupWurdeGeaendert(CType(f, Form)))
            ' The controls are checked one at a time while all the others stay in state 1, so each
            ' change check tells only about this control.
            For Each c In l
                Dim eins = c.Ctl.Name & ":" & c.Lies()
                c.Setze(2)
                Assert.True(v.EinstellungWurdeGeaendert(CType(f, Form)), c.Ctl.Name)
                Assert.True(v.SetupWurdeGeaendert(CType(f, Form)), c.Ctl.Name)
                ' SetzeGemerkteWerte must bring back the remembered state 1 and clear
                ' EinstellungWurdeGeaendert.
                v.SetzeGemerkteWerte(CType(f, Form))
                Assert.Equal(eins, c.Ctl.Name & ":" & c.Lies())
                Assert.False(v.EinstellungWurdeGeaendert(CType(f, Form)), c.Ctl.Name)
                c.Setze(2)
                ' After another switch to state 2, loading the file must bring back state 1 and
                ' clear SetupWurdeGeaendert.
                Assert.True(v.LadeEinstellungen(CType(f, Form), datei))
                Assert.Equal(eins, c.Ctl.Name & ":" & c.Lies())
                Assert.False(v.SetupWurdeGeaendert(CType(f, Form)), c.Ctl.Name)
            Next
            ' rb and led get no StandardWert and are expected to read "False".
            v.SetzeStandardWerte(CType(f, Form))
            Assert.Equal(l.Select(Function(c) c.Ctl.Name & ":" & c.Standard), l.Select(Function(c) c.Ctl.Name & ":" & c.Lies()))
            Assert.Empty(w.Titel)
        End Using
        File.Delete(datei)
    End Sub

    Private Shared Function Setupdatei(ByVal Version As String) As String
        Dim datei = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".set")
        ' A minimal settings file: program name, its version, a minimum version and one value for
        ' control t on form V.
        File.WriteAllLines(datei, {"Programmname=x", "Programmversion=" & Version, "Mindestversion=1.0.0", "J_Objekt\V\t=geladen"})
        Return datei
    End Function

    <Fact>
    Public Sub An_old_setup_is_refused_asked_about_or_loaded_as_Versionskonflikt_says()
        ' Compared part by part, 1.9.3 is below the minimum 1.10.0 because 9 is less than 10, even
        ' though "1.9.3" sorts after "1.10.0" as text.
        Dim alt = Setupdatei("1.9.3"), neu = Setupdatei("1.10.0")
        Using f As New Form With {.Name = "V"}
            Dim t As New J_TextBox With {.Name = "t"}
            f.Controls.Add(t)
            Dim v As New J_Verwaltung With {.Mindestversion = "1.10.0", .Versionskonflikt = J_Verwaltung.enumVersionskonflikt.Abbruch}
            ' Clears t, then loads while answering with the given button. It expects one message
            ' if a button is given and none otherwise, and expects t to read "geladen" only when
            ' the load succeeds.
            Dim Lade = Function(datei As String, knopf As String) As Boolean
                           Dim ok As Boolean
                           t.Text = ""
                           Using w As New Dialogantwort(Sub(m) Dialogantwort.Klicke(m, knopf))
                               ok = v.LadeEinstellungen(CType(f, Form), datei)
                               Assert.Equal(If(knopf = "", 0, 1), w.Titel.Count)
                           End Using
                           Assert.Equal(If(ok, "geladen", ""), t.Text)
                           Return ok
                       End Function
            ' In Abbruch mode the old file is refused after one message confirmed with OK, while
            ' the current file loads silently.
            Assert.False(Lade(alt, "OK"))
            Assert.True(Lade(neu, ""))
            v.Versionskonflikt = J_Verwaltung.enumVersionskonflikt.Warnung
            ' In Warnung mode a question is shown: No refuses the load and Yes loads the file.
            Assert.False(Lade(alt, "No"))
            Assert.True(Lade(alt, "Yes"))
            v.Versionskonflikt = J_Verwaltung.enumVersionskonflikt.Ignorieren
            Assert.True(Lade(alt, ""))
            AddHandler v.NachVersionskonflikt, Sub(x, ist, min, e) e.Cancel = True
            ' Ignorieren loads silently, but cancelling in NachVersionskonflikt still refuses the
            ' load without any message.
            Assert.False(Lade(alt, ""))
        End Using
        File.Delete(alt)
        File.Delete(neu)
    End Sub

    <Fact>
    Public Sub Values_added_before_saving_are_read_back_by_LeseWertAus()
        Dim datei = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".set")
        Using f As New Form
            Dim v As New J_Verwaltung
            AddHandler v.VorSpeichere, Sub(x)
                                           ' The values added in VorSpeichere are written with the
                                           ' save and read back after the load into typed ByRef
                                           ' variables. A key that is not there returns False.
                                           x.FuegeWertAn("Zahl", 42)
                                           x.FuegeWertAn("An", True)
                                           x.FuegeWertAn("Text", "a=b")
                                       End Sub
            Assert.True(v.SpeichereEinstellungen(CType(f, Form), datei))
            Assert.True(v.LadeEinstellungen(CType(f, Form), datei))
            Dim i As Integer, b As Boolean, s As String = ""
            Assert.True(v.LeseWertAus("Zahl", i))
            Assert.True(v.LeseWertAus("An", b))
            Assert.True(v.LeseWertAus("Text", s))
            Assert.Equal({"42", "True", "a=b"}, {i.ToString, b.ToString, s})
            Assert.False(v.LeseWertAus("Fehlt", i))
        End Using
        File.Delete(datei)
    End Sub

    <Fact>
    Public Sub Sprache_Einstellen_writes_a_language_file_and_applies_its_translations()
        ' The folder path ends with a separator because file names such as "en.lng" are appended
        ' directly.
        Dim ordner = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(ordner)
        Using f As New Form With {.Name = "Sp", .Text = "Titel"}
            Dim k As New Button With {.Name = "Knopf", .Text = "Ja"}
            f.Controls.Add(k)
            Dim v As New J_Verwaltung With {.Sprachmode = J_Verwaltung.enumSprachmode.Objektbezogen}
            v.FuegeSprachFormHinzu(CType(f, Form))
            ' True writes the language file. In Objektbezogen mode each line holds the form name
            ' or the "form\control" path, a tab and the current text.
            v.Sprache_Einstellen(Nothing, True, ordner, "en")
            Dim zeilen = File.ReadAllLines(ordner & "en.lng")
            Assert.Equal({"Sp" & vbTab & "Titel", "Sp\Knopf" & vbTab & "Ja"}, zeilen)
            ' Each line is extended with a translation column. Calling again with False reads the
            ' file and applies the translations.
            File.WriteAllLines(ordner & "en.lng", {zeilen(0) & vbTab & "Title", zeilen(1) & vbTab & "Yes"})
            v.Sprache_Einstellen(Nothing, False, ordner, "en")
            Assert.Equal({"Title", "Yes"}, {f.Text, k.Text})
            ' A cancelled file dialog leaves everything as it is.
            Using w As New Dialogantwort(Sub(d) Dialogantwort.Klicke(d, "Cancel"))
                ' Without a language a file dialog opens. Cancelling it must show exactly that one
                ' window and change no text.
                v.Sprache_Einstellen(Nothing, False, ordner)
                Assert.Single(w.Titel)
            End Using
            Assert.Equal("Yes", k.Text)
        End Using
        Directory.Delete(ordner, True)
    End Sub

    <Fact>
    Public Sub Language_files_keep_their_translations_and_their_handlers_may_cancel()
        Dim ordner = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(ordner)
        Using f As New Form With {.Name = "Sp", .Text = "Titel"}
            Dim k As New Button With {.Name = "Knopf", .Text = "Ja"}, leer As New Label With {.Name = "Leer", .Text = ""}
            f.Controls.AddRange({k, leer})
            ' In Textbezogen mode the original texts themselves are the keys.
            Dim v As New J_Verwaltung With {.Sprachmode = J_Verwaltung.enumSprachmode.Textbezogen}
            v.FuegeSprachFormHinzu(CType(f, Form))
            Dim abbrechen As Boolean, intern As New ArrayList
            AddHandler v.VorSprachdateiSchreiben, Sub(x As J_Verwaltung, ByRef l As ArrayList, e As ComponentModel.CancelEventArgs)
                                                      e.Cancel = abbrechen
                                                      ' The writing handler receives the line list ByRef
                                                      ' and adds the program text "Hallo". The reading
                                                      ' handler extracts the program texts again.
                                                      x.FuegeProgramminterneTexteAn(New ArrayList({"Hallo"}), l)
                                                  End Sub
            AddHandler v.NachSprachdateiLesen, Sub(x As J_Verwaltung, ByRef l As ArrayList, e As ComponentModel.CancelEventArgs)
                                                   e.Cancel = abbrechen
                                                   intern = x.LeseProgramminterneTexteAus(l)
                                               End Sub
            Dim Texte = Function() {f.Text, k.Text, leer.Text}
            ' A text-based file written again keeps its translations.
            File.WriteAllLines(ordner & "en.lng", {"Titel" & vbTab & "Title", "Ja" & vbTab & "Yes"})
            v.Sprache_Einstellen(Nothing, True, ordner, "en")
            Dim zeilen = File.ReadAllLines(ordner & "en.lng")
            ' Writing the file again keeps its existing translations, and the third line is
            ' expected to be empty.
            Assert.Equal({"Titel" & vbTab & "Title", "Ja" & vbTab & "Yes", ""}, zeilen.Take(3))
            v.Sprache_Einstellen(Nothing, False, ordner, "en")
            ' The empty label stays empty after the translations are applied.
            Assert.Equal({"Title", "Yes", ""}, Texte())
            ' Cancel in the handlers keeps the file and the texts as they are.
            abbrechen = True
            v.Sprache_Einstellen(Nothing, True, ordner, "en")
            Assert.Equal(zeilen, File.ReadAllLines(ordner & "en.lng"))
            ' The title is reset so the cancelled read can be seen to leave it untranslated, while
            ' the button keeps its earlier "Yes".
            f.Text = "Titel"
            v.Sprache_Einstellen(Nothing, False, ordner, "en")
            Assert.Equal({"Titel", "Yes", ""}, Texte())
            ' A program text without a translation is read back as it is.
            abbrechen = False
            v.Sprachmode = J_Verwaltung.enumSprachmode.Objektbezogen
            ' A new "de" file is written and read. A program text without a translation must come
            ' back unchanged as "Hallo".
            v.Sprache_Einstellen(Nothing, True, ordner, "de")
            v.Sprache_Einstellen(Nothing, False, ordner, "de")
            Assert.Equal({"Hallo"}, intern.Cast(Of String))
        End Using
        Directory.Delete(ordner, True)
    End Sub

End Class
