Imports LorviVia.main
Imports Microsoft.Win32

Module main

    Public frmMain As J_frmMain = New J_frmMain
    Public frmAlreVia As J_frmAlreVia = New J_frmAlreVia
    Public frmOnlineModus As J_frmOnlinemodus = New J_frmOnlinemodus
    Public frmCalculationProcess As J_frmCalculationProcess = New J_frmCalculationProcess

    <STAThread>
    Sub Main()
        StartApplication()
    End Sub

    <STAThread>
    Sub StartApplication()

        'check if program is started with AlreVia RESTRICTED MODE registry-key
        If isRESTRICTED_MODE() Then End

        ' Built from the current directory, not the program folder, so it depends on where the
        ' program was started.
        frmMain.HilfeFile_D = CurDir() & "\" & "ADcandb_ger.pdf"
        frmMain.Hilfedatei = "ADcandb_eng"

        'auf Kommandozeilenargument überprüfen und modulon aufrufen
        If Environment.GetCommandLineArgs.Length >= 4 Then
            If Environment.GetCommandLineArgs()(1) = "GB" Then
                Dim error_list As New ArrayList

                error_list.Clear()

                ' to avoid having this form flashing in the taskbar and then disappearing
                ' we set its windowstate.Minimized property before it is shown
                frmMain.WindowState = FormWindowState.Minimized
                frmMain.Show()
                frmMain.WindowState = FormWindowState.Minimized

                ' Only a missing database adds to error_list; loading and generating put nothing
                ' into it.
                If System.IO.File.Exists(Environment.GetCommandLineArgs()(2)) Then

                    'metadatendatei laden
                    frmMain.ladeCANdb(False, Environment.GetCommandLineArgs()(2), False)

                    'alle messages auf aktiv setzen
                    frmMain.mnuAlleAktivieren_Click(frmMain.mnuAlleAktivieren, Nothing)

                    'alle signals auf float setzen
                    frmMain.mnuAlleAktivieren_Click(frmMain.mnuAlleFloat, Nothing)

                    'quelldateien erstellen
                    frmMain.Quellcode_erstellen(Environment.GetCommandLineArgs()(3), False, False)

                Else
                    error_list.Add("Die angegebene CANdb existiert nicht. " & Environment.GetCommandLineArgs()(2))
                End If

                ' create/open a file to write to. 
                Dim m_WriteFile As New System.IO.StreamWriter("Error.txt", _
                False, System.Text.Encoding.Default)

                ' Error.txt is opened in the current directory and overwritten on each run; an
                ' empty list becomes the success line, so the log is never empty.
                If error_list.Count = 0 Then error_list.Add("Das Includefile wurde ohne Fehler erstellt.")
                ' write a line of text to the file
                For Each line As String In error_list
                    m_WriteFile.WriteLine(line)
                Next

                ' close the stream
                m_WriteFile.Close()

            End If

        Else
            ' Main-Form anzeigen
            frmMain.ShowDialog()
        End If

    End Sub
    ''' <summary>
    ''' Returns True only if the value exists and is not empty, and shows the message first. Any
    ''' exception, including a missing key, where OpenSubKey returns Nothing, leaves the result
    ''' False.
    ''' </summary>
    Function isRESTRICTED_MODE() As Boolean

        isRESTRICTED_MODE = False

        Dim rk_AlreVia As RegistryKey = Registry.LocalMachine
        Dim result As String

        Const RESTRICTED_MODE = "This program has no access to AlreVia-systems," & _
                    vbCr & _
            "because the AlreVia RESTRICTED MODE is enabled." & _
                    vbCr & _
            "For full access to the AlreVia developer software" & _
                    vbCr & _
            "please contact the responsible person/company for this" & _
                    vbCr & _
            "AlreVia installation or your system administrator."

        Try
            rk_AlreVia = rk_AlreVia.OpenSubKey("SOFTWARE\Felix")

            ' The default "" makes a missing value count as not restricted.
            result = rk_AlreVia.GetValue("Word", "")

            rk_AlreVia.Close()

            If result <> "" Then
                System.Windows.Forms.MessageBox.Show(RESTRICTED_MODE, "ADcandb", _
                                  System.Windows.Forms.MessageBoxButtons.OK, _
                                  System.Windows.Forms.MessageBoxIcon.Error)
                ' block program execution
                isRESTRICTED_MODE = True
            End If

        Catch ex As System.Exception

        End Try

    End Function

End Module
