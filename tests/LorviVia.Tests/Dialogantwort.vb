Imports System.Linq
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal windows (message boxes, file, folder and colour dialogs) that a test step
''' opens: a timer on the test's thread hands each one to the given answer, or closes it, and
''' keeps their titles.
''' </summary>
Friend Class Dialogantwort
    Implements IDisposable

    Private WithEvents Uhr As New Timer With {.Interval = 50}
    Private ReadOnly Antwort As Action(Of Form)
    Public ReadOnly Titel As New List(Of String)
    Private ReadOnly Beantwortet As New HashSet(Of Form)

    Public Sub New(Optional ByVal Antwort As Action(Of Form) = Nothing)
        Me.Antwort = Antwort
        Application.DoEvents()
        Uhr.Start()
    End Sub

    Private Sub Uhr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Uhr.Tick
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
            If Beantwortet.Contains(f) Then Continue For
            Beantwortet.Add(f)
            Titel.Add(f.Text)
            ' Answered from the message queue, so that a window the answer opens is answered too.
            f.BeginInvoke(New Action(Sub()
                                         Try
                                             If Antwort Is Nothing Then f.Close() Else Antwort(f)
                                         Catch
                                             f.Close()
                                         End Try
                                     End Sub))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Uhr.Dispose()
    End Sub

    ''' <summary>All controls inside c, at any depth.</summary>
    Public Shared Function Alle(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(k) {k}.Concat(Alle(k)))
    End Function

    Public Shared Sub Klicke(ByVal f As Control, ByVal Text As String)
        Alle(f).OfType(Of Button)().First(Function(b) b.Text = Text).PerformClick()
    End Sub

    ''' <summary>Raises a protected On... method of a control, as a mouse or key would.</summary>
    Public Shared Sub Ausloesen(ByVal c As Control, ByVal Methode As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(Methode, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub
End Class
