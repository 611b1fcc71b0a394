Imports LorviVia.modul_4
Imports LorviVia.main
Public Module Variablen

    Public hit As DataGrid.HitTestInfo

    'CanObject
    Public strmodulecan_noHeader As String = "module,can_no,"
    ''' <summary>
    ''' Header and Rumpf variants hold the same text but are separate variables; changing one leaves
    ''' the other as it is.
    ''' </summary>
    Public strmodulecan_noRumpf As String = "module,can_no,"

    'Trennung der Message bei der Speicherung der Offsets in die Metadaten-Datei
    Public strTrennungmoduleMessageRumpf As String = ","
    Public strTrennungmoduleMessageHeader As String = ","

    'Anzahl der Message-Boxen
    Public intAktMessagebox As Integer = 0
    Public intAktMessage As Integer = 0

    Public strSendMsgboxHeader As String = "send_msgbox"
    Public strSendMsgboxRumpf As String = "send_msgbox"
    Public strReceiveMsgboxHeader As String = "receive_msgbox"
    Public strReceiveMsgboxRumpf As String = "receive_msgbox"

    'Trennung zwischen Send-Msg und Receive-Msg
    Public strTrennungSendReceive As String = ","

    Public strTransmit As String = "TRANSMIT"

    Public blnLicenseOK As Boolean = False

End Module
