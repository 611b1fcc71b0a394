Imports AlreVia.Driver

''' <summary>
''' Start, Stop und Delay der Prozesse eines Geräts. Für Start und Stop bietet die AlreVia-
''' Bibliothek keine Aufrufe, also gehen sie wie in ihr an den Gerätetreiber alrevia32.dll
''' (Device No. zuletzt, Fehler über ADGetErrorCode); das Delay ist der Par-Index -90 + Prozess.
''' </summary>
Friend Module AlreViaProzesse
    Private Declare Function ADB_Start Lib "alrevia32.dll" (ByVal np As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function ADB_Stop Lib "alrevia32.dll" (ByVal np As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function ADGetErrorCode Lib "alrevia32.dll" () As Integer

    Friend Sub Prozess_Starten(ByVal Geraet As AlreViaSystem, ByVal Nr As Integer)
        ADB_Start(CShort(Nr), CShort(Geraet.DeviceNumber))
        Fehler_Pruefen()
    End Sub

    Friend Sub Prozess_Stoppen(ByVal Geraet As AlreViaSystem, ByVal Nr As Integer)
        ADB_Stop(CShort(Nr), CShort(Geraet.DeviceNumber))
        Fehler_Pruefen()
    End Sub

    Friend Sub Prozess_Delay_Setzen(ByVal Geraet As AlreViaSystem, ByVal Nr As Integer, ByVal Delay As Integer)
        Geraet.PokePar(-90 + Nr, Delay)
    End Sub

    Private Sub Fehler_Pruefen()
        Dim Code As Integer = ADGetErrorCode()
        If Code <> 0 Then Throw New AlreViaSystemException(Code)
    End Sub
End Module
