''' <summary>
''' Startet das Programm wie ADCANdb.exe (Global.ADCANdb.main.StartApplication, dieselbe Kommandozeile), aber
''' mit schon erteilter Lizenz; "Ende" als Argument wählt im Hauptfenster File → Exit.
''' </summary>
Module Start
    <STAThread>
    Sub Main(ByVal args() As String)
        Variablen.blnLicenseOK = True
        If args.Length = 1 AndAlso args(0) = "Ende" Then
            AddHandler Global.ADCANdb.main.frmMain.Shown, Sub() Global.ADCANdb.main.frmMain.mnuProgrammende.PerformClick()
        End If
        Global.ADCANdb.main.StartApplication()
    End Sub
End Module
