Imports System.IO
Imports LorviVia

Public Class JFormTests

    ''' <summary>
    ''' Both controls get fixed names, so their settings keys follow the pattern
    ''' J_Objekt\TestForm\Name1 that the save test checks.
    ''' </summary>
    Private Class TestForm
        Inherits J_Form
        Public ReadOnly Name1 As New J_TextBox With {.Name = "Name1"}
        Public ReadOnly Schalter As New J_CheckBox With {.Name = "Schalter"}
        Public Sub New()
            Name = "TestForm"
            Controls.Add(Name1)
            Controls.Add(Schalter)
        End Sub
    End Class

    <Fact>
    Public Sub Cancel_restores_the_values_remembered_on_show()
        Using f As New TestForm
            f.Name1.Text = "vorher"
            f.Show()
            f.Name1.Text = "geändert"
            ' The value set before Show is the remembered one. Cancel must restore it, set
            ' DialogResult to Cancel and hide the form.
            CType(f.CancelButton, Button).PerformClick()
            Assert.Equal("vorher", f.Name1.Text)
            Assert.Equal(DialogResult.Cancel, f.DialogResult)
            Assert.False(f.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Buttons_sit_bottom_right_and_OK_takes_the_place_of_a_hidden_Cancel()
        Using f As New TestForm
            f.ClientSize = New Drawing.Size(300, 200)
            f.ButtonAbstandRechts = 5
            f.ButtonAbstandUnten = 7
            ' With a client width of 300 and a right spacing of 5, Cancel's right edge is 295.
            ' With a height of 200 and a bottom spacing of 7, its bottom is 193. OK sits left of
            ' Cancel until Cancel is hidden, and then OK moves to 295.
            Dim ok = CType(f.AcceptButton, Button), abbrechen = CType(f.CancelButton, Button)
            Assert.Equal(295, abbrechen.Right)
            Assert.Equal(193, abbrechen.Bottom)
            Assert.True(ok.Right < abbrechen.Left)
            f.AbbrechenVisible = False
            Assert.Equal(295, ok.Right)
            f.Englisch = True
            Assert.Equal("Cancel", abbrechen.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Setup_saves_the_forms_J_controls_to_a_set_file_and_loads_them_back()
        Dim datei = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".set")
        Try
            Using f As New TestForm
                Dim geladen = 0
                ' NachLade is a shared event on J_Form. It must be raised exactly once for the
                ' single load below.
                AddHandler J_Form.NachLade, Sub(v) geladen += 1
                ' The "=" inside the text must survive the file's key=value lines and come back
                ' whole.
                f.Name1.Text = "a=b"
                f.Schalter.Checked = True
                Assert.True(f.Setup.SpeichereEinstellungen(CType(f, Form), datei))
                Assert.Contains("J_Objekt\TestForm\Name1", File.ReadAllText(datei))
                f.Name1.Text = ""
                f.Schalter.Checked = False
                Assert.True(f.Setup.LadeEinstellungen(CType(f, Form), datei))
                Assert.Equal("a=b", f.Name1.Text)
                Assert.True(f.Schalter.Checked)
                Assert.Equal(1, geladen)
            End Using
        Finally
            File.Delete(datei)
        End Try
    End Sub

End Class
