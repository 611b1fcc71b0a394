''' <summary>
''' Hauptfenster von ADbasic6 (Standardinstanz, die die Dialoge aufrufen): Menü Options mit
''' Project Settings, Compiler Options und Process Options für das Editorfenster, darunter das
''' Prozessfenster mit einer Zeile je Prozess, deren Start, Stop und Delay das Gerät erreichen.
''' </summary>
Public Class FHauptform
    Inherits Form

    Private ReadOnly Projekteinstellungen As New Projectsettings
    Private ReadOnly Editorfenster As New FEditorFenster

    Public Sub New()
        Text = "ADbasic"
        Size = New Size(800, 600)
        IsMdiContainer = True

        Dim Options As New ToolStripMenuItem("&Options")
        Options.DropDownItems.Add("&Project Settings...", Nothing, AddressOf ProjectSettings_Click)
        Options.DropDownItems.Add("&Compiler Options...", Nothing, AddressOf CompilerOptions_Click)
        Options.DropDownItems.Add("P&rocess Options...", Nothing, AddressOf ProcessOptions_Click)
        MainMenuStrip = New MenuStrip
        MainMenuStrip.Items.Add(Options)

        Dim Prozessfenster As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.TopDown,
                                                         .AutoSize = True, .WrapContents = False}
        For Nr As Integer = 1 To 10
            Dim Zeile As New UCProcess With {.ProzessNr = Nr, .Enabled = True}
            AddHandler Zeile.StartPressed, AddressOf Prozess_Starten
            AddHandler Zeile.StopPressed, AddressOf Prozess_Stoppen
            AddHandler Zeile.SetProcessDelay, AddressOf Prozess_Delay_Setzen
            Prozessfenster.Controls.Add(Zeile)
        Next
        Controls.Add(Prozessfenster)
        Controls.Add(MainMenuStrip)
        Editorfenster.MdiParent = Me
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Editorfenster.WindowState = FormWindowState.Maximized
        Editorfenster.Show()
    End Sub

    ''' <summary>
    ''' Das Fenster, über dem die Dialoge erscheinen.
    ''' </summary>
    Public ReadOnly Property oberstes_Fenster As IWin32Window
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Zeigt das Thema ID der Hilfedatei ADbasic.chm im Programmordner; fehlt sie, sagt es das.
    ''' </summary>
    Public Sub FensterHilfe_Aufrufen(ByVal ID As Integer)
        Dim Hilfedatei As String = IO.Path.Combine(Application.StartupPath, "ADbasic.chm")
        If IO.File.Exists(Hilfedatei) Then
            Help.ShowHelp(Me, Hilfedatei, HelpNavigator.TopicId, ID.ToString)
        Else
            MessageBox.Show("The help file " & Hilfedatei & " is missing, so help topic " & ID & " cannot be shown.",
                            Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Die Hilfe öffnet der Hilfebetrachter des Systems in einem eigenen Fenster, nicht in einem
    ''' Fenster des Programms; es gibt also keines, das den Dialog verdecken und hier zu schließen wäre.
    ''' </summary>
    Public Sub Hilfefenster_Schliessen_bis_Dialog_geoeffnet(ByVal Dialog As Form)
    End Sub

    Private Sub ProjectSettings_Click(ByVal sender As Object, ByVal e As EventArgs)
        FProjectSettings.Anzeigen(Projekteinstellungen)
    End Sub

    ''' <summary>
    ''' Bei Cancel gelten wieder die Einstellungen von vor dem Öffnen.
    ''' </summary>
    Private Sub CompilerOptions_Click(ByVal sender As Object, ByVal e As EventArgs)
        FCompilerOptions.Einstellungen_merken()
        If FCompilerOptions.ShowDialog(oberstes_Fenster) <> DialogResult.OK Then FCompilerOptions.Einstellungen_Zuruecklesen()
    End Sub

    Private Sub ProcessOptions_Click(ByVal sender As Object, ByVal e As EventArgs)
        FProcessOptions.Anzeigen(Editorfenster)
    End Sub

#Region "Prozessfenster"
    ''' <summary>
    ''' Das Gerät mit der Device No. aus Compiler Options; ist dort "Do Not Access The Device"
    ''' gesetzt, wird es nicht angesprochen, und die Zeile meldet es wie einen Gerätefehler.
    ''' </summary>
    Private Function Geraet() As AlreVia.Driver.AlreViaSystem
        If FCompilerOptions.blnDoNotUseDevice Then Throw New AlreVia.Driver.AlreViaSystemException("""Do Not Access The Device"" is set in Compiler Options, so the device is not accessed.")
        Return New AlreVia.Driver.AlreViaSystem(FCompilerOptions.shtDeviceNo)
    End Function

    Private Sub Prozess_Starten(ByVal ProcessNo As Integer)
        Try
            AlreViaProzesse.Prozess_Starten(Geraet, ProcessNo)
        Catch ex As Exception
            Fehlermeldung(ex, Me)
        End Try
    End Sub

    Private Sub Prozess_Stoppen(ByVal ProcessNo As Integer)
        Try
            AlreViaProzesse.Prozess_Stoppen(Geraet, ProcessNo)
        Catch ex As Exception
            Fehlermeldung(ex, Me)
        End Try
    End Sub

    Private Sub Prozess_Delay_Setzen(ByVal ProcessNo As Integer, ByVal value As Integer)
        Try
            AlreViaProzesse.Prozess_Delay_Setzen(Geraet, ProcessNo, value)
        Catch ex As Exception
            Fehlermeldung(ex, Me)
        End Try
    End Sub
#End Region
End Class
