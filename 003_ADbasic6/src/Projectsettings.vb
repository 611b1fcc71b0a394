''' <summary>
''' Einstellungen eines ADbasic-Projekts: welche Compiler-Optionen mit dem Projekt gespeichert
''' werden, die Beschreibung und die Befehle vor und nach dem Übersetzen.
''' </summary>
Public Class Projectsettings
    Public StoreDeviceNo As Boolean
    Public StoreAlreViaSystem As Boolean
    Public StoreDebugMode As Boolean
    Public StoreTiCoProcessor As Boolean
    Public StoreModuleAddress As Boolean
    Public Description As String = ""
    Public PreBuild As New List(Of String)
    Public PostBuild As New List(Of String)

    Public Event EinstellungenGeaendert(ByVal sender As Projectsettings)

    Public Sub Ereignis_EinstellungenGeaendert_ausloesen()
        RaiseEvent EinstellungenGeaendert(Me)
    End Sub
End Class
