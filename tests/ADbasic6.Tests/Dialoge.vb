Imports System.Reflection

''' <summary>
''' Beantwortet die modalen Fenster (Dialoge und Meldungen), die eine Aktion öffnet, damit kein
''' Test an einer Meldung hängen bleibt.
''' </summary>
Friend Module Dialoge
    ''' <summary>
    ''' Führt Aktion aus; jedes modale Fenster, das dabei erscheint, bekommt einmal Antwort. Gibt
    ''' die Texte der gezeigten Meldungen zurück.
    ''' </summary>
    Function Beantworten(ByVal Aktion As Action, ByVal Antwort As Action(Of Form)) As List(Of String)
        Dim Meldungen As New List(Of String)
        Dim Beantwortet As New HashSet(Of Form)
        Using Uhr As New Timer With {.Interval = 20}
            AddHandler Uhr.Tick,
                Sub()
                    Beantwortet.RemoveWhere(Function(F) Not F.Visible)
                    For Each F In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList
                        If Not Beantwortet.Add(F) Then Continue For
                        Dim Text = F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If Text IsNot Nothing Then Meldungen.Add(CStr(Text.GetValue(F)))
                        ' Erst nach dem Tick: Mono ruft den Timer nicht wieder, solange er läuft, und die
                        ' Antwort kann selbst eine Meldung öffnen.
                        F.BeginInvoke(Sub() Antwort(F))
                    Next
                End Sub
            Uhr.Start()
            Aktion()
        End Using
        Return Meldungen
    End Function

    ''' <summary>
    ''' Schließt jede Meldung mit Ergebnis.
    ''' </summary>
    Function Meldungen_bei(ByVal Aktion As Action, Optional ByVal Ergebnis As DialogResult = DialogResult.OK) As List(Of String)
        Return Beantworten(Aktion, Sub(F) F.DialogResult = Ergebnis)
    End Function
End Module
