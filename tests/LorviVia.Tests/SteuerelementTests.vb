Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports LorviVia

Public Class SteuerelementTests

    Private Class Eingabe
        Inherits J_NumericBox
        ''' <summary>
        ''' The text is set through the TextBox type and confirmed with Enter through the protected
        ''' OnKeyDown, as a user would type it.
        ''' </summary>
        Public Sub Tippe(ByVal Text As String)
            CType(Me, TextBox).Text = Text
            OnKeyDown(New KeyEventArgs(Keys.Enter))
        End Sub
    End Class

    <Fact>
    Public Sub NumericBox_pulls_values_into_its_limits_and_crossed_limits_to_zero()
        Using b As New J_NumericBox With {.PruefeMinimum = True, .PruefeMaximum = True, .Minimum = -5, .Maximum = 10}
            ' Worked values: 20 above the maximum 10 becomes 10, and -8 below the minimum -5
            ' becomes -5, with IntegerWert following.
            b.DoubleWert = 20
            Assert.Equal(10.0, b.DoubleWert)
            b.DoubleWert = -8
            Assert.Equal({-5.0, -5}, {b.DoubleWert, b.IntegerWert})
            ' A minimum of 12 would lie above the maximum 10. Instead of crossing, the minimum is
            ' pulled to 0 and the maximum stays 10.
            b.Minimum = 12
            Assert.Equal({0.0, 10.0}, {b.Minimum, b.Maximum})
        End Using
    End Sub

    <Fact>
    Public Sub NumericBox_shows_hex_and_reads_typed_hex()
        Using b As New Eingabe With {.HexDarstellung = True, .HexPraefix = "0x"}
            ' 255 is shown as uppercase hex behind the prefix. Typed lowercase "0x1f" is read as
            ' 31 and shown again as "0x1F".
            b.DoubleWert = 255
            Assert.Equal("0xFF", b.Text)
            b.Tippe("0x1f")
            Assert.Equal({31.0, 31.0}, {b.DoubleWert, CDbl(b.IntegerWert)})
            Assert.Equal("0x1F", b.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleParser_reads_hex_and_culture_decimal_text_and_refuses_other_text()
        Dim w As Double
        ' The arguments are text, result, prefix, suffix and a hex flag. Spaces around the text
        ' are tolerated, and the prefix "$" and suffix " h" are stripped before "ff" is read as
        ' 255.
        Assert.True(DoubleParser(" $ff h ", w, "$", " h", True))
        Assert.Equal(255.0, w)
        Dim alt = CultureInfo.CurrentCulture
        ' Under de-DE the dot is the group separator and the comma the decimal one, so "1.234,5"
        ' reads as 1234.5. The Finally restores the culture for the tests that follow.
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Assert.True(DoubleParser("1.234,5 V", w, "", " V", False))
            Assert.Equal(1234.5, w)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = alt
        End Try
        ' Text that is no number throws a FormatException instead of returning False.
        Assert.Throws(Of FormatException)(Function() DoubleParser("zehn", w, "", "", False))
    End Sub

    <Fact>
    Public Sub Led_switches_its_colour_and_blinks_on_the_shared_clock()
        Using led As New J_Led With {.FarbeAn = Color.Red, .FarbeAus = Color.Black, .BlinkIntervall = 150}
            led.An = True
            Assert.Equal(Color.Red, led.BackColor)
            led.BlinkmodusAn = True
            ' The shared clock's OnTimer is called directly through reflection, so each call is
            ' one tick and the test does not wait on a real timer.
            Dim takt = GetType(J_Led).GetField("classBlink", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
            Dim Tick = Sub() takt.GetType().GetMethod("OnTimer").Invoke(takt, {Nothing, EventArgs.Empty})
            Tick()
            Assert.True(led.An)
            Tick()
            ' After the second tick the LED shows FarbeAus, yet An is True again after the fourth
            ' tick.
            Assert.Equal(Color.Black, led.BackColor)
            Tick()
            Tick()
            Assert.True(led.An)
        End Using
    End Sub

    Private Class Baum
        Inherits J_MultiStateTreeView
        Public Sub KlickeBild(ByVal n As TreeNode)
            ' The click lands one pixel left of the node's text bounds, where the state image is
            ' drawn, and is raised through the protected OnNodeMouseClick.
            OnNodeMouseClick(New TreeNodeMouseClickEventArgs(n, MouseButtons.Left, 1, n.Bounds.X - 1, 0))
        End Sub
    End Class

    <Fact>
    Public Sub MultiStateTreeView_advances_a_nodes_state_within_its_level()
        Dim bilder As New ImageList
        For i = 1 To 4 : bilder.Images.Add(New Bitmap(1, 1)) : Next
        ' With lengths {2,2}, level 0 uses images 0 and 1 and level 1 uses images 2 and 3. A click
        ' advances a node within its own level's range and wraps around: a goes 0 to 1 to 0, and b
        ' goes 2 to 3 to 2.
        Using t As New Baum With {.ZustandsListe = bilder, .ZustandsListenLaengen = {2, 2}}
            Dim a = t.Nodes.Add("A"), b = a.Nodes.Add("B")
            a.StateImageIndex = 0
            b.StateImageIndex = 2
            Dim zustaende As New List(Of Integer)
            For Each n In {a, a, b, b}
                t.KlickeBild(n)
                zustaende.Add(n.StateImageIndex)
            Next
            Assert.Equal({1, 0, 3, 2}, zustaende)
        End Using
    End Sub

    <Fact>
    Public Sub MultiStateTreeView_draws_a_nodes_state_left_of_its_text()
        Dim bilder As New ImageList
        For Each farbe In {Color.Red, Color.Blue}
            Dim b As New Bitmap(16, 16)
            Graphics.FromImage(b).Clear(farbe)
            bilder.Images.Add(b)
        Next
        Using f As New Form, t As New Baum With {.ZustandsListe = bilder, .ZustandsListenLaengen = {2}}
            Dim a = t.Nodes.Add("A")
            f.Controls.Add(t)
            f.Show()
            Dim farben As New List(Of Integer)
            For i = 1 To 2
                Using bild As New Bitmap(t.Width, t.Height)
                    t.DrawToBitmap(bild, New Rectangle(Point.Empty, t.Size))
                    ' The pixel 9 left of the text and 8 down lies inside the state image. It must
                    ' be red before the click and blue after it.
                    farben.Add(bild.GetPixel(a.Bounds.X - 9, a.Bounds.Y + 8).ToArgb)
                End Using
                t.KlickeBild(a)
            Next
            Assert.Equal({Color.Red.ToArgb, Color.Blue.ToArgb}, farben)
        End Using
    End Sub

    <Fact>
    Public Sub Multianzeige_shows_values_in_its_format_and_dashes_while_invalid()
        ' One sub display is used, and Groesse and Einheit are combined into the caption "U [V]".
        Using m As New J_Multianzeige With {.Format = "0.0", .AnzahlUnterAnzeigen = 1, .Groesse = "U", .Einheit = "V"}
            Dim Zeige = Function(name As String) m.Controls.Find(name, True)(0).Text
            m.Wert = 1.5
            m.UnterWert1 = -2
            Assert.Equal({(1.5).ToString("0.0"), (-2.0).ToString("0.0"), "U [V]"}, {Zeige("lblAnzeigeWert"), Zeige("lblUwert1"), Zeige("lblBeschriftung")})
            ' While a value is marked invalid it shows "---". Marking it valid again shows the
            ' stored 1.5, so the value is kept while it is invalid.
            m.HauptIsGueltig = False
            m.UnterIsGueltig = False
            Assert.Equal({"---", "---"}, {Zeige("lblAnzeigeWert"), Zeige("lblUwert1")})
            m.HauptIsGueltig = True
            Assert.Equal((1.5).ToString("0.0"), Zeige("lblAnzeigeWert"))
        End Using
    End Sub

    <Fact>
    Public Sub File_folder_and_colour_selectors_report_the_value_chosen_in_their_dialogs()
        ' A real folder and an empty file are created so the file dialog has something to choose.
        Dim ordner = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)).FullName
        Dim datei = Path.Combine(ordner, "wahl.txt")
        File.WriteAllText(datei, "")
        Using f As New Form
            Dim fs As New J_Fileselect With {.Verzeichnis = ordner}, ds As New J_Directoryselect, fa As New J_Farben
            f.Controls.AddRange({fs, ds, fa})
            f.Show()
            Dim gemeldet As New List(Of String)
            AddHandler fs.WertGeaendert, Sub(s, w) gemeldet.Add(w)
            AddHandler ds.WertGeaendert, Sub(s, w) gemeldet.Add(w)
            ' The colour selector's event carries no value, so the handler reads Farbe itself.
            AddHandler fa.WertHatSichGeaendert, Sub(s) gemeldet.Add(Hex(fa.Farbe.ToArgb))
            ' The dialogs are Mono's own forms: type a name, pick a folder node, click a colour.
            Using New Dialogantwort(Sub(d)
                                        Dialogantwort.Alle(d).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = datei
                                        ' Buttons are found by their caption, so these answers
                                        ' depend on the dialogs' English texts.
                                        Dialogantwort.Klicke(d, "Open")
                                    End Sub)
                CType(fs.Controls("BtnBrowse"), Button).PerformClick()
            End Using
            Using New Dialogantwort(Sub(d)
                                        Dim baum = Dialogantwort.Alle(d).OfType(Of TreeView).First()
                                        ' Whatever folder this first child node stands for, the
                                        ' test only needs the reported value to equal Verzeichnis
                                        ' and not be empty.
                                        baum.SelectedNode = baum.Nodes(0).Nodes(0)
                                        Dialogantwort.Klicke(d, "OK")
                                    End Sub)
                CType(ds.Controls("BtnBrowse"), Button).PerformClick()
            End Using
            Using New Dialogantwort(Sub(d)
                                        ' The colour swatches are found by their type name and by
                                        ' the colour in their InternalColor property. The white
                                        ' swatch is then clicked through the protected OnClick.
                                        Dim weiss = Dialogantwort.Alle(d).First(Function(c) c.GetType.Name = "SmallColorControl" AndAlso _
                                            CType(c.GetType.GetProperty("InternalColor").GetValue(c, Nothing), Color).ToArgb = Color.White.ToArgb)
                                        Dialogantwort.Ausloesen(weiss, "OnClick", EventArgs.Empty)
                                        Dialogantwort.Klicke(d, "OK")
                                    End Sub)
                CType(fa.Controls("btnSelect"), Button).PerformClick()
            End Using
            ' Each selector must report exactly once, in the order the dialogs were answered.
            Assert.Equal({datei, ds.Verzeichnis, Hex(Color.White.ToArgb)}, gemeldet)
            Assert.Equal({datei, Hex(Color.White.ToArgb)}, {fs.Filename, Hex(fa.Farbe.ToArgb)})
            Assert.NotEqual("", ds.Verzeichnis)
        End Using
        Directory.Delete(ordner, True)
    End Sub

    ''' <summary>A J_Form whose settings store (Setup) saves and loads the given controls.</summary>
    Private Class Maske
        Inherits J_Form
        Public Sub New(ByVal ParamArray c() As Control)
            Name = "Maske"
            Controls.AddRange(c)
        End Sub
        Public Function Speichere(ByVal datei As String) As Boolean
            Return Setup.SpeichereEinstellungen(CType(Me, Form), datei)
        End Function
        ''' <summary>
        ''' The load runs under a Dialogantwort whose Titel must stay empty, so a load that shows
        ''' any message fails the test instead of blocking it.
        ''' </summary>
        Public Function Lade(ByVal datei As String) As Boolean
            Using w As New Dialogantwort
                Lade = Setup.LadeEinstellungen(CType(Me, Form), datei)
                Assert.Empty(w.Titel)
            End Using
        End Function
    End Class

    Private Shared Function Setupdatei() As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".set")
    End Function

    <Fact>
    Public Sub List_boxes_load_saved_positions_past_the_end_of_a_shorter_list()
        Dim datei = Setupdatei()
        Dim cl As New J_CheckedListBox With {.Name = "cl"}, li As New J_ListBox With {.Name = "li", .SelectionMode = SelectionMode.MultiSimple}
        Using f As New Maske(cl, li)
            cl.Items.AddRange({"a", "b", "c"})
            li.Items.AddRange({"a", "b", "c"})
            ' Items 0 and 2 are checked or selected and saved. Removing "c" then leaves the saved
            ' position 2 past the end of the shorter list.
            For Each i In {0, 2}
                cl.SetItemChecked(i, True)
                li.SetSelected(i, True)
            Next
            Assert.True(f.Speichere(datei))
            cl.Items.RemoveAt(2)
            li.Items.RemoveAt(2)
            Assert.True(f.Lade(datei))
            ' The load must skip that position and keep only index 0, without failing or showing a
            ' message.
            Assert.Equal({0, 0}, {cl.CheckedIndices.Cast(Of Integer).Single, li.SelectedIndices.Cast(Of Integer).Single})
        End Using
        File.Delete(datei)
    End Sub

    Private Shared Function Zweige(ByVal t As TreeView) As TreeView
        ' Builds the same tree each time: A with child A1, then B, with check boxes.
        t.CheckBoxes = True
        t.Nodes.Add("A", "A").Nodes.Add("A1", "A1")
        t.Nodes.Add("B")
        Return t
    End Function

    <Fact>
    Public Sub Trees_load_a_setup_saved_with_no_node_selected()
        Dim datei = Setupdatei()
        Dim tv = Zweige(New J_TreeView With {.Name = "tv"}), ms = Zweige(New J_MultiStateTreeView With {.Name = "ms"})
        Using f As New Maske(tv, ms)
            tv.Nodes(1).Checked = True
            ms.Nodes(1).Checked = True
            Assert.True(f.Speichere(datei))
            ' With no node selected, the file holds no "Auswahl" entry. The load must still
            ' restore the checks and leave SelectedNode as Nothing.
            Assert.DoesNotContain("Auswahl", File.ReadAllText(datei))
            tv.Nodes(1).Checked = False
            ms.Nodes(1).Checked = False
            Assert.True(f.Lade(datei))
            Assert.Equal({True, True}, {tv.Nodes(1).Checked, ms.Nodes(1).Checked})
            Assert.Equal({Nothing, Nothing}, {tv.SelectedNode, ms.SelectedNode})
        End Using
        File.Delete(datei)
    End Sub

    <Fact>
    Public Sub MultiStateTreeView_reports_a_change_only_of_what_was_saved_or_remembered()
        Dim datei = Setupdatei()
        Dim ms = Zweige(New J_MultiStateTreeView With {.Name = "ms"})
        Using f As New Maske(ms)
            Dim a = ms.Nodes(0), a1 = a.Nodes(0)
            a1.Checked = True
            a.Expand()
            Assert.True(f.Speichere(datei))
            Assert.True(f.Lade(datei))
            f.Show()
            ' Right after a save and load, nothing counts as changed.
            Assert.False(f.Setup.EinstellungWurdeGeaendert(CType(f, Form)))
            Assert.False(f.Setup.SetupWurdeGeaendert(CType(f, Form)))
            a1.Checked = False
            Assert.True(f.Setup.SetupWurdeGeaendert(CType(f, Form)))
            a1.Checked = True
            a.Collapse()
            ' A1 is checked again but A is now collapsed, and this still counts as a change, so
            ' the expanded state is part of what is compared.
            Assert.True(f.Setup.SetupWurdeGeaendert(CType(f, Form)))
        End Using
        File.Delete(datei)
    End Sub

    <Fact>
    Public Sub NumericUpDown_reports_the_value_a_repeated_load_sets_back()
        Dim datei = Setupdatei()
        Dim nu As New J_NumericUpDown With {.Name = "nu", .DoubleWert = 3}
        Using f As New Maske(nu)
            Assert.True(f.Speichere(datei))
            Assert.True(f.Lade(datei))
            ' UpButton raises the loaded 3 to 4.
            nu.UpButton()
            Assert.Equal(4.0, nu.DoubleWert)
            Dim gemeldet = 0
            AddHandler nu.DoubleWertHatSichGeaendert, Sub(s) gemeldet += 1
            Assert.True(f.Lade(datei))
            ' Loading again must set the value back to 3 and raise DoubleWertHatSichGeaendert
            ' exactly once.
            Assert.Equal({3.0, 1.0}, {nu.DoubleWert, CDbl(gemeldet)})
        End Using
        File.Delete(datei)
    End Sub

End Class
