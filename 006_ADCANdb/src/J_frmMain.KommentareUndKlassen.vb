' Handles main-form menu commands on a DataSet whose CANdb rows own units, messages and signals
' through the relations CANdbToUnit, UnitToMessage and MessageToSignal. It also builds
' documentation comment lines for generated instructions, checks a pair of number strings, and
' declares holder classes for parsed data. Relinking marks every row in the hierarchy with a False
' "...Vorhanden" flag, then calls ladeCANdb, then deletes each row whose flag is still False.
' create_comments reads form-level strings such as strMessagename, strSignalname and the header
' texts, so these must be set before it is called. The holder classes nest a file's units, a
' unit's messages and a message's signals in untyped ArrayLists.
Imports System.Collections
Imports System.Globalization 'Register decimal numbers

Partial Public Class J_frmMain
    Inherits LorviVia.J_Form


#Region "Deklarationen"

#End Region

#Region "Subs und Funktionen"


    ''' <summary>
    ''' Relinks the single loaded CANdb: flag everything absent, reload, then prune whatever the
    ''' reload did not flag as present again.
    ''' </summary>
    Private Sub mnuCANdbLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCANdbLink.Click
        ' Both zero rows and several rows are rejected here, although the message names only the
        ' case of more than one.
        If myDataSet.Tables("CANdb").Rows.Count <> 1 Then
            MsgBox("It is not possiple to link a CANdb when more than one CANdb in included.")
            Return
        End If

        'Zunächst auf "Nicht vorhanden" setzen
        Dim rowCANdb As DataRow
        ' Every level of the hierarchy is flagged False first, so a row counts as present only if
        ' ladeCANdb sets its flag back to True.
        For Each rowCANdb In myDataSet.Tables("CANdb").Rows
            rowCANdb("CANdbVorhanden") = False

            Dim rowUnit As DataRow
            For Each rowUnit In rowCANdb.GetChildRows("CANdbToUnit")
                rowUnit("UnitVorhanden") = False

                Dim rowMessage As DataRow
                For Each rowMessage In rowUnit.GetChildRows("UnitToMessage")
                    rowMessage("MessageVorhanden") = False

                    Dim rowSignal As DataRow
                    For Each rowSignal In rowMessage.GetChildRows("MessageToSignal")
                        rowSignal("SignalVorhanden") = False
                    Next
                Next
            Next
        Next

        ' Runs after the flags are cleared and before the reload.
        AnsichtRekonstruieren()

        'CANdb aktualisieren
        Dim rowCANdbMain As DataRow
        ' The guard above ensures exactly one CANdb row, so Rows(0) is that row.
        rowCANdbMain = myDataSet.Tables("CANdb").Rows(0)

        ' On a failed load the handler returns with all flags still False and deletes nothing, so
        ' no row is pruned.
        If ladeCANdb(True, "", True) = False Then
            Return
        End If

        ' A CANdb that is absent after the reload is deleted as a whole, and its children are not
        ' checked one by one.
        If Not CBool(rowCANdbMain("CANdbVorhanden")) Then
            rowCANdbMain.Delete()
        Else
            Dim rowUnit As DataRow
            ' A row's children are checked only when the row itself is present; a deleted unit's
            ' messages and signals are not visited.
            For Each rowUnit In rowCANdbMain.GetChildRows("CANdbToUnit")
                If Not CBool(rowUnit("UnitVorhanden")) Then
                    rowUnit.Delete()
                Else
                    Dim rowMessage As DataRow
                    For Each rowMessage In rowUnit.GetChildRows("UnitToMessage")
                        If Not CBool(rowMessage("MessageVorhanden")) Then
                            rowMessage.Delete()
                        Else
                            Dim rowSignal As DataRow
                            For Each rowSignal In rowMessage.GetChildRows("MessageToSignal")
                                If Not CBool(rowSignal("SignalVorhanden")) Then
                                    rowSignal.Delete()
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        End If
        ' After pruning, the selection is refreshed and the HEX/DEC menu is reset to decimal.
        UpdateSelection()
        mnuHEX.Checked = False
        mnuDEC.Checked = True
    End Sub

    ''' <summary>
    ''' Clears all CANdb rows only after a Yes answer; any other answer leaves the data unchanged.
    ''' </summary>
    Private Sub mnuNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNew.Click
        If MsgBox("Do you want to delete all settings?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            Dim i As Int64
            ' The upper bound is evaluated once when the loop starts, so the body runs once per
            ' row present then, always deleting Rows(0); with three rows i runs 1 to 3, and with
            ' none the loop is skipped.
            For i = 1 To myDataSet.Tables("CANdb").Rows.Count
                myDataSet.Tables("CANdb").Rows(0).Delete()
            Next
            ' All three selection ids are set to -1 before UpdateSelection.
            CanDbId = -1
            UnitId = -1
            MessageId = -1
            UpdateSelection()
        End If
    End Sub
    ''' <summary>
    ''' Subroutine create_comments: Kommentare für die Aufrufe
    ''' </summary>
    Public Sub create_comments(ByRef arlKommentarSend As ArrayList, ByRef arlKommentarTimestamp As ArrayList, ByRef arlKommentarInit As ArrayList, ByRef arlKommentarRead As ArrayList, ByRef arlKommentarWrite As ArrayList, ByRef arlKommentarGet As ArrayList, ByRef arlKommentarSet As ArrayList, ByRef arlKommentarReceive As ArrayList)
        'Inhalt löschen
        arlKommentarSend.Clear()
        ' The lists are only changed in place, never reassigned. Clearing them first means
        ' repeated calls do not pile up old lines.
        arlKommentarReceive.Clear()
        arlKommentarTimestamp.Clear()
        arlKommentarInit.Clear()
        arlKommentarRead.Clear()
        arlKommentarWrite.Clear()
        arlKommentarGet.Clear()
        arlKommentarSet.Clear()

        'Send
        arlKommentarSend.Add("'******************************************************************************")
        ' Each block starts and ends with a row of asterisks. Lines begin with "'''", and "'''+"
        ' marks a continuation line, as written below.
        arlKommentarSend.Add("''' Enable sending of the message " & strMessagename & " to the CAN bus as soon as possible.")
        ' InStr returns 0 when the text is not found, so a parameter line is only written when its
        ' name appears in the header. The module range is 1..15 for "AlreViaPro II" and 1..255 for
        ' every other system text.
        If InStr(strmodulecan_noHeader, "module") <> 0 Then
            If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                arlKommentarSend.Add("''' module: module address in the AlreViaPro-System (1..15)")
            Else
                arlKommentarSend.Add("''' module: module address in the AlreViaPro-System (1..255)")
            End If
        End If
        If InStr(strmodulecan_noHeader, "can_no") <> 0 Then arlKommentarSend.Add("''' can_no: number of the CAN channel (1..2)")
        ' The msgbox parameter is looked up in its own header string, strSendMsgboxHeader, not in
        ' strmodulecan_noHeader.
        If InStr(strSendMsgboxHeader, "send_msgbox") <> 0 Then arlKommentarSend.Add("''' send_msgbox: number of the message box sending the message " & strMessagename & " (1..14)")
        arlKommentarSend.Add("'''****************************************************************************")

        'Receive
        arlKommentarReceive.Add("'******************************************************************************")
        arlKommentarReceive.Add("''' Receiving the message " & strMessagename & " from the message box.")
        ' These two lines describe the return value: -1 when no new message is waiting, otherwise
        ' the identifier.
        arlKommentarReceive.Add("'''+ result: -1 no new message in the message box")
        arlKommentarReceive.Add("'''+ result: >-1 Identifier of the new message")

        If InStr(strmodulecan_noHeader, "module") <> 0 Then
            If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                arlKommentarReceive.Add("''' module: module address in the AlreViaPro-System (1..15)")
            Else
                arlKommentarReceive.Add("''' module: module address in the AlreViaPro-System (1..255)")
            End If
        End If
        If InStr(strmodulecan_noHeader, "can_no") <> 0 Then arlKommentarReceive.Add("''' can_no: number of the CAN channel (1..2)")
        ' The receive box range is 1..15, while the send box above uses 1..14.
        If InStr(strReceiveMsgboxHeader, "receive_msgbox") <> 0 Then arlKommentarReceive.Add("''' receive_msgbox: number of the message box to receive (1..15) the message " & strMessagename)
        arlKommentarReceive.Add("'''****************************************************************************")

        'Timestamp
        arlKommentarTimestamp.Add("'******************************************************************************")
        ' The Timestamp block has no message box parameter, only module and can_no.
        arlKommentarTimestamp.Add("''' Return the timestamp of the most recently received message " & strMessagename & ".")
        arlKommentarTimestamp.Add("'''+ The timestamp refers to the system clock of the AlreVia system.")
        If InStr(strmodulecan_noHeader, "module") <> 0 Then
            If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                arlKommentarTimestamp.Add("''' module: module address in the AlreViaPro-System (1..15)")
            Else
                arlKommentarTimestamp.Add("''' module: module address in the AlreViaPro-System (1..255)")
            End If
        End If
        If InStr(strmodulecan_noHeader, "can_no") <> 0 Then arlKommentarTimestamp.Add("''' can_no: number of the CAN channel (1..2)")
        arlKommentarTimestamp.Add("'''****************************************************************************")

        'Init
        arlKommentarInit.Add("'******************************************************************************")
        ' Init documents both box parameters, each in two lines, where 0 means the box is not
        ' enabled.
        arlKommentarInit.Add("''' Initialize the message box to send and/or receive the message " & strMessagename & ".")
        arlKommentarInit.Add("'''+ Use only in program section ""Init""")
        If InStr(strmodulecan_noHeader, "module") <> 0 Then
            If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                arlKommentarInit.Add("''' module: module address in the AlreViaPro system (1..15)")
            Else
                arlKommentarInit.Add("''' module: module address in the AlreViaPro system (1..255)")
            End If
        End If
        If InStr(strmodulecan_noHeader, "can_no") <> 0 Then arlKommentarInit.Add("''' can_no: number of the CAN channel (1..2)")
        ' Each box line is added only when the matching header contains its parameter name, so an
        ' Init block can have neither, one or both.
        If InStr(strSendMsgboxHeader, "send_msgbox") <> 0 Then
            arlKommentarInit.Add("''' send_msgbox: 0: no message box is enabled for sending the message " & strMessagename)
            arlKommentarInit.Add("'''+1..14: number of the message box which will be enabled for sending the message " & strMessagename)
        End If
        If InStr(strReceiveMsgboxHeader, "receive_msgbox") <> 0 Then
            arlKommentarInit.Add("''' receive_msgbox: 0: no message box is enabled for receiving the message " & strMessagename)
            arlKommentarInit.Add("'''+1..15: number of the message box which will be enabled for receiving the message " & strMessagename)
        End If
        arlKommentarInit.Add("'''****************************************************************************")

        'read
        arlKommentarRead.Add("'******************************************************************************")
        ' The Read and Write blocks use strSignalname, strPhysicalUnit and, for Read,
        ' strRueckgabe, so these must be set for the current signal.
        arlKommentarRead.Add("''' Read the value of the signal " & strSignalname & ".")
        arlKommentarRead.Add("'''+ result: The instruction returns the signal value in [" & strPhysicalUnit & "] with the data type " & strRueckgabe & ".")
        If InStr(strmodulecan_noHeader, "module") <> 0 Then
            If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                arlKommentarRead.Add("''' module: module address in the AlreViaPro-System (1..15)")
            Else
                arlKommentarRead.Add("''' module: module address in the AlreViaPro-System (1..255)")
            End If
        End If
        If InStr(strmodulecan_noHeader, "can_no") <> 0 Then arlKommentarRead.Add("''' can_no: number of the CAN channel (1..2)")
        arlKommentarRead.Add("'''****************************************************************************")
        'Neu 16.5.2012
        'write
        arlKommentarWrite.Add("'******************************************************************************")
        arlKommentarWrite.Add("'''Write the value of a signal " & strSignalname & " into the message " & strMessagename & ".")
        ' Names the send instruction by prefixing strSignalname with "Send_".
        arlKommentarWrite.Add("'''+ Use Send_" & strSignalname & " to send the message (including the signal) to the CAN bus.")
        If InStr(strmodulecan_noHeader, "module") <> 0 Then
            If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                arlKommentarWrite.Add("''' module: module address in the AlreViaPro-System (1..15)")
            Else
                arlKommentarWrite.Add("''' module: module address in the AlreViaPro-System (1..255)")
            End If
        End If
        If InStr(strmodulecan_noHeader, "can_no") <> 0 Then arlKommentarWrite.Add("''' can_no: number of the CAN channel (1..2)")
        ' Write adds its value parameter after module and can_no, giving the physical unit in
        ' brackets.
        arlKommentarWrite.Add("''' value: Value of the signal " & strSignalname & " given in [" & strPhysicalUnit & "]")
        arlKommentarWrite.Add("'''****************************************************************************")

        'get
        arlKommentarGet.Add("'******************************************************************************")
        ' Get and Set are mirror blocks, and both state a buffer size of at least 8 elements.
        arlKommentarGet.Add("'''Get the raw data From the message " & strMessagename & " and copy it to buffer[].")
        arlKommentarGet.Add("'''+ Data is copied only without any changes.")
        arlKommentarGet.Add("'''+ This instruction is intended to copy data from the Message " & strMessagename)
        arlKommentarGet.Add("'''+ to a different message or CAN Channel in combination with a 'set' instruction.")
        If InStr(strmodulecan_noHeader, "module") <> 0 Then
            If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                arlKommentarGet.Add("''' module: module address in the AlreViaPro-System (1..15)")
            Else
                arlKommentarGet.Add("''' module: module address in the AlreViaPro-System (1..255)")
            End If
        End If
        If InStr(strmodulecan_noHeader, "can_no") <> 0 Then arlKommentarGet.Add("''' can_no: number of the CAN channel (1..2)")
        arlKommentarGet.Add("''' buffer[]: buffer for the raw data of the message " & strMessagename & ".")
        arlKommentarGet.Add("'''+ The array must have a minimum size of 8 elements.")
        arlKommentarGet.Add("'''****************************************************************************")

        'set
        arlKommentarSet.Add("'******************************************************************************")
        ' Set mirrors Get in the other direction, from buffer[] into the message.
        arlKommentarSet.Add("'''Copy the raw data from buffer[] to the message " & strMessagename & ".")
        arlKommentarSet.Add("'''+ Data is copied only without any calculation.")
        arlKommentarSet.Add("'''+ This instruction is intended ot copy data from a different messagebox or CAN channel")
        arlKommentarSet.Add("'''+ to the message " & strMessagename & " in combination with a 'get' instruction.")
        If InStr(strmodulecan_noHeader, "module") <> 0 Then
            If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                arlKommentarSet.Add("''' module: module address in the AlreViaPro-System (1..15)")
            Else
                arlKommentarSet.Add("''' module: module address in the AlreViaPro-System (1..255)")
            End If
        End If
        If InStr(strmodulecan_noHeader, "can_no") <> 0 Then arlKommentarSet.Add("''' can_no: number of the CAN channel (1..2)")
        arlKommentarSet.Add("''' buffer[]: buffer for the raw data of the message " & strMessagename & ".")
        arlKommentarSet.Add("'''+ The array must have a minimum size of 8 elements.")
        arlKommentarSet.Add("'''****************************************************************************")
    End Sub

    ''' <summary>
    ''' Shows the license key dialog modally; its result is not read here.
    ''' </summary>
    Private Sub mnuChangeLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeLicense.Click
        Dim frmLic As frmLicenceKey

        frmLic = New frmLicenceKey
        frmLic.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens help by sending an F1 keystroke, which goes to whichever control has focus.
    ''' </summary>
    Private Sub mnu_Help_F1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_F1.Click
        '30.4.2012 : Anpassung für das Menü "Help" von DOC zu HLP
        System.Windows.Forms.SendKeys.Send("{F1}")
    End Sub

    ''' <summary>
    ''' Opens HilfeFile_D through Process.Start, so the system chooses the application for that
    ''' path.
    ''' </summary>
    Private Sub mnu_Help_D(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp_D.Click
        '30.4.2012 : Anpassung für das Menü "Help" von DOC zu HLP
        Process.Start(HilfeFile_D)
    End Sub

    'Überprüfungsfunktion ob Feld ausgefüllt ist und ob Eingabe Nummer enthält.
    Public Function check_decimalnumber(ByVal number1 As String, ByVal number2 As String) As Boolean
        ' Shared output of both TryParse calls; its value is overwritten and never read, as only
        ' the success flags matter.
        Dim resulti As Double

        ' The current culture supplies the sign symbols TryParse accepts.
        Dim current As CultureInfo
        current = CultureInfo.CurrentCulture

        ' Defaults to True and becomes False only when both inputs parse.
        check_decimalnumber = True

        Dim result_try_parse1 As Boolean
        ' NumberStyles.Integer allows only digits, a leading sign and surrounding whitespace, so
        ' "12" parses while "1.5", "1,5" and "" do not.
        result_try_parse1 = Double.TryParse(number1, NumberStyles.Integer, current, resulti)


        Dim result_try_parse2 As Boolean
        result_try_parse2 = Double.TryParse(number2, NumberStyles.Integer, current, resulti)


        ' Example: ("10", "20") returns False; ("10", "abc") or ("", "5") returns True. True
        ' therefore means at least one input is not an integer.
        If result_try_parse1 And result_try_parse2 Then
            check_decimalnumber = False
        End If


        Return check_decimalnumber

    End Function


#End Region

#Region "J_...."

#Region "Klassen"
    ''' <summary>
    ''' Has the same shape as Quellfile: a file name and a list of units.
    ''' </summary>
    Public Class Zielfile
        Public strFileName As String        'Dateiname

        ''' <summary>
        ''' ArrayList is untyped, so nothing here checks that only QuellUnit objects are added.
        ''' </summary>
        Public arlUnit As New ArrayList     'Speichert Klassen QuellUnit
    End Class

    ''' <summary>
    ''' Source-side file holder; its units hold messages, which hold signals.
    ''' </summary>
    Public Class Quellfile
        Public strFileName As String        'Dateiname

        Public arlUnit As New ArrayList     'Speichert Klassen QuellUnit

    End Class

    ''' <summary>
    ''' One unit holding its messages and a comment.
    ''' </summary>
    Public Class QuellUnit
        Public BusUnitName As String         'Name der Unit inkl. "_c1"
        ''' <summary>
        ''' Untyped list of messages for this unit.
        ''' </summary>
        Public arlMessage As New ArrayList   'Message
        Public strComment As String          'Kommentar 

    End Class

    ''' <summary>
    ''' Plain data fields for one signal, with no checks between them.
    ''' </summary>
    Public Class QuellSignal
        Public SigName As String
        Public SBit As Integer
        Public bits As Integer
        ''' <summary>
        ''' Stored as a Byte flag; the code here attaches no values to it.
        ''' </summary>
        Public Motorola As Byte
        Public DataType As Integer          'Typ: für i32/i16/i8 u32/u16/u8 etc.
        ''' <summary>
        ''' Factor and Offset are kept apart from the raw bit fields, and nothing here applies them.
        ''' </summary>
        Public Factor As Double
        Public Offset As Double
        Public Unitstr As String
        Public SignalMinValue As Double
        Public SignalMaxValue As Double

        'change 06.09.2013
        Public ModeDependent As Byte
        ''' <summary>
        ''' ModeValue is paired with ModeDependent.
        ''' </summary>
        Public ModeValue As Integer

    End Class

    ''' <summary>
    ''' One message with its identifiers, length, format, comment and signals.
    ''' </summary>
    Public Class QuellMessage
        Public strId As String              'bei .dbc 29-bit Id, bei .sdf short ID
        ''' <summary>
        ''' An integer id kept next to the string id strId.
        ''' </summary>
        Public VectorId As Integer
        Public MsgName As String
        ''' <summary>
        ''' Stored as a Byte.
        ''' </summary>
        Public DataLengthCode As Byte
        Public MessageFrameFormat As Long   '0 = Standard CAN, 2 = CAN FD
        Public Comment As String            'Kommentar des Signals
        ''' <summary>
        ''' Kept separately from arlSignals.Count, and nothing here keeps the two equal.
        ''' </summary>
        Public SignalCount As Integer       'Anzahl der Signale
        ''' <summary>
        ''' Untyped list; the comment above says it holds QuellSignal objects, but the type does not
        ''' enforce it.
        ''' </summary>
        Public arlSignals As New ArrayList  'Speichert Klasse QuellSignal!

        '17.7.2015
        Public Unit As String
    End Class
#End Region

#End Region

End Class
