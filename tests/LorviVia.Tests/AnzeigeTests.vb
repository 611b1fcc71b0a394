Imports System.ComponentModel
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports LorviVia

Public Class AnzeigeTests

    <Fact>
    Public Sub Farben_is_left_out_of_the_set_file_when_a_listener_cancels_its_saving()
        Dim datei = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".set")
        Try
            Using f As New J_Form With {.Name = "Farbform"}, fa As New J_Farben With {.Name = "Farbe1", .Farbe = Drawing.Color.Red}
                f.Controls.Add(fa)
                AddHandler fa.VorSpeichereKomponente, Sub(s, v, e) e.Cancel = True
                Assert.True(f.Setup.SpeichereEinstellungen(CType(f, Form), datei))
                Assert.DoesNotContain("Farbe1", File.ReadAllText(datei))
            End Using
        Finally
            File.Delete(datei)
        End Try
    End Sub

End Class
