Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports LorviVia

Public Class AnzeigeTests

    <Fact>
    Public Sub Farben_is_left_out_of_the_set_file_when_a_listener_cancels_its_saving()
        ' A fresh GUID name gives each run its own settings file, and the Finally deletes it even
        ' when an assertion fails.
        Dim datei = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".set")
        Try
            Using f As New J_Form With {.Name = "Farbform"}, fa As New J_Farben With {.Name = "Farbe1", .Farbe = Drawing.Color.Red}
                f.Controls.Add(fa)
                ' Cancelling in this handler must drop only this control: SpeichereEinstellungen
                ' still has to return True, but the control's name must be absent from the file.
                AddHandler fa.VorSpeichereKomponente, Sub(s, v, e) e.Cancel = True
                Assert.True(f.Setup.SpeichereEinstellungen(CType(f, Form), datei))
                Assert.DoesNotContain("Farbe1", File.ReadAllText(datei))
            End Using
        Finally
            File.Delete(datei)
        End Try
    End Sub

    <Fact>
    Public Sub Designer_writes_out_a_value_that_differs_from_a_new_controls()
        Using b As New J_InfoBox, led As New J_Led
            ' Each tuple holds a control, a property name and a value that differs from a new
            ' control's value. ShouldSerializeValue must be False before the set and True after
            ' it, because only then does the designer write the property.
            For Each t In {Tuple.Create(CObj(b), "Versionsstellen", 2), Tuple.Create(CObj(led), "BlinkIntervall", 200)}
                Dim p = TypeDescriptor.GetProperties(t.Item1)(t.Item2)
                Assert.False(p.ShouldSerializeValue(t.Item1))
                p.SetValue(t.Item1, t.Item3)
                Assert.True(p.ShouldSerializeValue(t.Item1))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub InfoBox_lists_the_version_of_a_form_whose_assembly_has_no_description()
        ' zeilen collects the info box's list lines. fehler collects the titles of any other modal
        ' window, and the test requires that list to stay empty.
        Dim zeilen As New List(Of String), fehler As New List(Of String)
        ' LorviVia itself carries no description, copyright or trademark. Messages are confirmed;
        ' the box is read and closed once it is the only modal window left.
        Using f As New J_Form, uhr As New Timer With {.Interval = 50}, w As New Dialogantwort(Sub(d)
                                                                                                 ' The info box is recognised by its LBInfo list and
                                                                                                 ' is left to the timer below. Any other modal window
                                                                                                 ' counts as an unexpected message, so it is recorded
                                                                                                 ' and confirmed with OK.
                                                                                                 If d.Controls.ContainsKey("LBInfo") Then Return
                                                                                                 fehler.Add(d.Text)
                                                                                                 Dialogantwort.Klicke(d, "OK")
                                                                                             End Sub)
            AddHandler uhr.Tick, Sub()
                                     ' The timer acts only when the info box is the sole modal
                                     ' form, so any message it opened has already been answered
                                     ' before the list is read.
                                     Dim offen = Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                     If offen.Count <> 1 OrElse Not offen(0).Controls.ContainsKey("LBInfo") Then Return
                                     uhr.Stop()
                                     zeilen.AddRange(CType(offen(0).Controls("LBInfo"), ListBox).Items.Cast(Of String))
                                     offen(0).Close()
                                 End Sub
            f.Show()
            uhr.Start()
            ' ShowDialog runs its own message loop, in which both timers tick, and returns once
            ' the timer closes the box.
            Call New J_InfoBox().ShowDialog(CType(f, Form))
        End Using
        Assert.Contains(zeilen, Function(z) z.StartsWith("Version : #"))
        Assert.Empty(fehler)
    End Sub

    <Fact>
    Public Sub NumericBox_shows_its_decimal_format_again_after_hex_display()
        Using b As New J_NumericBox With {.Format = "0.000"}
            ' Switching hex display on and off again must bring back the decimal Format, which is
            ' checked both in Format and in the text shown for 2.5.
            b.HexDarstellung = True
            b.HexDarstellung = False
            b.DoubleWert = 2.5
            Assert.Equal({"0.000", (2.5).ToString("0.000")}, {b.Format, b.Text})
        End Using
    End Sub

    <Fact>
    Public Sub NumericBox_keeps_a_value_within_crossed_limits_across_zero()
        ' Minimum 5 lies above Maximum -3, so the limits are crossed. InRange passes only if,
        ' after the assignment, Minimum is no longer above Maximum and the value lies between
        ' them.
        Using b As New J_NumericBox With {.PruefeMinimum = True, .PruefeMaximum = True, .Minimum = 5, .Maximum = -3}
            b.DoubleWert = 1
            Assert.InRange(b.DoubleWert, b.Minimum, b.Maximum)
        End Using
    End Sub

    <Fact>
    Public Sub Led_leaves_the_shared_blink_clock_when_its_form_is_closed()
        ' Reflection reads the private shared field classBlink, which is one clock object for
        ' every J_Led, and then reads its public list arlLedListe of registered LEDs.
        Dim takt = GetType(J_Led).GetField("classBlink", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim liste = CType(takt.GetType().GetField("arlLedListe").GetValue(takt), ArrayList)
        Dim led As New J_Led
        Using f As New Form
            f.Controls.Add(led)
            ' Once the form is shown, the LED must be on the clock's list. Disposing the form at
            ' End Using must take it off again.
            f.Show()
            Assert.Contains(led, liste.Cast(Of J_Led))
        End Using
        Assert.DoesNotContain(led, liste.Cast(Of J_Led))
    End Sub

    <Fact>
    Public Sub Multianzeige_lays_out_a_compact_one_line_display()
        Using m As New J_Multianzeige With {.AnzahlUnterAnzeigen = 1, .UnterBeschriftungAktiv = True}
            ' The same check runs at 40 and then at 10 pixels, so the value must still appear in
            ' Format when the display is very low.
            For Each hoehe In {40, 10}
                m.Height = hoehe
                m.Wert = hoehe
                Assert.Equal(CDbl(hoehe).ToString(m.Format), m.Controls.Find("lblAnzeigeWert", True)(0).Text)
            Next
        End Using
    End Sub

End Class
