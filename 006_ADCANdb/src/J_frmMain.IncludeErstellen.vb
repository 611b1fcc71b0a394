' Turns the CAN databases in myDataSet into generated controller code: an include file of message
' and signal routines, a define file of signal positions, a setup file and, in dynamic or online
' mode, a message-admin process, a work process and a project file. The Simulink selection instead
' yields Read_ and Write_ text files in one folder per database. Quellcode_erstellen first turns
' form selections into argument and index fragments held in local strings and shared Variablen
' fields. It then walks database, unit, message and signal rows and appends lines to separate
' ArrayLists, which are checked and written in a fixed order afterwards. Example mode handles only
' the first message and signal, fills labels on frmAlreVia and writes nothing.
Imports LorviVia.insertfuncs
Imports LorviVia.SaveFileFunctions

Partial Public Class J_frmMain
    Inherits LorviVia.J_Form

#Region "Include Quellcode erstellen"
    'Definition of CANdb include file
    Public Sub Quellcode_erstellen(Optional ByVal strFilename As String = "", Optional ByVal blnOnlinemode As Boolean = False, Optional ByVal blnBeispiel As Boolean = False)
        'The parameters ofen will be used in the online modus in TSP
        Dim ptPosition As Point
        ' blnSimulink switches the whole output. A folder is picked instead of a file, return
        ' types become double and int32, the code routines are skipped, and the signal coding goes
        ' into the Simulink read and write lists instead.
        Dim blnSimulink As Boolean
        ' The progress form is created in every mode but shown only outside example mode. Its bar
        ' moves through fixed milestones from 10 to 100, and the form is disposed by the last
        ' statement of the method.
        Dim formProgBar As New formProgressBar         'ProzessBar wird erzeugt
        ' cntSignal counts every signal row handled. cntMessages counts active messages and sizes
        ' the message data array at 12 LONG slots each. cntIntegers and cntFloats count active
        ' signals per return kind, and each count gives a signal its pair of slots in the long or
        ' float transfer array used in online mode.
        Dim cntSignal As Int32 = 0 'counter new signal (later use)
        Dim cntMessages As Int32 = 0 'counter for the messages
        Dim cntIntegers As Int32 = 0
        Dim cntFloats As Int32 = 0 'counter for moving sequence of the floats
        '*************************
        'Variables for CAN access
        '*************************
        Dim strthird_index As String = "(module-1) * 2 + can_no]["
        ' strfirst_index is the argument text for init_can, set_can_baudrate and Set_CAN_REG
        ' inside the Init_all loops: "i,j" (module loop i, channel loop j) for the Pro systems,
        ' "j" for the Gold systems and empty for AlreViaLight. strKomma joins it to the next
        ' argument; it is emptied for AlreViaLight so that no call starts with a comma.
        Dim strfirst_index As String = "i,j"
        Dim strKomma As String = ","
        ' strSeparator goes between the module/channel parameter list and the buffer or value
        ' parameter of Get_, Set_ and Write_. It is emptied when that list is empty, so the
        ' signature reads "(buffer[])" and not "(,buffer[])".
        Dim strSeparator As String = ","
        ' strCanPrefix is placed before every driver call name in the generated code; it becomes
        ' "P2_" only for AlreViaPro II.
        Dim strCanPrefix As String = ""
        ' strCanName is appended to Init_all, Copy_Messages, GetFreeHardwareBox, TRANSMIT_DYN and
        ' CDB_Set_Processdelay. Includes generated for different channels can then be used
        ' together without name clashes.
        Dim strCanName As String = ""
        ' strRead_Msg is reset for each message: Read_Msg_Con when the message row is marked
        ' Konsistent, Read_Msg otherwise, both behind strCanPrefix. Only the Receive_ routine uses
        ' it.
        Dim strRead_Msg As String = "Read_Msg"
        ' Two channels are counted per module, so 2 modules give 4 rows. This value bounds the FOR
        ' j loop in Init_ and the FOR k loop in Copy_Messages, and it is the first dimension of
        ' the data array in multiple mode.
        Dim intArraySize As Int32 = frmAlreVia.J_nmbAnzCANModule.IntegerWert * 2
        ' strExtendet is set per message from its extendet column ("1" or "0") and passed to
        ' EN_TRANSMIT and EN_RECEIVE. After the walk it still holds the last message's value, and
        ' the closing init lines and TRANSMIT_DYN use that value.
        Dim strExtendet As String = ""
        ' intArrayGetPos and intArraySetPos record where a message's Simulink read and write lines
        ' begin. The function header lines are inserted there once all of the message's signals
        ' have been generated.
        Dim intArrayGetPos As Int32 = 0
        Dim intArraySetPos As Int32 = 0

        blnSimulink = False

        ' The Simulink export is chosen in the same combo box as the hardware systems, so every
        ' later test against a hardware system name is false for it.
        If frmAlreVia.jcmbAlreViaSystem.Text = "Simulink" Then
            blnSimulink = True
        End If

        ' The copy example label is reset here because only example runs in dynamic or online mode
        ' set it again; otherwise it would keep the text of an earlier run.
        frmAlreVia.J_Lbl_BeispielCopy.Text = "---" 'Sample extractor

        'Initialize the variables
        'Varaiable declaration is depending on the ADwinsystem and the CANmodule selection
        If (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro") Or (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II") Or (blnOnlinemode And frmOnlineModus.J_CmbAlreViaSystem_BM.Text = "AlreViaPro" Or frmOnlineModus.J_CmbAlreViaSystem_BM.Text = "AlreViaPro II") Then
            strfirst_index = "i,j" 'in index from the second dimension is saved the count of the module, in the third dimension of the line can be read the count of the CANmodule
            strKomma = ","
            strthird_index = "(module-1) * 2 + can_no]["
            ' Pro systems address a channel by module and channel number. With a fixed channel,
            ' the numbers are written straight into the calls and the header part stays empty, so
            ' generated routines take no module or channel parameter. With a flexible channel, the
            ' names module and can_no serve both as the parameter list and as the call arguments.
            ' Example: fixed module 2, channel 1 puts "2,1" into every call.
            If frmAlreVia.J_rdbcan_noFixed.Checked Then
                If blnOnlinemode Then
                    ' In TSP online mode, module and channel come from the online form and not
                    ' from the main form.
                    Variablen.strmodulecan_noRumpf = frmOnlineModus.J_nmbModuladresse_BM.IntegerWert.ToString & "," & frmOnlineModus.J_nmbKanalnummer_BM.IntegerWert.ToString
                Else
                    Variablen.strmodulecan_noRumpf = frmAlreVia.J_nmbModuladresse.IntegerWert.ToString & "," & frmAlreVia.J_nmbKanalnummer.IntegerWert.ToString
                End If
                Variablen.strmodulecan_noHeader = ""
            Else
                Variablen.strmodulecan_noRumpf = "module,can_no"
                Variablen.strmodulecan_noHeader = "module,can_no"
            End If
            ' AlreViaPro II needs the P2_ driver names; AlreViaPro keeps the names without prefix.
            If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                strCanPrefix = "P2_" 'Add "P2_" if the system is alrevia-pro-II
            End If
        End If
        If (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaGold" Or frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaGold II") Then
            ' Gold systems select only a channel, so calls take a single can_no argument and the
            ' data-array row is can_no itself.
            strfirst_index = "j" 'Dimension one is index for the momentaly used CAN module
            strKomma = ","
            strthird_index = "can_no][" 'index for can controller, if module is not selectable
            If frmAlreVia.J_rdbcan_noFixed.Checked Then
                ' With a fixed channel on Gold, only the channel number is written into the calls,
                ' e.g. "2".
                Variablen.strmodulecan_noRumpf = frmAlreVia.J_nmbKanalnummer.IntegerWert.ToString
                Variablen.strmodulecan_noHeader = ""
            Else
                Variablen.strmodulecan_noRumpf = "can_no"
                Variablen.strmodulecan_noHeader = "can_no"
            End If
        End If
        ' For AlreViaLight the calls carry no module or channel argument at all, so every index and
        ' separator part is empty.
        If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaLight" Then
            strfirst_index = ""
            strKomma = ""
            Variablen.strmodulecan_noRumpf = ""
            Variablen.strmodulecan_noHeader = ""
        End If
        ' When the header part is empty, the separator is empty too, so signatures come out as
        ' Init_all() or Get_X(buffer[]) without a leading comma.
        If Variablen.strmodulecan_noHeader = "" Then
            strSeparator = ""
        Else
            strSeparator = ","
        End If

        'DIM strings
        If frmAlreVia.J_chbMitKanalunterscheidung.Checked And frmAlreVia.J_chbMitKanalunterscheidung.Enabled Then
            ' In multiple mode outside online mode, one Init_all and one Copy_Messages serve every
            ' module and channel, so no name suffix is added.
            If frmAlreVia.J_rdbcan_noMultible.Checked And Not (blnOnlinemode) Then
                strCanName = ""
            Else
                If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro" Or frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                    ' The suffix keeps function names apart per channel. For example, AlreViaPro
                    ' module 3, channel 1 gives Init_all_3_1 and Copy_Messages_3_1. A name entered
                    ' in the text box replaces the numeric suffix.
                    strCanName = "_" & frmAlreVia.J_nmbModuladresse.IntegerWert.ToString & "_" & frmAlreVia.J_nmbKanalnummer.IntegerWert.ToString
                End If
                If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaGold" Or frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaGold II" Then
                    ' On Gold, only the channel number forms the suffix, so channel 2 gives
                    ' Init_all_2 and Copy_Messages_2.
                    strCanName = "_" & frmAlreVia.J_nmbKanalnummer.IntegerWert.ToString
                End If
                If frmAlreVia.J_trbKanalunterscheidungName.Checked Then
                    strCanName = "_" & frmAlreVia.J_TbxName.Text ' the name (TBx) fitted which nis used for the extension of the functionnames
                End If
            End If
        Else
            strCanName = ""
        End If


        ' Three message box modes decide how box numbers reach the generated code. In passed mode,
        ' Init_, Send_ and Receive_ take send_msgbox and receive_msgbox parameters and use them by
        ' name. In fixed mode, the header stays empty and the numbers are assigned per message
        ' during the walk. In dynamic mode there is no box parameter, and sending goes through
        ' TRANSMIT_DYN, which finds a box at run time. Online mode always ends with the dynamic
        ' settings, because the first two branches exclude it and the third includes it.
        If frmAlreVia.J_rtbMessageboxUebergeben.Checked And Not blnOnlinemode Then
            Variablen.strSendMsgboxHeader = "send_msgbox"
            Variablen.strSendMsgboxRumpf = "send_msgbox"
            Variablen.strReceiveMsgboxHeader = "receive_msgbox"
            Variablen.strReceiveMsgboxRumpf = "receive_msgbox"
            Variablen.strTransmit = strCanPrefix & "TRANSMIT"
        End If
        If frmAlreVia.J_rtbMessageboxFest.Checked And Not blnOnlinemode Then
            Variablen.strSendMsgboxHeader = ""
            ' The fixed-mode values set here are replaced for every message during the walk, which
            ' counts intAktMessagebox up from zero.
            Variablen.strSendMsgboxRumpf = Variablen.intAktMessagebox.ToString
            Variablen.strReceiveMsgboxHeader = ""
            Variablen.strReceiveMsgboxRumpf = Variablen.intAktMessagebox.ToString
            Variablen.strTransmit = strCanPrefix & "TRANSMIT"
        End If
        If frmAlreVia.J_rtnMessageboxDynamisch.Checked Or blnOnlinemode Then
            Variablen.strSendMsgboxHeader = ""
            Variablen.strSendMsgboxRumpf = ""
            Variablen.strReceiveMsgboxHeader = ""
            Variablen.strReceiveMsgboxRumpf = ""
            ' TRANSMIT_DYN carries strCanName so that a per-channel include calls its own copy;
            ' that copy is generated further down with the same suffix.
            Variablen.strTransmit = "TRANSMIT_DYN" & strCanName
        End If

        'Add separator if necessary 
        If Variablen.strmodulecan_noHeader <> "" And Variablen.strSendMsgboxHeader <> "" Then
            ' Worked examples of the separator rule: passed boxes with flexible Pro give
            ' Init_X(module,can_no,send_msgbox,receive_msgbox); passed boxes with a fixed channel
            ' give Init_X(send_msgbox,receive_msgbox); fixed boxes with a fixed channel give
            ' Init_X(). A comma is placed only between two parts that are both non-empty.
            Variablen.strTrennungmoduleMessageHeader = ","
        Else
            Variablen.strTrennungmoduleMessageHeader = ""
        End If
        If Variablen.strmodulecan_noRumpf <> "" And Variablen.strSendMsgboxRumpf <> "" Then
            ' The call side follows the same rule on the values. Fixed boxes with flexible Pro and
            ' receive box 4 give Read_Msg(module,can_no,4).
            Variablen.strTrennungmoduleMessageRumpf = ","
        Else
            Variablen.strTrennungmoduleMessageRumpf = ""
        End If
        If Variablen.strSendMsgboxHeader <> "" And Variablen.strReceiveMsgboxHeader <> "" Then
            ' The send/receive separator is set only when both box parameter names are present,
            ' which happens only in passed mode.
            Variablen.strTrennungSendReceive = ","
        Else
            Variablen.strTrennungSendReceive = ""
        End If


        ' strDatenfeld names the generated message data array, e.g. DATA_5 for data number 5. The
        ' long and float transfer arrays named next always take their numbers from the online
        ' form; they are declared and written only in online mode.
        Dim strDatenfeld As String
        'TSP menu, insertmodus
        If blnOnlinemode Then
            ' TSP online mode takes the data array number from the online form; otherwise it comes
            ' from the AlreVia form.
            strDatenfeld = "DATA_" & frmOnlineModus.J_nmbSpeicherData.IntegerWert.ToString
        Else
            strDatenfeld = "DATA_" & frmAlreVia.J_nmbSpeicherData.IntegerWert.ToString
        End If
        'Longdata array
        Dim strLongdaten As String = "DATA_" & frmOnlineModus.J_nmbLongData.IntegerWert.ToString
        'Float data array
        Dim strFloatdaten As String = "DATA_" & frmOnlineModus.J_nmbFloatData.IntegerWert.ToString

        'For simulinkexport
        If blnSimulink Then
            ' For Simulink a folder is chosen, not a file. Each CAN database later gets its own
            ' subfolder inside it, and the folder is kept in J_lblSimulinkPfadMerker for the next
            ' run.
            FolderBrowserDialog.Description = "Save Simulinkfile"
            If J_lblSimulinkPfadMerker.Text <> "" Then
                FolderBrowserDialog.SelectedPath = J_lblSimulinkPfadMerker.Text
            Else
                FolderBrowserDialog.SelectedPath = Application.StartupPath
            End If
        Else
            SaveFileDialog.Title = "Save Include"
            SaveFileDialog.Filter = "Include file (*.inc)|*.inc"
        End If
        ' J_lblIncludePfadMerker holds the last saved include file name, which is set below after
        ' a successful save dialog. The startup path is used while nothing has been saved in this
        ' session.
        If J_lblIncludePfadMerker.Text <> "" Then
            SaveFileDialog.InitialDirectory = J_lblIncludePfadMerker.Text 'Path of last saved file in this session
        Else
            SaveFileDialog.InitialDirectory = Application.StartupPath
        End If

        'For simulinkexport
        If blnSimulink Then
            ' A dialog appears only when the caller passed no name. If the dialog is cancelled,
            ' strFilename stays empty, the whole generation block below is skipped, and only the
            ' progress bar appears and is disposed.
            If strFilename = "" Then
                If FolderBrowserDialog.ShowDialog() = DialogResult.OK Then
                    strFilename = FolderBrowserDialog.SelectedPath
                    J_lblSimulinkPfadMerker.Text = FolderBrowserDialog.SelectedPath
                End If
            End If
        Else
            If strFilename = "" Then
                'Show the save dialog   (Shows the save dialog and checks if OK was pressed)
                If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                    strFilename = SaveFileDialog.FileName 'result = the selected sile
                    ' The chosen name is kept in a label so that the next run starts its dialog
                    ' from it.
                    J_lblIncludePfadMerker.Text = SaveFileDialog.FileName 'save the file name
                End If
            End If
        End If

        'Screen will be redraw. Menu and so on will be closed.
        'This is important, because we open now the ProgressBar and need a painted base.
        Update()


        'Show and Set ProgBar position
        If Not blnBeispiel Then
            ' The bar is centred over this form. For a form at X 100 that is 800 wide and a bar
            ' 400 wide, X = 100 + (800-400)/2 = 300.
            ptPosition.X = Me.Location.X + CInt((Me.Width - formProgBar.Width) / 2)
            ptPosition.Y = Me.Location.Y + CInt((Me.Height - formProgBar.Height) / 2)
            formProgBar.Location = ptPosition
            formProgBar.Show()
            formProgBar.PgbCreation.Value = 10
        End If

        'Start exporting to file. The selected file includes the dimension from this file
        If strFilename <> "" Then
            'ArrayLists are dynamic and can easly save objects...
            Dim alSignalLONG As New ArrayList 'the defines of the long signal names
            ' Each list collects one section of output, and the lists are written later in a fixed
            ' order. alfunktionen, alDimGlobal, alInit, alQuellcode and, in online mode only,
            ' alInitQuellcode and alCopy go into the include. alSignalLONG and alSignalFLOAT go
            ' into the define file. alExportTSP, alProjekt and alBeispiel feed the dynamic-mode
            ' companion files, and alGet_Auswertung and alSet_Auswertung feed the Simulink files.
            ' The alComment lists are handed to create_comments and spliced in before routines.
            Dim alSignalFLOAT As New ArrayList 'the defines of the float signal names
            Dim alfunktionen As New ArrayList 'the list of the functions in the head of the file
            Dim alDimGlobal As New ArrayList 'the global variablen for the code
            Dim alQuellcode As New ArrayList 'the code of the funktions
            Dim alSet_Auswertung As New ArrayList
            Dim alGet_Auswertung As New ArrayList
            Dim alInit As New ArrayList
            Dim alExportTSP As New ArrayList
            Dim alCopy As New ArrayList
            Dim alInitQuellcode As New ArrayList
            Dim alProjekt As New ArrayList
            Dim alBeispiel As New ArrayList
            Dim alCommentSend As New ArrayList
            Dim alCommentReceive As New ArrayList
            Dim alCommentTimestamp As New ArrayList
            Dim alCommentInit As New ArrayList
            Dim alCommentRead As New ArrayList
            Dim alCommentWrite As New ArrayList
            Dim alCommentGet As New ArrayList
            Dim alCommentSet As New ArrayList

            ' strSignalnamen gathers the comma-separated signal names of the current message for
            ' the Simulink function signatures. strPopup gathers "Name (ID n)" entries of the
            ' current database, joined by "|".
            Dim strSignalnamen As String
            Dim strPopup As String

            strSignalnamen = ""
            strPopup = ""

            If Not (blnBeispiel) Then
                ' Every database listed in the CANdb table is reloaded before generating, except
                ' in example mode, which uses what is already in memory. A False result from
                ' ladeCANdb ends the whole method, while an exception from one load is swallowed
                ' and the loop goes on with the next database.
                For Each MyCandbZeile As DataRow In myDataSet.Tables("CANdb").Rows 'loop to load the complete CANdb and the selected setups
                    Try
                        If Not (ladeCANdb(False, CStr(MyCandbZeile("CANdbName")), False)) Then
                            Exit Sub
                        End If
                    Catch
                    End Try
                Next
            End If

            'first clear all arraylists
            alSignalLONG.Clear()
            alSignalFLOAT.Clear()
            alQuellcode.Clear()
            alSet_Auswertung.Clear()
            alGet_Auswertung.Clear()
            alDimGlobal.Clear()
            alfunktionen.Clear()
            alInit.Clear()
            alExportTSP.Clear()
            alCopy.Clear()
            alInitQuellcode.Clear()
            alProjekt.Clear()
            ' strEinzug and strInitEinzug are the indentation prefixes put before generated
            ' routine lines and Init_all lines. They are fields outside this method, so they are
            ' reset here for each run and are changed only through the incEinzug/decEinzug and
            ' incInitEinzug/decInitEinzug calls.
            strEinzug = ""            'eintragen Einzug
            strInitEinzug = ""

            'Export the include file
            'Head of the sequenz
            alfunktionen.Add("'<ADbasic Header, Headerversion 001.001>")
            ' The two marker lines at the top form the header block of the generated include. The
            ' setup-file line is later inserted at index 6, which relies on the first six entries
            ' added here staying in place: both markers, the description, date, time and version.
            alfunktionen.Add("'<Header End>")
            alfunktionen.Add("'Include-File to enable CANdb use on AlreVia system.")

            Dim dt As DateTime = New DateTime
            dt = Now
            alSignalLONG.Add("'Date               : " & System.DateTime.Today)
            ' The time parts are written without zero padding, so 9:05:03 appears as 9:5:3. Date,
            ' time and version go into both the define file and the include.
            alSignalLONG.Add("'Time               : " & dt.TimeOfDay.Hours.ToString & ":" & dt.TimeOfDay.Minutes.ToString & ":" & dt.TimeOfDay.Seconds.ToString)
            alSignalLONG.Add("'Version            : " & Application.ProductVersion)
            alSignalLONG.Add("")
            alSignalLONG.Add("'This file inherrits defines corresponding to the Signalnames.")
            alSignalLONG.Add("'The numbers corresponding to the position in the Datas")
            alSignalLONG.Add("'by using the bus monitor. So you can use the funktions")
            alSignalLONG.Add("'in combination with the defines.")
            alSignalLONG.Add("")
            alSignalLONG.Add("'Signals with long return values  :")
            alSignalLONG.Add("")
            ' The float defines start with a blank line and their own heading, so in the define
            ' file they follow the long defines as a separate block.
            alSignalFLOAT.Add("")
            alSignalFLOAT.Add("'Signals with float return values :")
            alSignalFLOAT.Add("")
            alfunktionen.Add("'Date               : " & System.DateTime.Today)
            alfunktionen.Add("'Time               : " & dt.TimeOfDay.Hours.ToString & ":" & dt.TimeOfDay.Minutes.ToString & ":" & dt.TimeOfDay.Seconds.ToString)
            alfunktionen.Add("'Version            : " & Application.ProductVersion)
            alfunktionen.Add("")
            alfunktionen.Add("'This include file defines the following functions and procedures:")
            alfunktionen.Add("")

            If Not (blnSimulink) Then
                alQuellcode.Add("")
            End If
            alInit.Add("")
            ' alCopy and alInitQuellcode open the online-mode subs ReadOnlineMode and
            ' InitOnlineMode. The walk adds lines to them for each active signal; they are closed
            ' with ENDSUB after the walk and written only in online mode.
            alCopy.Add("")
            alCopy.Add("SUB ReadOnlineMode()")
            alInitQuellcode.Add("")
            alInitQuellcode.Add("SUB InitOnlineMode()")
            'Checkobox is selected Init the can module one time
            If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                ' In multiple mode, a single Init_all initialises every module and channel through
                ' nested loops. These loops stay open during the walk, so each INIT_ call appended
                ' per message lands inside them, and they are closed after the walk. In passed box
                ' mode this branch adds no Init_all header, and alInit is not written to the file
                ' in passed mode in any case.
                If Not (frmAlreVia.J_rtbMessageboxUebergeben.Checked) Or blnOnlinemode Then
                    alInit.Add("'******************************************************************************")
                    alInit.Add("'''Initialize CAN interface, CAN baud rate and all message boxes.")
                    alInit.Add("'''******************************************************************************")
                    alInit.Add("SUB Init_all()")
                End If
                ' The function list entry copies whichever alInit line was added last, normally
                ' the Init_all header.
                alfunktionen.Add("'" & vbTab & CStr(alInit(alInit.Count - 1)))
                incInitEinzug()
                alInit.Add(strInitEinzug & "DIM ret AS LONG")
                alInit.Add(strInitEinzug & "DIM j AS LONG")
                incInitEinzug()
                ' For Pro systems, decInitEinzug first brings DIM i back to the level of DIM j. A
                ' module loop then encloses the channel loop: with 2 modules the code reads FOR i
                ' = 1 TO 2, FOR j = 1 TO 2, init_can(i,j).
                If (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro") Or (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II") Then
                    decInitEinzug()
                    alInit.Add(strInitEinzug & "DIM i AS LONG")
                    incInitEinzug()
                    alInit.Add(strInitEinzug & "FOR i = 1 TO " & frmAlreVia.J_nmbAnzCANModule.IntegerWert.ToString)
                    incInitEinzug()
                End If
                alInit.Add(strInitEinzug & "FOR j = 1 TO 2")
                incInitEinzug()
                ' Inside the loops, strfirst_index addresses the current module and channel. The
                ' baud rate is inserted as a literal from the online form or the main form.
                alInit.Add(strInitEinzug & strCanPrefix & "init_can(" & strfirst_index & ")")
                If blnOnlinemode Then
                    alInit.Add(strInitEinzug & "ret = " & strCanPrefix & "set_can_baudrate(" & strfirst_index & strKomma & frmOnlineModus.J_NmbBaudrate.IntegerWert.ToString & ")")
                Else
                    alInit.Add(strInitEinzug & "ret = " & strCanPrefix & "set_can_baudrate(" & strfirst_index & strKomma & frmAlreVia.J_NmbBaudrate.IntegerWert.ToString & ")")
                End If

            Else
                ' Single-channel mode writes Init_all with the module/channel parameter list and
                ' calls it with matching arguments. Example, flexible Pro without suffix at 500000
                ' baud: SUB Init_all(module,can_no), init_can(module,can_no), ret =
                ' set_can_baudrate(module,can_no,500000). On AlreViaLight both parts are empty,
                ' and the call becomes set_can_baudrate(500000).
                alInit.Add("'******************************************************************************")
                alInit.Add("'''Initialize CAN interface, CAN baud rate and all message boxes.")
                alInit.Add("'''******************************************************************************")
                alInit.Add("SUB Init_all" & strCanName & "(" & Variablen.strmodulecan_noHeader & ")")
                alfunktionen.Add("'" & vbTab & CStr(alInit(alInit.Count - 1)))
                incInitEinzug()
                alInit.Add(strInitEinzug & "DIM ret AS LONG")
                incInitEinzug()
                alInit.Add(strInitEinzug & strCanPrefix & "init_can(" & Variablen.strmodulecan_noRumpf & ")")
                If blnOnlinemode Then
                    alInit.Add(strInitEinzug & "ret = " & strCanPrefix & "set_can_baudrate(" & Variablen.strmodulecan_noRumpf & strKomma & frmOnlineModus.J_NmbBaudrate.IntegerWert.ToString & ")")
                Else
                    alInit.Add(strInitEinzug & "ret = " & strCanPrefix & "set_can_baudrate(" & Variablen.strmodulecan_noRumpf & strKomma & frmAlreVia.J_NmbBaudrate.IntegerWert.ToString & ")")
                End If
            End If
            ' intAktMessage gives each active message its 12-slot block in the data array, and
            ' intAktMessagebox counts box numbers in fixed mode. Both restart at zero on every
            ' run.
            Variablen.intAktMessagebox = 0
            Variablen.intAktMessage = 0
            ' blnSameIdLength turns False as soon as one active message has an ID_length different
            ' from the message before it. The flag is checked after the walk and blocks only
            ' dynamic mode.
            Dim strIdLength As String = ""
            Dim blnSameIdLength As Boolean = True
            ' The walk goes from database to unit to message to signal. Inactive units and
            ' messages produce nothing and take no slot block.
            For Each MyCandbZeile As DataRow In myDataSet.Tables("CANdb").Rows
                'Messageanfang
                strPopup = ""
                For Each MyUnitZeile As DataRow In MyCandbZeile.GetChildRows("CANdbToUnit")
                    If CBool(MyUnitZeile("UnitAktiv")) Then
                        For Each MyMessageZeile As DataRow In MyUnitZeile.GetChildRows("UnitToMessage")
                            If CBool(MyMessageZeile("MessageAktiv")) Then
                                'CHECK if ID has the same length
                                If strIdLength <> "" Then
                                    If strIdLength <> CStr(MyMessageZeile("ID_length")) Then
                                        blnSameIdLength = False
                                    End If
                                End If
                                strIdLength = CStr(MyMessageZeile("ID_length"))


                                ' Messages marked Konsistent are received with the Read_Msg_Con
                                ' variant inside Receive_.
                                If CBool(MyMessageZeile("Konsistent")) Then
                                    strRead_Msg = strCanPrefix & "Read_Msg_Con"
                                Else
                                    strRead_Msg = strCanPrefix & "Read_Msg"
                                End If
                                ' strOldMessagename starts empty for each message. Its first
                                ' active signal is therefore seen as a new message, which resets
                                ' the Simulink signal list and insert positions.
                                Dim strOldMessagename As String = ""
                                ' Fixed mode takes two boxes per message, send box first: message
                                ' 1 gets 1 and 2, message 3 gets 5 and 6. An eighth message would
                                ' reach 16, above the limit of 15, so the run stops with a message
                                ' box; at most seven messages fit.
                                If frmAlreVia.J_rtbMessageboxFest.Checked And Not blnOnlinemode Then
                                    inc(Variablen.intAktMessagebox)
                                    Variablen.strSendMsgboxRumpf = Variablen.intAktMessagebox.ToString
                                    inc(Variablen.intAktMessagebox)
                                    Variablen.strReceiveMsgboxRumpf = Variablen.intAktMessagebox.ToString
                                    If Variablen.intAktMessagebox > 15 Then
                                        MsgBox("There are to many messages for fix allocation of the messageboxes." & vbNewLine & "The creation of the include file will be stopped.", , "Configurationerror")
                                        Exit Sub
                                    End If
                                End If
                                'Generate the messagename
                                strMessagename = CStr(MyMessageZeile("MessageName"))
                                ' strMessagename is a field shared with the helper routines.
                                ' Unless J_chbOhneUnit is checked it carries the unit prefix, so
                                ' unit ECU and message Speed give ECU_Speed.
                                If Not frmAlreVia.J_chbOhneUnit.Checked Then
                                    strMessagename = CStr(MyUnitZeile("Unitname")) & "_" & strMessagename
                                End If
                                'Create coments for the code
                                create_comments(alCommentSend, alCommentTimestamp, alCommentInit, alCommentRead, alCommentWrite, alCommentGet, alCommentSet, alCommentReceive)

                                ' cntMessages is counted before any routine is generated, so it
                                ' counts active messages under Simulink as well.
                                inc(cntMessages)


                                '************************************
                                'Insert files into the basic declarations
                                '************************************
                                'If global variabls selected add a defined randamdress, else create a array for message
                                If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                    ' In global or online mode, a message name becomes a #DEFINE
                                    ' of its base offset into the data array. The third active
                                    ' message (intAktMessage 2) gets 24, so its data bytes are
                                    ' DATA_n[25..32], DLC 33, ID 34, timestamp 35 and receive flag
                                    ' 36. Otherwise each message gets its own 12-element array
                                    ' with the same slot layout.
                                    alDimGlobal.Add("#DEFINE " & strMessagename & " " & (Variablen.intAktMessage * 12).ToString & "   ''<HIDE>")
                                Else
                                    alDimGlobal.Add("DIM " & strMessagename & "[12] AS LONG") 'Create for every possible message a place in the string Messagename
                                End If

                                ' Under Simulink no message routines are generated; the signal
                                ' loop below still runs and fills the Simulink lists.
                                If Not blnSimulink Then
                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                        alQuellcode.AddRange(alCommentGet)
                                        ' Get_ copies the 8 data slots into the caller's buffer.
                                        ' In multiple mode the signature also takes the
                                        ' module/channel parameters that select the array row.
                                        alQuellcode.Add(strEinzug & "SUB Get_" & strMessagename & "(" & Variablen.strmodulecan_noHeader & strSeparator & "buffer[])")
                                    Else
                                        alQuellcode.AddRange(alCommentGet)
                                        alQuellcode.Add(strEinzug & "SUB Get_" & strMessagename & "(buffer[])")
                                    End If
                                    alfunktionen.Add("")
                                    ' Function list entries copy the header just generated, with a
                                    ' leading tab. They are later checked for duplicate names.
                                    alfunktionen.Add("'" & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                                    incEinzug()
                                    alQuellcode.Add(strEinzug & "DIM i AS LONG")
                                    alQuellcode.Add(strEinzug & "FOR i = 1 To 8")
                                    incEinzug()
                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                        ' The data source depends on the mode: multiple mode reads
                                        ' DATA[row][msg + i], global mode reads DATA[msg + i], and
                                        ' local mode reads the message's own array msg[i].
                                        alQuellcode.Add(strEinzug & "buffer[i] = " & strDatenfeld & "[" & strthird_index & strMessagename & " + i]")
                                    Else
                                        If frmAlreVia.J_ChbDatenglobal.Checked Then
                                            alQuellcode.Add(strEinzug & "buffer[i] = " & strDatenfeld & "[" & strMessagename & " + i]")
                                        Else
                                            alQuellcode.Add(strEinzug & "buffer[i] = " & strMessagename & "[i]")
                                        End If
                                    End If
                                    decEinzug()
                                    alQuellcode.Add(strEinzug & "NEXT i")
                                    decEinzug()
                                    alQuellcode.Add(strEinzug & "ENDSUB")
                                    alQuellcode.Add("")

                                    'Set the message varibale
                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                        ' Set_ mirrors Get_: it writes the caller's 8 buffer
                                        ' values into the same slots that Get_ reads.
                                        alQuellcode.AddRange(alCommentSet)
                                        alQuellcode.Add(strEinzug & "SUB Set_" & strMessagename & "(" & Variablen.strmodulecan_noHeader & strSeparator & "buffer[])")
                                    Else
                                        alQuellcode.AddRange(alCommentSet)
                                        alQuellcode.Add(strEinzug & "SUB Set_" & strMessagename & "(buffer[])")
                                    End If

                                    alfunktionen.Add("'" & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                                    incEinzug()
                                    alQuellcode.Add(strEinzug & "DIM i AS LONG")
                                    alQuellcode.Add(strEinzug & "FOR i = 1 To 8")
                                    incEinzug()
                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                        alQuellcode.Add(strEinzug & strDatenfeld & "[" & strthird_index & strMessagename & " + i] = buffer[i]")
                                    Else
                                        If frmAlreVia.J_ChbDatenglobal.Checked Then
                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + i] = buffer[i]")
                                        Else
                                            alQuellcode.Add(strEinzug & strMessagename & "[i] = buffer[i]")
                                        End If
                                    End If
                                    decEinzug()
                                    alQuellcode.Add(strEinzug & "NEXT i")
                                    decEinzug()
                                    alQuellcode.Add(strEinzug & "ENDSUB")
                                    alQuellcode.Add("")

                                    ' strExtendet is "1" when the message's extendet column is
                                    ' true and "0" otherwise. It becomes the last argument of
                                    ' EN_TRANSMIT and EN_RECEIVE.
                                    If CBool(MyMessageZeile("extendet")) Then
                                        strExtendet = "1"
                                    Else
                                        strExtendet = "0"
                                    End If


                                    ' In passed mode Init_ takes the box numbers as parameters,
                                    ' e.g.
                                    ' Init_ECU_Speed(module,can_no,send_msgbox,receive_msgbox). In
                                    ' the other modes it takes only the module/channel parameters.
                                    If frmAlreVia.J_rtbMessageboxUebergeben.Checked And Not blnOnlinemode Then
                                        alQuellcode.AddRange(alCommentInit)
                                        alQuellcode.Add(strEinzug & "SUB Init_" & strMessagename & "(" & Variablen.strmodulecan_noHeader & Variablen.strTrennungmoduleMessageHeader & Variablen.strSendMsgboxHeader & Variablen.strTrennungSendReceive & Variablen.strReceiveMsgboxHeader & ")")
                                    Else
                                        alQuellcode.AddRange(alCommentInit)
                                        alQuellcode.Add(strEinzug & "SUB Init_" & strMessagename & "(" & Variablen.strmodulecan_noHeader & ")")
                                    End If
                                    If blnBeispiel Then
                                        frmAlreVia.J_Lbl_BeispielInit.Text = CStr(alQuellcode(alQuellcode.Count - 1))
                                    End If

                                    ' alBeispiel receives the header without its first four
                                    ' characters. Its first entries are later written as example
                                    ' calls into the work process.
                                    alBeispiel.Add("'Example code:  '  " & Mid(CStr(alQuellcode(alQuellcode.Count - 1)), 5))

                                    alfunktionen.Add("'" & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                                    ' This is the matching call inside Init_all. In multiple mode
                                    ' it passes the loop variables (INIT_ECU_Speed(i,j) on Pro);
                                    ' otherwise it passes Init_all's own parameter names.
                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then 'insert the Initialisation command
                                        alInit.Add(strInitEinzug & "INIT_" & strMessagename & "(" & strfirst_index & ")")
                                    Else
                                        alInit.Add(strInitEinzug & "INIT_" & strMessagename & "(" & Variablen.strmodulecan_noHeader & Variablen.strTrennungmoduleMessageHeader & Variablen.strSendMsgboxHeader & Variablen.strTrennungSendReceive & Variablen.strReceiveMsgboxHeader & ")")
                                    End If
                                    incEinzug()
                                    alQuellcode.Add(strEinzug & "DIM i AS LONG")
                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                        alQuellcode.Add(strEinzug & "DIM j AS LONG")
                                    End If
                                    incEinzug()

                                    ' Init_ clears data slots 1..8, writes the DLC into slot 9 and
                                    ' the ID into slot 10, and puts -1 into slot 12. Slot 12 stays
                                    ' -1 until Receive_ or Copy_Messages sets it to 0, and the
                                    ' readers return -2147483648 while it is -1. In multiple mode
                                    ' this is done for every row j. Local mode only clears the
                                    ' data and sets the DLC.
                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                        alQuellcode.Add(strEinzug & "FOR j = 1 TO " & intArraySize)
                                        incEinzug()
                                    End If
                                    alQuellcode.Add(strEinzug & "FOR i = 1 TO 8")
                                    incEinzug()
                                    If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                        If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then 'Delete the datas
                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & "j]" & "[" & strMessagename & " + i] = 0")
                                        Else
                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + i] = 0")
                                        End If
                                    Else
                                        alQuellcode.Add(strEinzug & strMessagename & "[i] = 0")
                                    End If
                                    decEinzug()
                                    alQuellcode.Add(strEinzug & "NEXT i")
                                    If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                        If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & "j]" & "[" & strMessagename & " + 9] = " & CStr(MyMessageZeile("DLC")))
                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & "j]" & "[" & strMessagename & " + 10] = " & CStr(MyMessageZeile("ID")))
                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & "j]" & "[" & strMessagename & " + 12] = -1")
                                        Else
                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + 9] = " & CStr(MyMessageZeile("DLC")))
                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + 10] = " & CStr(MyMessageZeile("ID")))
                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + 12] = -1")
                                        End If
                                    Else
                                        alQuellcode.Add(strEinzug & strMessagename & "[9] = " & CStr(MyMessageZeile("DLC")))
                                    End If
                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                        decEinzug()
                                        alQuellcode.Add(strEinzug & "NEXT j")
                                    End If
                                    ' In passed mode, each enabling call is guarded by its box
                                    ' number being non-zero, so a caller can pass 0 to leave out
                                    ' the send or the receive box. AlreViaLight calls carry no
                                    ' module/channel argument.
                                    If frmAlreVia.J_rtbMessageboxUebergeben.Checked And Not blnOnlinemode Then
                                        alQuellcode.Add(strEinzug & "IF (" & Variablen.strSendMsgboxRumpf & " <> 0) THEN")
                                        incEinzug()
                                        If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaLight" Then
                                            alQuellcode.Add(strEinzug & strCanPrefix & "EN_TRANSMIT(" & Variablen.strSendMsgboxRumpf & "," & CStr(MyMessageZeile("Id")) & "," & strExtendet & ")")
                                        Else
                                            alQuellcode.Add(strEinzug & strCanPrefix & "EN_TRANSMIT(" & Variablen.strmodulecan_noRumpf & "," & Variablen.strSendMsgboxRumpf & "," & CStr(MyMessageZeile("Id")) & "," & strExtendet & ")")
                                        End If
                                        decEinzug()
                                        alQuellcode.Add(strEinzug & "ENDIF")
                                        alQuellcode.Add(strEinzug & "IF (" & Variablen.strReceiveMsgboxRumpf & " <> 0) THEN")
                                        incEinzug()
                                        If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaLight" Then
                                            alQuellcode.Add(strEinzug & strCanPrefix & "EN_RECEIVE(" & Variablen.strReceiveMsgboxRumpf & "," & CStr(MyMessageZeile("Id")) & "," & strExtendet & ")")
                                        Else
                                            alQuellcode.Add(strEinzug & strCanPrefix & "EN_RECEIVE(" & Variablen.strmodulecan_noRumpf & "," & Variablen.strReceiveMsgboxRumpf & "," & CStr(MyMessageZeile("Id")) & "," & strExtendet & ")")
                                        End If
                                        decEinzug()
                                        alQuellcode.Add(strEinzug & "ENDIF")
                                    End If

                                    ' Fixed mode enables both boxes with the numbers assigned to
                                    ' this message.
                                    If frmAlreVia.J_rtbMessageboxFest.Checked And Not blnOnlinemode Then
                                        If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaLight" Then
                                            alQuellcode.Add(strEinzug & strCanPrefix & "EN_TRANSMIT(" & Variablen.strSendMsgboxRumpf & "," & CStr(MyMessageZeile("Id")) & "," & strExtendet & ")")
                                            alQuellcode.Add(strEinzug & strCanPrefix & "EN_RECEIVE(" & Variablen.strReceiveMsgboxRumpf & "," & CStr(MyMessageZeile("Id")) & "," & strExtendet & ")")
                                        Else
                                            alQuellcode.Add(strEinzug & strCanPrefix & "EN_TRANSMIT(" & Variablen.strmodulecan_noRumpf & "," & Variablen.strSendMsgboxRumpf & "," & CStr(MyMessageZeile("Id")) & "," & strExtendet & ")")
                                            alQuellcode.Add(strEinzug & strCanPrefix & "EN_RECEIVE(" & Variablen.strmodulecan_noRumpf & "," & Variablen.strReceiveMsgboxRumpf & "," & CStr(MyMessageZeile("Id")) & "," & strExtendet & ")")
                                        End If
                                    End If
                                    decEinzug() ' alle Array Felder initialsieren
                                    decEinzug()
                                    alQuellcode.Add(strEinzug & "ENDSUB")
                                    alQuellcode.Add(strEinzug & "")

                                    'Read Timestamp
                                    alQuellcode.AddRange(alCommentTimestamp)
                                    ' Read_Timestamp returns slot 11 once slot 12 is no longer -1;
                                    ' otherwise it returns -2147483648, the smallest LONG. Of the
                                    ' generated routines, only Copy_Messages writes slot 11.
                                    alQuellcode.Add(strEinzug & "FUNCTION Read_Timestamp_" & strMessagename & "(" & Variablen.strmodulecan_noHeader & ") AS LONG")
                                    alfunktionen.Add("'" & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                                    incEinzug()
                                    If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then 'select if message arrays are global or local
                                        If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                            alQuellcode.Add(strEinzug & "Read_Timestamp_" & strMessagename & " = -2147483648")
                                            alQuellcode.Add(strEinzug & " IF(" & strDatenfeld & "[" & strthird_index & strMessagename & " + 12] <> -1) THEN")
                                            incEinzug()
                                            alQuellcode.Add(strEinzug & "Read_Timestamp_" & strMessagename & " = " & strDatenfeld & "[" & strthird_index & strMessagename & " + 11]")
                                            decEinzug()
                                            alQuellcode.Add(strEinzug & "ENDIF")
                                        Else
                                            alQuellcode.Add(strEinzug & "Read_Timestamp_" & strMessagename & " = -2147483648")
                                            alQuellcode.Add(strEinzug & " IF(" & strDatenfeld & "[" & strMessagename & " + 12] <> -1) THEN")
                                            incEinzug()
                                            alQuellcode.Add(strEinzug & "Read_Timestamp_" & strMessagename & " = " & strDatenfeld & "[" & strMessagename & " + 11]")
                                            decEinzug()
                                            alQuellcode.Add(strEinzug & "ENDIF")
                                        End If
                                    Else
                                        alQuellcode.Add(strEinzug & "Read_Timestamp_" & strMessagename & " = -2147483648")
                                        alQuellcode.Add(strEinzug & " IF(" & strMessagename & "[12] <> -1) THEN")
                                        incEinzug()
                                        alQuellcode.Add(strEinzug & "Read_Timestamp_" & strMessagename & " = " & strMessagename & "[11]")
                                        decEinzug()
                                        alQuellcode.Add(strEinzug & "ENDIF")

                                    End If
                                    decEinzug()
                                    alQuellcode.Add(strEinzug & "ENDFUNCTION")
                                    alQuellcode.Add("")

                                    'Send message
                                    alQuellcode.AddRange(alCommentSend)
                                    ' Send_ copies DLC data slots into CAN_MSG[1..DLC], puts the
                                    ' DLC into CAN_MSG[9] and calls the transmit routine. A
                                    ' message with DLC 4 gives FOR i = 1 TO 4.
                                    alQuellcode.Add(strEinzug & "SUB Send_" & strMessagename & "(" & Variablen.strmodulecan_noHeader & Variablen.strTrennungmoduleMessageHeader & Variablen.strSendMsgboxHeader & ")")
                                    If blnBeispiel Then
                                        frmAlreVia.J_Lbl_BeispielSend.Text = CStr(alQuellcode(alQuellcode.Count - 1))
                                    End If
                                    alBeispiel.Add("'Example code:  '  " & Mid(CStr(alQuellcode(alQuellcode.Count - 1)), 5))
                                    alfunktionen.Add("'" & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                                    incEinzug()
                                    alQuellcode.Add(strEinzug & "DIM i AS LONG")
                                    incEinzug()
                                    alQuellcode.Add(strEinzug & "FOR i = 1 TO " & CStr(MyMessageZeile("DLC")))
                                    incEinzug()
                                    If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                        If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                            alQuellcode.Add(strEinzug & "CAN_MSG[i] = " & strDatenfeld & "[" & strthird_index & strMessagename & " + i]") 'Copy data to CAN_MSG register to send it
                                        Else
                                            alQuellcode.Add(strEinzug & "CAN_MSG[i] = " & strDatenfeld & "[" & strMessagename & " + i]") 'Copy data to CAN_MSG register to send it
                                        End If
                                    Else
                                        alQuellcode.Add(strEinzug & "CAN_MSG[i] = " & strMessagename & "[i]") 'Copy data to CAN_MSG register to send it
                                    End If
                                    decEinzug()
                                    alQuellcode.Add(strEinzug & "NEXT i")
                                    alQuellcode.Add(strEinzug & "CAN_MSG[9] = " & CStr(MyMessageZeile("DLC")))
                                    Dim strID As String
                                    ' In dynamic mode the message ID is passed to TRANSMIT_DYN as
                                    ' its last argument. It gets a leading comma only when
                                    ' module/channel or box arguments come before it.
                                    If frmAlreVia.J_rtnMessageboxDynamisch.Checked Then
                                        If Variablen.strSendMsgboxRumpf <> "" Or Variablen.strmodulecan_noHeader <> "" Then
                                            strID = "," & CStr(MyMessageZeile("ID"))
                                        Else
                                            strID = CStr(MyMessageZeile("ID"))
                                        End If
                                    Else
                                        strID = ""
                                    End If
                                    ' Dynamic and online calls use parameter names; the other
                                    ' modes use values. With fixed boxes, fixed Pro module 2,
                                    ' channel 1 and send box 5, the call is TRANSMIT(2,1,5). In
                                    ' dynamic mode with flexible Pro, suffix _3_1 and ID 1234, it
                                    ' is TRANSMIT_DYN_3_1(module,can_no,1234).
                                    alQuellcode.Add(strEinzug & Variablen.strTransmit & "(" & If(frmAlreVia.J_rtnMessageboxDynamisch.Checked Or blnOnlinemode, Variablen.strmodulecan_noHeader & Variablen.strTrennungmoduleMessageHeader, Variablen.strmodulecan_noRumpf & Variablen.strTrennungmoduleMessageRumpf) & Variablen.strSendMsgboxRumpf & strID & ")")
                                    decEinzug()
                                    decEinzug()
                                    alQuellcode.Add(strEinzug & "ENDSUB")
                                    alQuellcode.Add(strEinzug & "")

                                    'Receive Message
                                    If Not (frmAlreVia.J_rtnMessageboxDynamisch.Checked) Then

                                        ' Receive_ is generated only outside dynamic mode; in
                                        ' dynamic mode Copy_Messages does the receiving.
                                        alQuellcode.AddRange(alCommentReceive)
                                        alQuellcode.Add(strEinzug & "FUNCTION Receive_" & strMessagename & "(" & Variablen.strmodulecan_noHeader & Variablen.strTrennungmoduleMessageHeader & Variablen.strReceiveMsgboxHeader & ") AS LONG")
                                        alfunktionen.Add("'" & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                                        incEinzug()
                                        alQuellcode.Add(strEinzug & "DIM i AS LONG")
                                        alQuellcode.Add(strEinzug & "DIM ret AS LONG")
                                        incEinzug()
                                        ' Receive_ reads the receive box and compares the returned
                                        ' value with the message ID. On a match it copies
                                        ' CAN_MSG[9] data bytes, puts the DLC into slot 9 and 0
                                        ' into slot 12, and returns the ID. Otherwise it returns
                                        ' -1. It does not touch the timestamp slot 11.
                                        alQuellcode.Add(strEinzug & "ret = " & strRead_Msg & "(" & Variablen.strmodulecan_noRumpf & Variablen.strTrennungmoduleMessageRumpf & Variablen.strReceiveMsgboxRumpf & ")")
                                        alQuellcode.Add(strEinzug & "IF (ret = " & CStr(MyMessageZeile("Id")) & ") THEN")
                                        incEinzug()
                                        alQuellcode.Add(strEinzug & "FOR i = 1 TO CAN_MSG[9]")
                                        incEinzug()
                                        If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                            If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                                alQuellcode.Add(strEinzug & strDatenfeld & "[" & strthird_index & strMessagename & " + i] = CAN_MSG[i]")
                                            Else
                                                alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + i] = CAN_MSG[i]")
                                            End If
                                        Else
                                            alQuellcode.Add(strEinzug & strMessagename & "[i] = CAN_MSG[i]")
                                        End If
                                        decEinzug()
                                        alQuellcode.Add(strEinzug & "NEXT i")
                                        If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                            If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                                alQuellcode.Add(strEinzug & strDatenfeld & "[" & strthird_index & strMessagename & " + 9] = CAN_MSG[9]")
                                                alQuellcode.Add(strEinzug & strDatenfeld & "[" & strthird_index & strMessagename & " + 12] = 0")
                                            Else
                                                alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + 9] = CAN_MSG[9]")
                                                alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + 12] = 0")
                                            End If
                                        Else
                                            alQuellcode.Add(strEinzug & strMessagename & "[9] = CAN_MSG[9]")
                                            alQuellcode.Add(strEinzug & strMessagename & "[12] = 0")
                                        End If
                                        alQuellcode.Add(strEinzug & "Receive_" & strMessagename & " = ret")
                                        decEinzug()
                                        alQuellcode.Add(strEinzug & "ELSE")
                                        incEinzug()
                                        alQuellcode.Add(strEinzug & "Receive_" & strMessagename & " = -1")
                                        decEinzug()
                                        alQuellcode.Add(strEinzug & "ENDIF")
                                        decEinzug()
                                        decEinzug()
                                        alQuellcode.Add(strEinzug & "ENDSUB")
                                        alQuellcode.Add(strEinzug & "")
                                    End If
                                End If

                                '***************************
                                'Signal behandeln
                                '************************
                                For Each MySignalZeile As DataRow In MyMessageZeile.GetChildRows("MessageToSignal")
                                    inc(cntSignal)
                                    If Not blnBeispiel Then
                                        ' The bar is set to 30 for each signal, so it stays at 30
                                        ' during the whole walk.
                                        formProgBar.PgbCreation.Value = 30
                                    End If

                                    Dim blnKonvertFloat As Boolean = False

                                    ' The Float column selects the float transfer array and, under
                                    ' Simulink, a double result instead of int32. Together with
                                    ' internTyp 2 it also makes the return type FLOAT.
                                    blnKonvertFloat = CBool(MySignalZeile("Float"))
                                    ' Signal names combine message and signal: message Speed and
                                    ' signal Rpm give Speed_Rpm. With the unit prefix added below
                                    ' this becomes ECU_Speed_Rpm, while Simulink uses the bare
                                    ' signal name.
                                    strSignalname =
                                                CStr(MyMessageZeile("MessageName")) &
                                                "_" &
                                                CStr(MySignalZeile("SignalName"))
                                    strPhysicalUnit = CStr(MySignalZeile("Physical unit"))

                                    '*******************
                                    'Rückgabewert
                                    '********************
                                    If CInt(MySignalZeile("internTyp")) = 2 Or blnKonvertFloat Then
                                        strRueckgabe = "FLOAT"
                                        If blnSimulink Then
                                            strRueckgabe = "double"
                                        End If
                                    Else
                                        strRueckgabe = "LONG"
                                        If blnSimulink Then
                                            strRueckgabe = "int32"
                                        End If
                                    End If

                                    ' create_comments runs again for each signal before its Write_
                                    ' and Read_ comment lists are spliced in.
                                    create_comments(alCommentSend, alCommentTimestamp, alCommentInit, alCommentRead, alCommentWrite, alCommentGet, alCommentSet, alCommentReceive)
                                    If blnSimulink Then
                                        strSignalname = CStr(MySignalZeile("SignalName"))
                                    End If
                                    If Not (frmAlreVia.J_chbOhneUnit.Checked) And Not blnSimulink Then
                                        strSignalname = CStr(MyUnitZeile("Unitname")) & "_" & strSignalname
                                    End If

                                    Dim strRawadd As String = ""
                                    Dim strHide As String = ""
                                    ' Inactive signals get no routines, no define entry and no
                                    ' transfer slot.
                                    If CBool(MySignalZeile("SignalAktiv")) Then
                                        ' Pass 0 writes the scaled Write_X. Pass 1 writes
                                        ' Write_X_Raw, tagged ''<HIDE>, which in the bit-by-bit
                                        ' path stores value without offset and multiplier. Only
                                        ' pass 0 is added to the function list, and under Simulink
                                        ' only pass 0 produces lines.
                                        For intTempCou As Int32 = 0 To 1
                                            If intTempCou = 1 Then
                                                strHide = " ''<HIDE>"
                                                strRawadd = "_Raw"
                                            End If


                                            If frmAlreVia.J_chbOhneUnit.Checked Then
                                                strMessagename = CStr(MyMessageZeile("MessageName"))
                                            Else
                                                strMessagename = CStr(MyUnitZeile("Unitname")) & "_" & CStr(MyMessageZeile("MessageName"))
                                            End If
                                            ' At the first active signal of a message, the
                                            ' Simulink signal list is reset and the current ends
                                            ' of both Simulink lists are recorded as insert
                                            ' positions. The message is also appended to strPopup,
                                            ' e.g. "ECU_Speed (ID 256)".
                                            If strMessagename <> strOldMessagename Then
                                                strSignalnamen = ""
                                                intArrayGetPos = alGet_Auswertung.Count
                                                intArraySetPos = alSet_Auswertung.Count
                                                strOldMessagename = strMessagename
                                                If strPopup.Length = 0 Then
                                                    strPopup = strMessagename & " (ID " & CStr(MyMessageZeile("ID")) & ")"
                                                Else
                                                    strPopup = strPopup & "|" & strMessagename & " (ID " & CStr(MyMessageZeile("ID")) & ")"
                                                End If
                                            End If


                                            'Send, Receive, Read, Write Funktionprameter
                                            If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode And Not frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaLight" Then
                                                ' AlreViaLight is left out of the multiple-mode
                                                ' signature because its calls carry no module or
                                                ' channel.
                                                alQuellcode.AddRange(alCommentWrite)
                                                ' In multiple mode, except on AlreViaLight, Write_
                                                ' also takes the module/channel parameters, e.g. SUB
                                                ' Write_ECU_Speed_Rpm(module,can_no,value).
                                                alQuellcode.Add(strEinzug & "SUB Write_" & strSignalname & strRawadd & "(" & Variablen.strmodulecan_noHeader & strSeparator & "value)" & strHide)
                                            Else
                                                alQuellcode.AddRange(alCommentWrite)
                                                alQuellcode.Add(strEinzug & "SUB Write_" & strSignalname & strRawadd & "(value)" & strHide)
                                            End If

                                            ' Only the scaled variant goes into the function list,
                                            ' so the hidden raw routine is not listed.
                                            If Not blnSimulink And intTempCou = 0 Then
                                                alfunktionen.Add("'" & vbTab & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                                            End If

                                            If blnBeispiel And strRawadd = "" Then
                                                frmAlreVia.J_Lbl_BeispielWrite.Text = CStr(alQuellcode(alQuellcode.Count - 1))
                                                frmAlreVia.J_Lbl_unit.Text = CStr(MyUnitZeile("Unitname"))
                                                frmAlreVia.J_Lbl_Message.Text = CStr(MyMessageZeile("MessageName"))
                                                frmAlreVia.J_Lbl_Signal.Text = CStr(MySignalZeile("SignalName"))
                                                'Sample extractor
                                                alBeispiel.Add("'Example code:  '  " & Mid(CStr(alQuellcode(alQuellcode.Count - 1)), 5))
                                            End If

                                            incEinzug()
                                            If Not blnSimulink Then
                                                alQuellcode.Add(strEinzug & "DIM Ivalue AS LONG")
                                                alQuellcode.Add(strEinzug & "DIM Fvalue AS FLOAT")
                                                alQuellcode.Add(strEinzug & "DIM i AS LONG")
                                                ' internFormat False selects the bit-by-bit layout,
                                                ' where the signal runs from StartBit upwards with
                                                ' its least significant bit at StartBit. True
                                                ' selects the bytewise layout, where the most
                                                ' significant bit sits at StartBit and the bits run
                                                ' downwards through the byte and continue at bit 7
                                                ' of the next byte.
                                                If Not CBool(MySignalZeile("internFormat")) Then
                                                    'One Bit after antoher
                                                    alQuellcode.Add(strEinzug & "DIM ziel_byte AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM bit_in_byte AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM buffer1 AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM buffer2 AS LONG")
                                                    incEinzug()
                                                    '###### Signalbehandlung #########
                                                    If intTempCou = 1 Then 'Wenn nur die rohdaten gesendet werden soll
                                                        ' The raw pass only adds 0.5. The scaled pass
                                                        ' computes (value - offset) / multiplier + 0.5, with
                                                        ' decimal commas in the stored strings turned into
                                                        ' points. Example: offset -40, multiplier 0.5, value
                                                        ' 20 gives (20 + 40) / 0.5 + 0.5 = 120.5, which a
                                                        ' truncating float-to-LONG assignment turns into
                                                        ' 120.
                                                        alQuellcode.Add(strEinzug & "Fvalue = value + 0.5")
                                                    Else
                                                        alQuellcode.Add(strEinzug & "Fvalue = ((value - " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ") / " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & ") + 0.5")
                                                    End If
                                                    If CInt(MySignalZeile("internTyp")) = 2 Then
                                                        ' For internTyp 2, Fvalue is overwritten without the
                                                        ' rounding half and its bit pattern is stored, so
                                                        ' Read_ gets the value back with multiplier and
                                                        ' offset. The raw variant stores value as it is.
                                                        If intTempCou = 1 Then
                                                            alQuellcode.Add(strEinzug & "Fvalue = value")
                                                        Else
                                                            alQuellcode.Add(strEinzug & "Fvalue = (value - " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ") / " & CStr(MySignalZeile("Multiplier")).Replace(",", "."))
                                                        End If
                                                        alQuellcode.Add(strEinzug & "Ivalue = CAST_FLOATTOLONG(Fvalue)")
                                                    Else
                                                        ' The shortcut applies only when the strings are
                                                        ' exactly "0" and "1". A value such as "1.0" goes
                                                        ' through Fvalue instead.
                                                        If CStr(MySignalZeile("Offset")) = "0" And CStr(MySignalZeile("Multiplier")) = "1" Then
                                                            alQuellcode.Add(strEinzug & "Ivalue = value")
                                                        Else
                                                            alQuellcode.Add(strEinzug & "Ivalue = Fvalue")
                                                        End If
                                                    End If
                                                    ' Bit loop example with StartBit 12 and Length 4,
                                                    ' written as the literal 15. For i = 0, ziel_byte =
                                                    ' 15/8 + 1 = 2 with truncating division, and
                                                    ' bit_in_byte = 15 - 8 = 7, which receives bit 3 of
                                                    ' Ivalue. For i = 3 the target is frame bit 12 (byte
                                                    ' 2, bit 4), which receives bit 0.
                                                    alQuellcode.Add(strEinzug & "FOR i = 0 TO " & (CInt(MySignalZeile("Length")) - 1))
                                                    incEinzug()
                                                    alQuellcode.Add(strEinzug & "ziel_byte = (" & (CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1).ToString & "-i) / 8 + 1")
                                                    alQuellcode.Add(strEinzug & "bit_in_byte = (" & (CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1).ToString & "-i) - (ziel_byte - 1)  * 8")
                                                    alQuellcode.Add(strEinzug & "buffer1 = SHIFT_RIGHT(Ivalue, " & (CInt(MySignalZeile("Length")) - 1).ToString & " - i) AND 1")
                                                    alQuellcode.Add(strEinzug & "buffer1 = SHIFT_LEFT(buffer1, bit_in_byte)")
                                                    ' buffer2 is an all-ones mask with only the target
                                                    ' bit cleared. ANDing clears that bit and ORing
                                                    ' buffer1 then sets it to the signal's bit, so other
                                                    ' signals in the same byte stay untouched.
                                                    alQuellcode.Add(strEinzug & "buffer2 = 0ffffffffh XOR SHIFT_LEFT(1,bit_in_byte)")
                                                    If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                                        If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strthird_index & strMessagename & " + ziel_byte] = " & strDatenfeld & "[" & strthird_index & strMessagename & " + ziel_byte] AND buffer2")
                                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strthird_index & strMessagename & " + ziel_byte] = " & strDatenfeld & "[" & strthird_index & strMessagename & " + ziel_byte] OR buffer1")
                                                        Else
                                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + ziel_byte] = " & strDatenfeld & "[" & strMessagename & " + ziel_byte] AND buffer2")
                                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + ziel_byte] = " & strDatenfeld & "[" & strMessagename & " + ziel_byte] OR buffer1")
                                                        End If
                                                    Else
                                                        alQuellcode.Add(strEinzug & strMessagename & "[ziel_byte] = " & strMessagename & "[ziel_byte] AND buffer2")
                                                        alQuellcode.Add(strEinzug & strMessagename & "[ziel_byte] = " & strMessagename & "[ziel_byte] OR buffer1")
                                                    End If
                                                    ' The two closing decEinzug calls after NEXT i
                                                    ' return to the level of the SUB line before ENDSUB.
                                                    decEinzug()
                                                    alQuellcode.Add(strEinzug & "NEXT i")
                                                    decEinzug()
                                                    decEinzug()
                                                Else
                                                    'Bytewise Extraxtion    
                                                    alQuellcode.Add(strEinzug & "DIM buffer1 AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM buffer2 AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM ziel_byte AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM ziel_bit AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM bytes_belegt AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM quelle_byte AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM bit_high_byte AS LONG")
                                                    alQuellcode.Add(strEinzug & "DIM quelle_bit AS LONG")
                                                    incEinzug()
                                                    alQuellcode.Add(strEinzug & "ziel_byte = 0")
                                                    alQuellcode.Add(strEinzug & "ziel_bit = 0")
                                                    alQuellcode.Add(strEinzug & "quelle_byte = 0")
                                                    alQuellcode.Add(strEinzug & "quelle_bit = 0")
                                                    alQuellcode.Add(strEinzug & "bytes_belegt = 0")
                                                    ' bit_high_byte is (StartBit + Length - 1) mod 8,
                                                    ' computed at generation time: StartBit 12 and
                                                    ' Length 4 give 15 - 8 = 7.
                                                    alQuellcode.Add(strEinzug & "bit_high_byte = " & (CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1 - Int((CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1) / 8) * 8))
                                                    alQuellcode.Add(strEinzug & "Fvalue = ((value - " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ") / " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & ") + 0.5")
                                                    If CInt(MySignalZeile("internTyp")) = 2 Then
                                                        If intTempCou = 1 Then
                                                            alQuellcode.Add(strEinzug & "Fvalue = value")
                                                        Else
                                                            alQuellcode.Add(strEinzug & "Fvalue = (value - " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ") / " & CStr(MySignalZeile("Multiplier")).Replace(",", "."))
                                                        End If
                                                        alQuellcode.Add(strEinzug & "Ivalue = CAST_FLOATTOLONG(Fvalue)")
                                                    Else
                                                        If CStr(MySignalZeile("Offset")) = "0" And CStr(MySignalZeile("Multiplier")) = "1" Then
                                                            alQuellcode.Add(strEinzug & "Ivalue = value")
                                                        Else
                                                            alQuellcode.Add(strEinzug & "Ivalue = Fvalue")
                                                        End If
                                                    End If
                                                    ' Bytewise example with StartBit 12 and Length 8.
                                                    ' The literals become 7 - 4 + 8 = 11 and 4 - 16 =
                                                    ' -12. For i = 0 the most significant value bit goes
                                                    ' to byte 11/8 + 1 = 2, bit -12 + 16 = 4. For i = 4
                                                    ' it goes to byte 2, bit 0. For i = 5 it goes to
                                                    ' byte 16/8 + 1 = 3, bit -17 + 24 = 7, with
                                                    ' truncating division.
                                                    alQuellcode.Add(strEinzug & "FOR i = 0 TO " & (CInt(MySignalZeile("Length")) - 1).ToString)
                                                    incEinzug()
                                                    alQuellcode.Add(strEinzug & "quelle_bit = " & (CInt(MySignalZeile("Length")) - 1).ToString & "-i")
                                                    alQuellcode.Add(strEinzug & "ziel_byte = (" & (7 - CInt(MySignalZeile("StartBit")) Mod 8 + (CInt(MySignalZeile("StartBit")) \ 8) * 8).ToString & "+i) / 8 + 1")
                                                    alQuellcode.Add(strEinzug & "ziel_bit = (" & (CInt(MySignalZeile("StartBit")) Mod 8 - (CInt(MySignalZeile("StartBit")) \ 8 + 1) * 8) & "-i) + (ziel_byte * 8)")
                                                    alQuellcode.Add(strEinzug & "buffer1 = SHIFT_RIGHT(Ivalue, quelle_bit) AND 1")
                                                    alQuellcode.Add(strEinzug & "buffer1 = SHIFT_LEFT(buffer1, ziel_bit)")
                                                    alQuellcode.Add(strEinzug & "buffer2 = 0ffffffffh XOR SHIFT_LEFT(1,ziel_bit)")
                                                    If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                                        If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strthird_index & strMessagename & " + ziel_byte] = " & strDatenfeld & "[" & strthird_index & strMessagename & " + ziel_byte] AND buffer2")
                                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strthird_index & strMessagename & " + ziel_byte] = " & strDatenfeld & "[" & strthird_index & strMessagename & " + ziel_byte] OR buffer1")
                                                        Else
                                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + ziel_byte] = " & strDatenfeld & "[" & strMessagename & " + ziel_byte] AND buffer2")
                                                            alQuellcode.Add(strEinzug & strDatenfeld & "[" & strMessagename & " + ziel_byte] = " & strDatenfeld & "[" & strMessagename & " + ziel_byte] OR buffer1")
                                                        End If
                                                    Else
                                                        alQuellcode.Add(strEinzug & strMessagename & "[ziel_byte] = " & strMessagename & "[ziel_byte] AND buffer2")
                                                        alQuellcode.Add(strEinzug & strMessagename & "[ziel_byte] = " & strMessagename & "[ziel_byte] OR buffer1")
                                                    End If
                                                    decEinzug()
                                                    alQuellcode.Add(strEinzug & "NEXT i")
                                                    decEinzug()
                                                    decEinzug()
                                                End If
                                                ' Write_ bodies end with an unindented ENDSUB
                                                ' followed by a blank line.
                                                alQuellcode.Add("ENDSUB")
                                                alQuellcode.Add("")
                                            Else
                                                ' Under Simulink only pass 0 produces lines, each
                                                ' signal adding statements to its message's write
                                                ' function. The named input is scaled into Fvalue
                                                ' and turned into a uint32 bit pattern before it is
                                                ' placed into CANMessage: through single for
                                                ' internTyp 2, int32 for internTyp 0 and uint32
                                                ' otherwise.
                                                If intTempCou = 0 Then
                                                    strEinzug = ""
                                                    alSet_Auswertung.Add("")

                                                    'Convert the values
                                                    alSet_Auswertung.Add(strEinzug & "Fvalue = ((double(" & strSignalname & ") - " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ") / " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & ");")
                                                    If Not CBool(MySignalZeile("internFormat")) Then
                                                        'One Bit after antoher
                                                        If CInt(MySignalZeile("internTyp")) = 2 Then
                                                            alSet_Auswertung.Add(strEinzug & "Ivalue = typecast(single(Fvalue),'uint32');")
                                                        Else
                                                            If CInt(MySignalZeile("internTyp")) = 0 Then
                                                                alSet_Auswertung.Add(strEinzug & "Ivalue = typecast(int32(Fvalue),'uint32');")
                                                            Else
                                                                alSet_Auswertung.Add(strEinzug & "Ivalue = typecast(uint32(Fvalue),'uint32');")
                                                            End If
                                                        End If
                                                        ' Simulink works on 32-bit words: CANMessage holds
                                                        ' two data words, and frame bit n lies in word
                                                        ' floor(n/32) + 1 at bit n mod 32. The +1 is needed
                                                        ' because bitget and bitset count from 1. Example:
                                                        ' frame bit 40 lies in word 2 at bit 8, which is
                                                        ' bitset position 9.
                                                        alSet_Auswertung.Add(strEinzug & "for k = 0:" & (CInt(MySignalZeile("Length")) - 1).ToString)
                                                        incEinzug()
                                                        alSet_Auswertung.Add(strEinzug & "ziel_dword = floor((" & (CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1).ToString & "-k) / 32 + 1);")
                                                        alSet_Auswertung.Add(strEinzug & "bit_in_dword = (" & (CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1).ToString & "-k) - (ziel_dword - 1)  * 32;")
                                                        alSet_Auswertung.Add(strEinzug & "buffer1 = bitget(Ivalue, " & (CInt(MySignalZeile("Length")) - 1).ToString & " - k + 1);")
                                                        alSet_Auswertung.Add(strEinzug & "CANMessage(ziel_dword) = bitset(CANMessage(ziel_dword), bit_in_dword + 1, buffer1);")
                                                        decEinzug()
                                                        alSet_Auswertung.Add(strEinzug & "end")
                                                        alSet_Auswertung.Add("")
                                                    Else
                                                        'Bytewise
                                                        If CInt(MySignalZeile("internTyp")) = 2 Then
                                                            alSet_Auswertung.Add(strEinzug & "Ivalue = typecast(single(Fvalue),'uint32');")
                                                        Else
                                                            If CInt(MySignalZeile("internTyp")) = 0 Then
                                                                alSet_Auswertung.Add(strEinzug & "Ivalue = typecast(int32(Fvalue),'uint32');")
                                                            Else
                                                                alSet_Auswertung.Add(strEinzug & "Ivalue = typecast(uint32(Fvalue),'uint32');")
                                                            End If
                                                        End If
                                                        ' The bytewise Simulink path reuses the byte and bit
                                                        ' formulas and then maps the byte into a word.
                                                        ' Example with StartBit 43: the literal is 7 - 3 +
                                                        ' 40 = 44. For k = 0, ziel_byte = floor(44/8 + 1) =
                                                        ' 6, ziel_bit = (3 - 48) + 48 = 3, ziel_dword =
                                                        ' floor(44/32 + 1) = 2 and bit_in_dword = 3 + (6 - 4
                                                        ' - 1) * 8 = 11.
                                                        alSet_Auswertung.Add(strEinzug & "for k = 0:" & (CInt(MySignalZeile("Length")) - 1).ToString)
                                                        incEinzug()
                                                        'dword
                                                        alSet_Auswertung.Add(strEinzug & "quelle_bit = " & (CInt(MySignalZeile("Length")) - 1).ToString & "-k;")
                                                        'byte
                                                        alSet_Auswertung.Add(strEinzug & "ziel_byte = floor((" & (7 - CInt(MySignalZeile("StartBit")) Mod 8 + (CInt(MySignalZeile("StartBit")) \ 8) * 8).ToString & "+k) / 8 + 1);")
                                                        'dec value
                                                        alSet_Auswertung.Add(strEinzug & "ziel_bit = (" & (CInt(MySignalZeile("StartBit")) Mod 8 - (CInt(MySignalZeile("StartBit")) \ 8 + 1) * 8) & "-k) + (ziel_byte * 8);")
                                                        'dword
                                                        alSet_Auswertung.Add(strEinzug & "ziel_dword = floor((" & (7 - CInt(MySignalZeile("StartBit")) Mod 8 + (CInt(MySignalZeile("StartBit")) \ 8) * 8).ToString & "+k) / 32 + 1);")
                                                        'bit_in_dword
                                                        alSet_Auswertung.Add(strEinzug & "bit_in_dword = ziel_bit + (ziel_byte - (ziel_dword - 1) * 4 - 1) * 8;")
                                                        alSet_Auswertung.Add(strEinzug & "buffer1 = bitget(Ivalue, quelle_bit + 1);")
                                                        alSet_Auswertung.Add(strEinzug & "CANMessage(ziel_dword) = bitset(CANMessage(ziel_dword),bit_in_dword + 1,buffer1);")
                                                        decEinzug()
                                                        alSet_Auswertung.Add(strEinzug & "end")
                                                    End If
                                                    alQuellcode.Add("ENDSUB")
                                                    alQuellcode.Add("")
                                                    ' The signal names gathered per message become the
                                                    ' inputs of its Simulink write function and the
                                                    ' outputs of its read function, e.g. "Rpm,Temp".
                                                    If strSignalnamen.Length = 0 Then
                                                        strSignalnamen = strSignalname
                                                    Else
                                                        strSignalnamen = strSignalnamen & "," & strSignalname
                                                    End If
                                                End If

                                            End If
                                        Next

                                        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                        'Read float and long data
                                        ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                                        If CBool(MySignalZeile("Float")) Then
                                            ' Each signal takes a slot pair in the long or float
                                            ' transfer array. The odd slot gets its SignalID in
                                            ' InitOnlineMode; the even slot starts at -2147483648
                                            ' and is refreshed from Read_ in ReadOnlineMode.
                                            ' Example: the second float signal uses slots 3 and 4,
                                            ' and the define file maps its name to 4.
                                            inc(cntFloats)
                                            alCopy.Add(vbTab & strFloatdaten & "[" & (cntFloats * 2).ToString & "] = READ_" & strSignalname & "()")
                                            alInitQuellcode.Add(vbTab & strFloatdaten & "[" & (cntFloats * 2 - 1).ToString & "] = " & CStr(MySignalZeile("SignalID"))) 'Add ID to the dim body
                                            alInitQuellcode.Add(vbTab & strFloatdaten & "[" & (cntFloats * 2).ToString & "] = -2147483648") 'Comment disable signal

                                            'Add to span the realy define for the Defdateien
                                            alSignalFLOAT.Add("#Define" & vbTab & strSignalname & vbTab & (cntFloats * 2).ToString)
                                        Else
                                            ' Long signals are counted separately from float ones,
                                            ' so both arrays start with slots 1 and 2.
                                            inc(cntIntegers)
                                            alCopy.Add(vbTab & strLongdaten & "[" & (cntIntegers * 2).ToString & "] = READ_" & strSignalname & "()")
                                            alInitQuellcode.Add(vbTab & strLongdaten & "[" & (cntIntegers * 2 - 1).ToString & "] = " & CStr(MySignalZeile("SignalID"))) 'Add ID to the dim body
                                            alInitQuellcode.Add(vbTab & strLongdaten & "[" & (cntIntegers * 2).ToString & "] = -2147483648") 'Comment disable signal

                                            'Add to span the realy define for the Defdateien
                                            alSignalLONG.Add("#Define" & vbTab & strSignalname & vbTab & (cntIntegers * 2).ToString)
                                        End If

                                        If Not blnSimulink Then
                                            ' Read_ returns FLOAT or LONG as chosen above. In
                                            ' multiple mode it also takes the module/channel
                                            ' parameters.
                                            If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                                alQuellcode.AddRange(alCommentRead)
                                                alQuellcode.Add(strEinzug & "Function Read_" & strSignalname & "(" & Variablen.strmodulecan_noHeader & ") AS " & strRueckgabe)
                                            Else
                                                alQuellcode.AddRange(alCommentRead)
                                                alQuellcode.Add(strEinzug & "Function Read_" & strSignalname & "() AS " & strRueckgabe)
                                            End If
                                        End If

                                        If blnBeispiel And Not blnSimulink Then
                                            frmAlreVia.J_Lbl_BeispielRead.Text = CStr(alQuellcode(alQuellcode.Count - 1))
                                        End If

                                        If Not blnSimulink Then
                                            alfunktionen.Add("'" & vbTab & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                                        End If

                                        If Not blnSimulink Then
                                            ' The example line turns the Read_ header into an
                                            ' assignment to Par_1 by dropping the first nine and
                                            ' the last seven characters of that header.
                                            alBeispiel.Add("'Example code:  '  Par_1 = " & Mid(CStr(alQuellcode(alQuellcode.Count - 1)), 10, Len(CStr(alQuellcode(alQuellcode.Count - 1))) - 16)) 'Add the read of the message to the function menu
                                            incEinzug()
                                            alQuellcode.Add(strEinzug & "DIM buffer1 AS LONG")
                                            alQuellcode.Add(strEinzug & "DIM buffer2 AS LONG")
                                            alQuellcode.Add(strEinzug & "DIM byte AS LONG")
                                            alQuellcode.Add(strEinzug & "DIM byte_offset AS LONG")
                                            alQuellcode.Add(strEinzug & "DIM alt_byte AS LONG")
                                            alQuellcode.Add(strEinzug & "DIM bit_in_byte AS LONG")
                                            alQuellcode.Add(strEinzug & "DIM i AS LONG")
                                            alQuellcode.Add(strEinzug & "DIM ret AS LONG")
                                            incEinzug()
                                            ' Read_ defaults to -2147483648 and is computed only
                                            ' when slot 12 is not -1, so a signal whose message
                                            ' has not been received yet reads as the smallest
                                            ' LONG.
                                            alQuellcode.Add(strEinzug & "Read_" & strSignalname & " = -2147483648")
                                            alQuellcode.Add(strEinzug & "ret = 0")
                                        Else
                                            alQuellcode.Add(strEinzug & "ret = uint32(0);")
                                        End If

                                        If Not blnSimulink Then
                                            If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                                If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                                    alQuellcode.Add(strEinzug & "IF(" & strDatenfeld & "[" & strthird_index & strMessagename & " + 12] <> -1) THEN")
                                                Else
                                                    alQuellcode.Add(strEinzug & "IF(" & strDatenfeld & "[" & strMessagename & " + 12] <> -1) THEN")
                                                End If
                                            Else
                                                alQuellcode.Add(strEinzug & "IF(" & strMessagename & "[12] <> -1) THEN")
                                            End If
                                            incEinzug()
                                        End If

                                        If Not blnSimulink Then
                                            ' The bit-by-bit read mirrors Write_: ret is shifted
                                            ' left once per step and takes the next frame bit,
                                            ' from the highest down. StartBit 12 and Length 4 read
                                            ' bits 15, 14, 13 and 12, so bit 15 ends up as bit 3
                                            ' of ret. The result is ret * multiplier + offset; raw
                                            ' 120 with 0.5 and -40 gives 20.
                                            If Not CBool(MySignalZeile("internFormat")) Then
                                                alQuellcode.Add(strEinzug & "FOR i = 0 TO " & (CInt(MySignalZeile("Length")) - 1))
                                                incEinzug()
                                                alQuellcode.Add(strEinzug & "ret = SHIFT_LEFT(ret, 1)")
                                                alQuellcode.Add(strEinzug & "byte = (" & (CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1).ToString & "-i) / 8 + 1")
                                                alQuellcode.Add(strEinzug & "bit_in_byte = (" & (CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1).ToString & "-i) - (byte - 1)  * 8")
                                                If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                                        alQuellcode.Add(strEinzug & "buffer1 = SHIFT_RIGHT(" & strDatenfeld & "[" & strthird_index & strMessagename & " + byte],bit_in_byte) AND 1")
                                                    Else
                                                        alQuellcode.Add(strEinzug & "buffer1 = SHIFT_RIGHT(" & strDatenfeld & "[" & strMessagename & " + byte],bit_in_byte) AND 1")
                                                    End If
                                                Else
                                                    alQuellcode.Add(strEinzug & "buffer1 = SHIFT_RIGHT(" & strMessagename & "[byte],bit_in_byte) AND 1")
                                                End If
                                                alQuellcode.Add(strEinzug & "ret = ret OR buffer1")
                                                decEinzug()
                                                alQuellcode.Add(strEinzug & "NEXT i")
                                                ' For internTyp 2 the collected bits are
                                                ' reinterpreted as a float with CAST_LONGTOFLOAT
                                                ' before scaling, mirroring CAST_FLOATTOLONG in
                                                ' Write_.
                                                If CInt(MySignalZeile("internTyp")) = 2 Then
                                                    alQuellcode.Add(strEinzug & "Read_" & strSignalname & " = CAST_LONGTOFLOAT(ret) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", "."))
                                                Else
                                                    alQuellcode.Add(strEinzug & "Read_" & strSignalname & " = ret * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", "."))
                                                End If
                                            Else
                                                ' The bytewise read gathers bits with the same byte
                                                ' and bit literals as its Write_ and places each one
                                                ' at position Length - 1 - i, so the bit at StartBit
                                                ' becomes the most significant bit.
                                                alQuellcode.Add(strEinzug & "byte = 0")
                                                alQuellcode.Add(strEinzug & "FOR i = 0 TO " & (CInt(MySignalZeile("Length")) - 1))
                                                incEinzug()
                                                alQuellcode.Add(strEinzug & "byte = (" & (7 - CInt(MySignalZeile("StartBit")) Mod 8 + (CInt(MySignalZeile("StartBit")) \ 8) * 8).ToString & "+i) / 8 + 1")
                                                alQuellcode.Add(strEinzug & "bit_in_byte =  (" & (CInt(MySignalZeile("StartBit")) Mod 8 - (CInt(MySignalZeile("StartBit")) \ 8 + 1) * 8) & "-i) + (byte * 8)")
                                                If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                                                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                                                        alQuellcode.Add(strEinzug & "buffer1 = SHIFT_RIGHT(" & strDatenfeld & "[" & strthird_index & strMessagename & " + byte],bit_in_byte) AND 1")
                                                    Else
                                                        alQuellcode.Add(strEinzug & "buffer1 = SHIFT_RIGHT(" & strDatenfeld & "[" & strMessagename & " + byte],bit_in_byte) AND 1")
                                                    End If
                                                Else
                                                    alQuellcode.Add(strEinzug & "buffer1 = SHIFT_RIGHT(" & strMessagename & "[byte],bit_in_byte) AND 1")
                                                End If
                                                alQuellcode.Add(strEinzug & "ret = ret OR SHIFT_LEFT(buffer1, " & (CInt(MySignalZeile("Length")) - 1).ToString & "-i)")
                                                decEinzug()
                                                alQuellcode.Add(strEinzug & "NEXT i")
                                                If CInt(MySignalZeile("internTyp")) = 2 Then
                                                    alQuellcode.Add(strEinzug & "Read_" & strSignalname & " = CAST_LONGTOFLOAT(ret) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", "."))
                                                Else
                                                    alQuellcode.Add(strEinzug & "Read_" & strSignalname & " = ret * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", "."))
                                                End If
                                                decEinzug()
                                            End If
                                            ' For internTyp 0 the raw value is read as a signed
                                            ' two's complement number of Length bits: buffer1 is
                                            ' the sign bit and buffer2 a mask of Length ones. When
                                            ' the sign bit is set, ret becomes -((ret XOR mask) +
                                            ' 1) and is scaled again, replacing the unsigned
                                            ' result. Example, Length 8 and raw 254: 254 XOR 255 =
                                            ' 1, plus 1 = 2, times -1 = -2.
                                            If CInt(MySignalZeile("internTyp")) = 0 Then
                                                alQuellcode.Add(strEinzug & "buffer1 = 1")
                                                alQuellcode.Add(strEinzug & "buffer1 = SHIFT_LEFT(buffer1, " & (CInt(MySignalZeile("Length")) - 1).ToString & ")")
                                                alQuellcode.Add(strEinzug & "buffer2 = 0")
                                                alQuellcode.Add(strEinzug & "FOR i = 1 TO " & CInt(MySignalZeile("Length")))
                                                incEinzug()
                                                alQuellcode.Add(strEinzug & "buffer2 = SHIFT_LEFT(buffer2, 1)")
                                                alQuellcode.Add(strEinzug & "buffer2 = buffer2 OR 1")
                                                decEinzug()
                                                alQuellcode.Add(strEinzug & "NEXT i")
                                                alQuellcode.Add(strEinzug & "IF ((ret AND buffer1) = buffer1) THEN")
                                                incEinzug()
                                                alQuellcode.Add(strEinzug & "ret = ret XOR buffer2")
                                                alQuellcode.Add(strEinzug & "ret = ret + 1")
                                                alQuellcode.Add(strEinzug & "ret = ret * -1")
                                                alQuellcode.Add(strEinzug & "Read_" & strSignalname & " = ret * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", "."))
                                                decEinzug()
                                                alQuellcode.Add(strEinzug & "ENDIF")
                                                decEinzug()
                                            End If
                                        Else
                                            ' Under Simulink the read side goes into
                                            ' alGet_Auswertung without indentation. It uses the
                                            ' same bit mapping as the write side on 32-bit words,
                                            ' with uint32 arithmetic and 1-based bitget.
                                            strEinzug = "" 'Delete the einzug
                                            If Not CBool(MySignalZeile("internFormat")) Then 'Bitwise
                                                alGet_Auswertung.Add(strEinzug & "ret = uint32(0);")
                                                alGet_Auswertung.Add(strEinzug & "for k = 0:" & (CInt(MySignalZeile("Length")) - 1).ToString)
                                                incEinzug()
                                                alGet_Auswertung.Add(strEinzug & "ret = uint32(bitshift(ret, 1));")
                                                alGet_Auswertung.Add(strEinzug & "dword = floor((" & (CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1).ToString & "-k) / 32 + 1);")
                                                alGet_Auswertung.Add(strEinzug & "bit_in_dword = (" & (CInt(MySignalZeile("StartBit")) + CInt(MySignalZeile("Length")) - 1).ToString & "-k) - (dword - 1)  * 32;")
                                                alGet_Auswertung.Add(strEinzug & "buffer1 = bitget(CANMessage(dword),uint32(bit_in_dword+1));")
                                                alGet_Auswertung.Add(strEinzug & "ret = bitor(ret,buffer1);")
                                                decEinzug()
                                                alGet_Auswertung.Add(strEinzug & "end")
                                                If CInt(MySignalZeile("internTyp")) = 2 Then
                                                    ' The typecast of the uint32 result to single
                                                    ' reinterprets its bits, and (1) picks the one
                                                    ' element. blnKonvertFloat then decides between a
                                                    ' double and an int32 result.
                                                    alGet_Auswertung.Add(strEinzug & strSignalname & "1 = typecast(ret,'single');")

                                                    If blnKonvertFloat Then
                                                        alGet_Auswertung.Add(strEinzug & strSignalname & " = double(double(" & strSignalname & "1(1)) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                    Else
                                                        alGet_Auswertung.Add(strEinzug & strSignalname & " = int32(double(" & strSignalname & "1(1)) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                    End If

                                                Else 'Integer 
                                                    If blnKonvertFloat Then
                                                        alGet_Auswertung.Add(strEinzug & strSignalname & " = double(double(ret) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                    Else
                                                        alGet_Auswertung.Add(strEinzug & strSignalname & " = int32(double(ret) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                    End If
                                                End If
                                            Else 'Bytewise
                                                alGet_Auswertung.Add(strEinzug & "ret = uint32(0);")
                                                alGet_Auswertung.Add(strEinzug & "for k = 0:" & (CInt(MySignalZeile("Length")) - 1).ToString)
                                                incEinzug()
                                                'byte
                                                alGet_Auswertung.Add(strEinzug & "ziel_byte = floor((" & (7 - CInt(MySignalZeile("StartBit")) Mod 8 + (CInt(MySignalZeile("StartBit")) \ 8) * 8).ToString & "+k) / 8 + 1);")
                                                'dec value
                                                alGet_Auswertung.Add(strEinzug & "ziel_bit =  (" & (CInt(MySignalZeile("StartBit")) Mod 8 - (CInt(MySignalZeile("StartBit")) \ 8 + 1) * 8) & "-k) + (ziel_byte * 8);")
                                                'dword
                                                alGet_Auswertung.Add(strEinzug & "ziel_dword = floor((" & (7 - CInt(MySignalZeile("StartBit")) Mod 8 + (CInt(MySignalZeile("StartBit")) \ 8) * 8).ToString & "+k) / 32 + 1);")
                                                'bit_in_dword
                                                alGet_Auswertung.Add(strEinzug & "bit_in_dword = ziel_bit + (ziel_byte - (ziel_dword - 1) * 4 -1)*8;")
                                                'Get bit from one of the bytes mal 32
                                                alGet_Auswertung.Add(strEinzug & "buffer1 = bitget(CANMessage(ziel_dword),uint32(bit_in_dword+1));")
                                                'größtes bit in ret einordnen
                                                alGet_Auswertung.Add(strEinzug & "ret = bitor(ret,bitshift(buffer1," & (CInt(MySignalZeile("Length")) - 1).ToString & "-k));")

                                                decEinzug()
                                                alGet_Auswertung.Add(strEinzug & "end")
                                                If CInt(MySignalZeile("internTyp")) = 2 Then
                                                    alGet_Auswertung.Add(strEinzug & strSignalname & "1 = typecast(ret,'single');")

                                                    'check if single or double
                                                    If blnKonvertFloat Then
                                                        alGet_Auswertung.Add(strEinzug & strSignalname & " = double(double(" & strSignalname & "1(1)) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                    Else
                                                        alGet_Auswertung.Add(strEinzug & strSignalname & " = int32(double(" & strSignalname & "1(1)) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                    End If
                                                Else 'Integer 
                                                    If blnKonvertFloat Then
                                                        alGet_Auswertung.Add(strEinzug & strSignalname & " = double(double(ret) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                    Else
                                                        alGet_Auswertung.Add(strEinzug & strSignalname & " = int32(double(ret) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                    End If
                                                End If
                                                decEinzug()
                                            End If

                                            ' The signed fix-up for internTyp 0 mirrors the one on
                                            ' the code side. ret1 is int32 so that the negation
                                            ' yields a negative value.
                                            If CInt(MySignalZeile("internTyp")) = 0 Then
                                                alGet_Auswertung.Add(strEinzug & "buffer1 = uint32(1);")
                                                alGet_Auswertung.Add(strEinzug & "buffer1 = bitshift(buffer1, " & (CInt(MySignalZeile("Length")) - 1).ToString & ");")
                                                alGet_Auswertung.Add(strEinzug & "buffer2 = uint32(0);")
                                                alGet_Auswertung.Add(strEinzug & "for k = 1:" & CInt(MySignalZeile("Length")))
                                                incEinzug()
                                                alGet_Auswertung.Add(strEinzug & "buffer2 = bitshift(buffer2, 1);")
                                                alGet_Auswertung.Add(strEinzug & "buffer2 = bitor(buffer2,1);")
                                                decEinzug()
                                                alGet_Auswertung.Add(strEinzug & "end")
                                                alGet_Auswertung.Add(strEinzug & "if (bitand(ret,buffer1) == buffer1)")
                                                incEinzug()
                                                alGet_Auswertung.Add(strEinzug & "ret = bitxor(ret,buffer2);")
                                                alGet_Auswertung.Add(strEinzug & "ret1 = int32(ret + 1);")
                                                alGet_Auswertung.Add(strEinzug & "ret1 = ret1 * -1;")

                                                If blnKonvertFloat Then
                                                    alGet_Auswertung.Add(strEinzug & strSignalname & " = double(double(ret1) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                Else
                                                    alGet_Auswertung.Add(strEinzug & strSignalname & " = int32(double(ret1) * " & CStr(MySignalZeile("Multiplier")).Replace(",", ".") & " + " & CStr(MySignalZeile("Offset")).Replace(",", ".") & ");")
                                                End If
                                                decEinzug()
                                                alGet_Auswertung.Add(strEinzug & "end")
                                                decEinzug()
                                            End If
                                        End If

                                        ' The read function closes its IF and three indent levels
                                        ' before ENDFUNCTION.
                                        If Not blnSimulink Then
                                            alQuellcode.Add(strEinzug & "ENDIF")
                                            decEinzug()
                                            decEinzug()
                                            decEinzug()
                                            alQuellcode.Add(strEinzug & "ENDFUNCTION")
                                        End If

                                        ' A blank line follows each signal in both lists.
                                        alQuellcode.Add("")
                                        alGet_Auswertung.Add("")
                                    End If

                                    ' Example mode stops after the first signal row, whether it is
                                    ' active or not.
                                    If blnBeispiel Then
                                        Exit For
                                    End If

                                Next

                                '*****************************************************
                                'If simulink, then create the Offset and Multiplikation thins into simulink files
                                '*****************************************************
                                alSet_Auswertung.Insert(intArraySetPos, "CANMessage = uint32([0,0," & MyMessageZeile("DLC").ToString & "]);")
                                ' Inserting each header line at the same position leaves them in
                                ' reverse order of insertion. The message's write block thus
                                ' begins with the CANdbName line, the function header, a blank
                                ' line, and CANMessage = uint32([0,0,DLC]), which is two zero data
                                ' words followed by the DLC. The Simulink file writer depends on
                                ' the "CANdbName:" and "function " prefixes.
                                alSet_Auswertung.Insert(intArraySetPos, "")
                                alSet_Auswertung.Insert(intArraySetPos, "function CANMessage = Write_" & strMessagename & "(" & strSignalnamen & ")")
                                alSet_Auswertung.Insert(intArraySetPos, "CANdbName: " & MyCandbZeile("CANdbName").ToString)

                                ' After the reversed inserts, the read block begins with the
                                ' CANdbName line, the PopupMessages line, function [signals] =
                                ' Read_msg(CANMessage) and a blank line, in that order.
                                alGet_Auswertung.Insert(intArrayGetPos, "")

                                alGet_Auswertung.Insert(intArrayGetPos, "function [" & strSignalnamen & "] = Read_" & strMessagename & "(CANMessage)")
                                alGet_Auswertung.Insert(intArrayGetPos, "PopupMessages: " & strPopup)
                                alGet_Auswertung.Insert(intArrayGetPos, "CANdbName: " & MyCandbZeile("CANdbName").ToString)
                                ' intAktMessage advances only for active messages, so the #DEFINE
                                ' offsets stay 12 apart without gaps.
                                inc(Variablen.intAktMessage)
                            End If
                            ' In example mode the walk also stops after the first message row of
                            ' the first unit of the first database, whether those rows are active
                            ' or not.
                            If blnBeispiel Then
                                Exit For
                            End If
                        Next
                    End If
                    If blnBeispiel Then
                        Exit For
                    End If
                Next
                If blnBeispiel Then
                    Exit For
                End If
            Next

            If Not blnBeispiel Then
                formProgBar.PgbCreation.Value = 40
            End If


            'Initialisierungsinstruktionen
            'Reset the CAN controler register  (Inits the Interrupt) (only if global)
            If frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode Then
                ' After the walk, the init routine resets four controller registers and enables
                ' box 15 for reception, the box Copy_Messages reads. In multiple mode this is done
                ' per module and channel inside the loops that are still open, and those loops are
                ' closed here. strExtendet holds the last message's value at this point.
                If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                    alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(" & strfirst_index & strKomma & "0CH,0H)")
                    alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(" & strfirst_index & strKomma & "0DH,0H)")
                    alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(" & strfirst_index & strKomma & "0EH,0H)")
                    alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(" & strfirst_index & strKomma & "0FH,0H)")
                    alInit.Add(strInitEinzug & strCanPrefix & "EN_RECEIVE(" & strfirst_index & strKomma & "15,1," & strExtendet & ")")
                    decInitEinzug()
                    alInit.Add(strInitEinzug & "NEXT j")
                    If (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro") Or (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II") Then
                        decInitEinzug()
                        alInit.Add(strInitEinzug & "NEXT i")
                    End If
                    decInitEinzug()
                Else
                    ' AlreViaLight calls carry no module/channel argument. The other systems in
                    ' single-channel mode pass the module/channel values or names.
                    If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaLight" Then
                        alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(0CH,0H)")
                        alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(0DH,0H)")
                        alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(0EH,0H)")
                        alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(0FH,0H)")
                        alInit.Add(strInitEinzug & strCanPrefix & "EN_RECEIVE(15,1," & strExtendet & ")")
                    Else
                        alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(" & Variablen.strmodulecan_noRumpf & ",0CH,0H)")
                        alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(" & Variablen.strmodulecan_noRumpf & ",0DH,0H)")
                        alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(" & Variablen.strmodulecan_noRumpf & ",0EH,0H)")
                        alInit.Add(strInitEinzug & strCanPrefix & "Set_CAN_REG(" & Variablen.strmodulecan_noRumpf & ",0FH,0H)")
                        alInit.Add(strInitEinzug & strCanPrefix & "EN_RECEIVE(" & Variablen.strmodulecan_noRumpf & ",15,1," & strExtendet & ")")
                    End If

                End If
                decInitEinzug()
            End If
            ' The three collected subs, Init_all, ReadOnlineMode and InitOnlineMode, are all
            ' closed here.
            alInit.Add("ENDSUB")
            alCopy.Add("ENDSUB")
            alInitQuellcode.Add("ENDSUB")

            'Datenfeld erzeugen
            If (frmAlreVia.J_ChbDatenglobal.Checked Or blnOnlinemode) And Not blnSimulink Then 'Get checkstate of Global-data-check-box
                ' strCommaSeparation separates the module/channel parameters from the id parameter
                ' of GetFreeHardwareBox and TRANSMIT_DYN, giving e.g. (module,can_no,id) or just
                ' (id).
                Dim strCommaSeparation As String
                strCommaSeparation = ""
                If Variablen.strmodulecan_noHeader = "" Then
                    strCommaSeparation = ""
                End If
                If Variablen.strmodulecan_noHeader <> "" Then
                    strCommaSeparation = ","
                End If
                If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                    ' The data array holds 12 slots per active message, so 5 messages give DIM
                    ' DATA_1[60]. Multiple mode adds a row per channel, and 2 modules give DIM
                    ' DATA_1[4][60]. Inserting at index 0 puts the declaration before the message
                    ' defines.
                    alDimGlobal.Insert(0, ("DIM " & strDatenfeld & "[" & intArraySize & "][" & (cntMessages * 12).ToString & "] AS LONG  " & "' Array to store the current CAN values"))
                Else
                    alDimGlobal.Insert(0, ("DIM " & strDatenfeld & "[" & (cntMessages * 12).ToString & "] AS LONG  " & "' Array to store the current CAN values"))
                End If
                ' The online transfer arrays take two slots per signal. Each is inserted at index
                ' 0, so the long array ends up first, then the float array, then the data array.
                If blnOnlinemode Then 'If online mode floats will be save in integer, if BM is selected.
                    If cntFloats > 0 Then
                        alDimGlobal.Insert(0, ("DIM " & strFloatdaten & "[" & (cntFloats * 2).ToString & "] AS FLOAT  " & "' DATA to transfer values to the PC in mode bus monitor")) 'Global declaration for PC data transfer in bus monitor mode
                    End If
                    If cntIntegers > 0 Then
                        alDimGlobal.Insert(0, ("DIM " & strLongdaten & "[" & (cntIntegers * 2).ToString & "] AS LONG  " & "' DATA to transfer values to the PC in mode bus monitor")) 'data are always integers
                    End If
                    ' A blank line separates the array declarations from the message defines.
                    If alDimGlobal.Count > 1 Then
                        alDimGlobal.Insert(2, "")
                    End If
                Else
                    If alDimGlobal.Count > 0 Then
                        alDimGlobal.Insert(1, "")
                    End If
                End If

                'Mailbox Init auslösen
                If (frmAlreVia.J_rtnMessageboxDynamisch.Checked Or blnOnlinemode) Then
                    ' GetFreeHardwareBox scans boxes 1 to 14 through three registers per box at a
                    ' stride of 010h and combines two of them into the stored ID. It returns the
                    ' first box whose ID equals id or whose Control1 AND 030H equals 010H, and -1
                    ' if no box qualifies. Box 15, which the init code enables for reception, is
                    ' never examined.
                    alQuellcode.Add("Function GetFreeHardwareBox" & strCanName & "(" & Variablen.strmodulecan_noHeader & strCommaSeparation & "id) AS LONG   ''<HIDE>")
                    incEinzug()
                    alQuellcode.Add(strEinzug & "DIM Control1 AS LONG")
                    alQuellcode.Add(strEinzug & "DIM Arbitration0 AS LONG")
                    alQuellcode.Add(strEinzug & "DIM Arbitration1 AS LONG")
                    alQuellcode.Add(strEinzug & "DIM cntMessagebox AS LONG")
                    alQuellcode.Add(strEinzug & "DIM TxRqst AS LONG")
                    alQuellcode.Add(strEinzug & "DIM HardID AS LONG")
                    incEinzug()
                    alQuellcode.Add(strEinzug & "GetFreeHardwareBox" & strCanName & " = -1")
                    alQuellcode.Add(strEinzug & "cntMessagebox = 0")
                    alQuellcode.Add(strEinzug & "DO")
                    incEinzug()
                    alQuellcode.Add(strEinzug & "INC(cntMessagebox)")
                    alQuellcode.Add(strEinzug & "Control1 = " & strCanPrefix & "get_can_reg(" & Variablen.strmodulecan_noRumpf & ",(cntMessagebox * 010h) + 1)")
                    alQuellcode.Add(strEinzug & "Arbitration0 = " & strCanPrefix & "get_can_reg(" & Variablen.strmodulecan_noRumpf & ",(cntMessagebox * 010h) + 2)")
                    alQuellcode.Add(strEinzug & "Arbitration1 = " & strCanPrefix & "get_can_reg(" & Variablen.strmodulecan_noRumpf & ",(cntMessagebox * 010h) + 3)")
                    alQuellcode.Add(strEinzug & "TxRqst = Control1 AND 030H")
                    alQuellcode.Add(strEinzug & "HardID = SHIFT_LEFT(Arbitration0,3) OR SHIFT_RIGHT(Arbitration1,5)")
                    alQuellcode.Add(strEinzug & "IF((HardID = ID) OR (TxRqst = 010H)) THEN GetFreeHardwareBox" & strCanName & " = cntMessagebox")
                    decEinzug()
                    alQuellcode.Add(strEinzug & "UNTIL((GetFreeHardwareBox" & strCanName & " <> -1) OR (cntMessagebox >= 14))")
                    decEinzug()
                    decEinzug()
                    alQuellcode.Add("ENDFUNCTION")
                    alQuellcode.Add("")


                    ' TRANSMIT_DYN looks up a box, enables it for transmission with the given ID
                    ' and strExtendet, and then transmits. When no box is found, nothing is sent
                    ' and the routine ends without any notice.
                    alQuellcode.Add("SUB TRANSMIT_DYN" & strCanName & "(" & Variablen.strmodulecan_noHeader & strCommaSeparation & "id)   ''<HIDE>")
                    incEinzug()
                    alQuellcode.Add(strEinzug & "DIM HardBox AS LONG")
                    incEinzug()
                    alQuellcode.Add(strEinzug & "HardBox = GetFreeHardwareBox" & strCanName & "(" & Variablen.strmodulecan_noHeader & strCommaSeparation & "id)")

                    alQuellcode.Add(strEinzug & "IF (HardBox <> -1) THEN")
                    incEinzug()
                    If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaLight" Then
                        alQuellcode.Add(strEinzug & strCanPrefix & "EN_TRANSMIT(HardBox,ID," & strExtendet & ")")
                        alQuellcode.Add(strEinzug & strCanPrefix & "TRANSMIT(HardBox)")
                    Else
                        'Init the Transmitbuffer
                        alQuellcode.Add(strEinzug & strCanPrefix & "EN_TRANSMIT(" & Variablen.strmodulecan_noRumpf & ",HardBox,ID," & strExtendet & ")")
                        alQuellcode.Add(strEinzug & strCanPrefix & "TRANSMIT(" & Variablen.strmodulecan_noRumpf & ",HardBox)")
                    End If
                    decEinzug()
                    alQuellcode.Add(strEinzug & "ENDIF")
                    decEinzug()
                    decEinzug()
                    alQuellcode.Add("ENDSUB")
                    alQuellcode.Add("")

                    ' Copy_Messages drains receive box 15 until READ_MSG returns -1. Each returned
                    ' ID is compared with slot 10 of every message block. On a match, slots 1..9
                    ' take CAN_MSG[1..9], slot 11 takes the timer and slot 12 becomes 0. Slot 10
                    ' holds the ID only after Init_ has run, so every Init_ must be called before
                    ' Copy_Messages.
                    alQuellcode.Add("'******************************************************************************")
                    alQuellcode.Add("'''Read and copy incoming CAN messages to the array " & strDatenfeld & ".")
                    alQuellcode.Add("'''******************************************************************************")
                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                        alQuellcode.Add("SUB Copy_Messages()")
                    Else
                        alQuellcode.Add("SUB Copy_Messages" & strCanName & "(" & Variablen.strmodulecan_noHeader & ")")
                    End If
                    If blnBeispiel Then
                        frmAlreVia.J_Lbl_BeispielCopy.Text = CStr(alQuellcode(alQuellcode.Count - 1))
                        alBeispiel.Add(Mid(CStr(alQuellcode(alQuellcode.Count - 1)), 5))
                    End If
                    alfunktionen.Add("")
                    alfunktionen.Add("'" & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                    incEinzug()
                    alQuellcode.Add(strEinzug & "DIM ret AS LONG")
                    alQuellcode.Add(strEinzug & "DIM i AS LONG")
                    alQuellcode.Add(strEinzug & "DIM j AS LONG")
                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                        alQuellcode.Add(strEinzug & "DIM k AS LONG")
                    End If

                    incEinzug()

                    Dim strDatenfeldk As String
                    ' In multiple mode, k runs over all rows and is turned back into module and
                    ' channel: k = 1 gives module 1, channel 1; k = 2 gives module 1, channel 2; k
                    ' = 3 gives module 2, channel 1, with truncating division. This matches the
                    ' row (module-1)*2+can_no used elsewhere. Gold systems pass only the channel.
                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                        alQuellcode.Add(strEinzug & "FOR k = 1 TO " & intArraySize)
                        incEinzug()
                    End If
                    alQuellcode.Add(strEinzug & "DO")
                    incEinzug()
                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                        If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro" Or frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II" Then
                            alQuellcode.Add(strEinzug & "ret = " & strCanPrefix & "READ_MSG(((k + 1) / 2),(((k + 1) AND 1) + 1),15)")
                        End If
                        If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaGold" Or frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaGold II" Then
                            alQuellcode.Add(strEinzug & "ret = " & strCanPrefix & "READ_MSG((((k + 1) AND 1) + 1),15)")
                        End If
                        strDatenfeldk = "[k]"
                    Else
                        If frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaLight" Then
                            alQuellcode.Add(strEinzug & "ret = " & strCanPrefix & "READ_MSG(15)")
                        Else
                            alQuellcode.Add(strEinzug & "ret = " & strCanPrefix & "READ_MSG(" & Variablen.strmodulecan_noRumpf & ",15)")
                        End If
                        strDatenfeldk = ""
                    End If
                    alQuellcode.Add(strEinzug & "IF(ret <> -1) THEN")
                    incEinzug()
                    alQuellcode.Add(strEinzug & "FOR i = 0  TO " & (cntMessages - 1).ToString)
                    incEinzug()
                    ' Message block i starts at i * 12, so for i = 2 the comparison uses slot 34,
                    ' the ID slot of the third message.
                    alQuellcode.Add(strEinzug & "IF (ret = " & strDatenfeld & strDatenfeldk & "[(i * " & 12 & ") + 10]) THEN")
                    incEinzug()
                    alQuellcode.Add(strEinzug & "FOR j = 1 TO 9")
                    incEinzug()
                    alQuellcode.Add(strEinzug & strDatenfeld & strDatenfeldk & "[(i * " & 12 & ") + j] = CAN_MSG[j]")
                    decEinzug()
                    alQuellcode.Add(strEinzug & "NEXT j")
                    ' The timer value stored in slot 11 is what Read_Timestamp later returns.
                    alQuellcode.Add(strEinzug & strDatenfeld & strDatenfeldk & "[(i * " & 12 & ") + 11] = READ_TIMER()")
                    alQuellcode.Add(strEinzug & strDatenfeld & strDatenfeldk & "[(i * " & 12 & ") + 12] = 0")
                    decEinzug()
                    alQuellcode.Add(strEinzug & "ENDIF")
                    decEinzug()
                    alQuellcode.Add(strEinzug & "NEXT i")
                    decEinzug()
                    alQuellcode.Add(strEinzug & "ENDIF")
                    decEinzug()
                    alQuellcode.Add(strEinzug & "UNTIL(ret = -1)")
                    If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                        decEinzug()
                        alQuellcode.Add(strEinzug & "NEXT k")
                    End If
                    decEinzug()
                    alQuellcode.Add("ENDSUB")
                End If
                alQuellcode.Add("")
                alQuellcode.Add("'******************************************************************************")
                alQuellcode.Add("'''Set processdelay fast enough to ensure no message to be lost.")
                alQuellcode.Add("'''+ Use only in program section ""Init""")
                alQuellcode.Add("'''******************************************************************************")
                ' CDB_Set_Processdelay sets PROCESSDELAY from the baud rate, computed here per
                ' processor branch: T12 uses 1e9 / (baud / 92), T11 uses 3e8 in place of 1e9, and
                ' all others use 4e7. At 500000 baud this gives 184000, 55200 and 7360. A baud
                ' rate of zero makes the division infinite, and CLng then throws.
                alQuellcode.Add("SUB CDB_Set_Processdelay" & strCanName & "()")
                alfunktionen.Add("'" & vbTab & CStr(alQuellcode(alQuellcode.Count - 1)))
                alQuellcode.Add("#IF PROZESSOR = T12 THEN")
                incEinzug()
                If blnOnlinemode Then
                    alQuellcode.Add(strEinzug & "PROCESSDELAY = " & CLng(1000000000 / (frmOnlineModus.J_NmbBaudrate.IntegerWert / 92)))
                Else
                    alQuellcode.Add(strEinzug & "PROCESSDELAY = " & CLng(1000000000 / (frmAlreVia.J_NmbBaudrate.IntegerWert / 92)))
                End If
                decEinzug()
                alQuellcode.Add("#ELSE")
                alQuellcode.Add("#IF PROZESSOR = T11 THEN")
                incEinzug()
                If blnOnlinemode Then
                    alQuellcode.Add(strEinzug & "PROCESSDELAY = " & CLng(300000000 / (frmOnlineModus.J_NmbBaudrate.IntegerWert / 92)))
                Else
                    alQuellcode.Add(strEinzug & "PROCESSDELAY = " & CLng(300000000 / (frmAlreVia.J_NmbBaudrate.IntegerWert / 92)))
                End If
                alQuellcode.Add("#ELSE")
                If blnOnlinemode Then
                    alQuellcode.Add(strEinzug & "PROCESSDELAY = " & CLng(40000000 / (frmOnlineModus.J_NmbBaudrate.IntegerWert / 92)))
                Else
                    alQuellcode.Add(strEinzug & "PROCESSDELAY = " & CLng(40000000 / (frmAlreVia.J_NmbBaudrate.IntegerWert / 92)))
                End If

                decEinzug()
                alQuellcode.Add("#ENDIF")
                alQuellcode.Add("#ENDIF")
                alQuellcode.Add("ENDSUB")

                ' alExportTSP becomes the message-admin process. It has a header with process
                ' number 1 (or the online form's number), includes for the hardware and for the
                ' generated file, an Init section that calls CDB_Set_Processdelay and Init_all,
                ' and an Event section that calls Copy_Messages each cycle.
                alExportTSP.Add("'<ADbasic Header, Headerversion 001.001>")
                If blnOnlinemode Then
                    alExportTSP.Add("' Process_Number = " & frmOnlineModus.J_nmbProzessnummer.IntegerWert.ToString)
                Else
                    alExportTSP.Add("' Process_Number = 1")
                End If
                alExportTSP.Add("' Initial_Processdelay           = 3000")
                alExportTSP.Add("' Eventsource                    = Timer")
                alExportTSP.Add("' Control_long_Delays_for_Stop   = No")
                alExportTSP.Add("' Priority                       = High")
                alExportTSP.Add("' Version                        = 1")
                alExportTSP.Add("' ADbasic_Version                = 5.0.0")
                alExportTSP.Add("' Optimize                       = Yes")
                alExportTSP.Add("' Optimize_Level                 = 1")
                alExportTSP.Add("'<Header End>")
                alExportTSP.Add("'This process is used in combination with the dynamic mode.")
                alExportTSP.Add("'To ensure to loose no message the process must run with high priority")
                alExportTSP.Add("'and with enough speed. It must run fast enough that the messages")
                alExportTSP.Add("'are read faster from the controller that they can arrive by")
                alExportTSP.Add("'CAN bus.")
                alExportTSP.Add("'After creating this process by ADcandb the process is configurated")
                alExportTSP.Add("'fast enough that no message will be lost.")
                alExportTSP.Add("'The calculation is based on the baudrate which is selected in ADcandb.")
                alExportTSP.Add("")
                ' AlreViaPro II uses the same hardware include as AlreViaPro; only its driver
                ' names differ, by prefix.
                If (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro" Or frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaPro II") Then
                    alExportTSP.Add("#INCLUDE AlreViaPro_ALL.INC")
                End If
                If (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaGold") Then
                    alExportTSP.Add("#INCLUDE ADwGCAN.INC")
                End If
                If (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaGold II") Then
                    alExportTSP.Add("#INCLUDE AlreViaGoldII.INC")
                End If
                If (frmAlreVia.jcmbAlreViaSystem.Text = "AlreViaLight") Then
                    alExportTSP.Add("#INCLUDE ADwL16.INC")
                End If
                ' The generated include is referenced by its full chosen path.
                alExportTSP.Add("#INCLUDE " & strFilename)
                ' With a flexible channel the generated calls use the names module and can_no, so
                ' the process defines them from the main form. Online mode defines them from the
                ' online form instead.
                If (frmAlreVia.J_rdbcan_noFlexible.Checked) And frmAlreVia.jcmbAlreViaSystem.Text <> "AlreViaLight" And Not blnOnlinemode Then
                    alExportTSP.Add("#DEFINE module " & frmAlreVia.J_nmbModuladresse.IntegerWert.ToString)
                    alExportTSP.Add("#DEFINE can_no " & frmAlreVia.J_nmbKanalnummer.IntegerWert.ToString)
                End If
                If blnOnlinemode Then
                    alExportTSP.Add("#DEFINE module " & frmOnlineModus.J_nmbModuladresse_BM.IntegerWert.ToString)
                    alExportTSP.Add("#DEFINE can_no " & frmOnlineModus.J_nmbKanalnummer_BM.IntegerWert.ToString)
                    alExportTSP.Add("DIM i AS LONG")
                End If
                alExportTSP.Add("")
                alExportTSP.Add("Init:")
                alExportTSP.Add(vbTab & "CDB_Set_Processdelay" & strCanName & "()")
                'Inits the can modul
                If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                    alExportTSP.Add(vbTab & "Init_all()")
                Else
                    alExportTSP.Add(vbTab & "Init_all" & strCanName & "(" & Variablen.strmodulecan_noHeader & ")")
                End If
                ' Online mode fills in the signal IDs once in Init and sets the counter i used in
                ' Event.
                If blnOnlinemode Then
                    alExportTSP.Add(vbTab & "InitOnlineMode()")
                    alExportTSP.Add(vbTab & "i = 1")
                End If
                alExportTSP.Add("")
                alExportTSP.Add("Event:")
                If frmAlreVia.J_rdbcan_noMultible.Checked And Not blnOnlinemode Then
                    alExportTSP.Add(vbTab & "Copy_Messages()")
                Else
                    alExportTSP.Add(vbTab & "Copy_Messages" & strCanName & "(" & Variablen.strmodulecan_noHeader & ")")
                End If
                If blnOnlinemode Then
                    alExportTSP.Add(vbTab & "INC i")
                    ' ReadOnlineMode runs only every baud/92 events: at 500000 baud that is
                    ' CInt(5434.78) = 5435.
                    alExportTSP.Add(vbTab & "IF(i > " & CInt(frmOnlineModus.J_NmbBaudrate.IntegerWert / 92) & ") THEN       'Reducing the update rate to 1 Hz für die visualisation on PC")
                    alExportTSP.Add(vbTab & vbTab & "ReadOnlineMode()")
                    alExportTSP.Add(vbTab & vbTab & "i = 1")
                    alExportTSP.Add(vbTab & "ENDIF")
                End If
            End If

            ' Example mode ends here, after the labels have been filled and before any check or
            ' file write.
            If blnBeispiel Then Exit Sub

            ' The ID-length check runs only now, so a mixed selection is rejected after generation
            ' but before anything is written.
            If frmAlreVia.J_rtnMessageboxDynamisch.Checked And Not blnSameIdLength Then
                MsgBox("It is not possible to mix 11 bit and 29 bit ID in dynamic mode.", , "Error")
                Exit Sub
            End If

            Dim str_Includedateiname As String = ""
            Dim str_ADbasic_projekt As String = ""
            Dim strExtractProjektfilename As String = ""
            Dim str_Projektfile As String = ""
            Dim str_ADbasic_projektfilename As String = ""
            ' Projektident is the start position that the file-name loop below moves forward.
            Dim Projektident As Int32 = 1
            If Not blnBeispiel Then
                formProgBar.PgbCreation.Value = 50
            End If

            '*************************************************************************************
            'zu exportierende Datei öffnen
            '*************************************************************************************
            If Not blnSimulink Then

                ' The include file is created and emptied after the name check.
                ' Encoding.Default writes in the system ANSI code page, not UTF-8. The check
                ' compares every function line with every other one and skips blank lines and
                ' index 0, the header line. The first duplicate aborts the run before the file is
                ' opened.
                'Check if all functions has unequal names
                For cntVergleicherSchleife1 As Int32 = 1 To alfunktionen.Count - 1
                    For cntVergleicherSchleife2 As Int32 = 1 To alfunktionen.Count - 1
                        If alfunktionen(cntVergleicherSchleife1).ToString = alfunktionen(cntVergleicherSchleife2).ToString Then
                            If Not alfunktionen(cntVergleicherSchleife1).ToString = "" Then
                                If Not cntVergleicherSchleife1 = cntVergleicherSchleife2 Then
                                    MsgBox("The Selection causes functions with the same name." & vbNewLine & "The creation of the file will be stopped." & vbNewLine & " The first double function is:" & vbNewLine & alfunktionen(cntVergleicherSchleife1).ToString, , "Bug")
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                Next
                ' Opening with append set to False creates the include or empties an existing one.
                Dim MyStreamWriter As New System.IO.StreamWriter(strFilename, False, System.Text.Encoding.Default)


                '**************************************************************************
                'Create ADbasic Projektfile
                '**************************************************************************
                Do
                    ' Advances the start position until no backslash or slash remains, leaving the bare
                    ' file name: "...\can.inc" becomes "can.inc".
                    str_Includedateiname = Mid(strFilename, Projektident)
                    inc(Projektident)
                Loop Until (InStr(str_Includedateiname, "\") = 0 And InStr(str_Includedateiname, "/") = 0)
                ' The project base name is the file name up to its first dot: can.inc gives can,
                ' and can.v2.inc also gives can. A name without a dot makes Mid receive length -1,
                ' and Mid then throws.
                str_ADbasic_projektfilename = Mid(str_Includedateiname, 1, InStr(str_Includedateiname, ".") - 1)

                ' alProjekt lists the include and the _msgadmin and _work files by relative path
                ' for the project file. The numbers after each entry are written as fixed
                ' literals.
                alProjekt.Add("ADbasic Project File 1002000")
                alProjekt.Add("3")
                alProjekt.Add("44 0 1 -1 -1 -1 -1 86 50 1856 1038")
                alProjekt.Add(Chr(34) & ".\" & str_Includedateiname & Chr(34) & " 0 44 0 1 -1 -1 -1 -1 0 0 785 412")

                Dim strExtractPath As String = System.IO.Path.GetDirectoryName(strFilename)

                ' The companion names derive from the base name and sit in the include's folder:
                ' C:\out\can.inc gives can_msgadmin.bas, can_work.bas and can.abp in C:\out.
                str_ADbasic_projekt = str_ADbasic_projektfilename & "_msgadmin.bas"
                alProjekt.Add(Chr(34) & ".\" & str_ADbasic_projekt & Chr(34) & " 0 44 0 1 -1 -1 -1 -1 0 224 1388 448")
                str_ADbasic_projekt = strExtractPath & "\" & str_ADbasic_projektfilename & "_msgadmin.bas"
                strExtractProjektfilename = str_ADbasic_projektfilename & "_work.bas"
                alProjekt.Add(Chr(34) & ".\" & strExtractProjektfilename & Chr(34) & " 0 44 2 3 -1 -1 -1 -1 -4 -30 1492 678")
                strExtractProjektfilename = strExtractPath & "\" & str_ADbasic_projektfilename & "_work.bas"
                str_Projektfile = strExtractPath & "\" & str_ADbasic_projektfilename & ".abp"

                'Create setupfile
                Dim strSetup As String = IO.Path.ChangeExtension(strFilename, "set")
                ' The setup file takes the include's path with extension .set. Its line is
                ' inserted at index 6, right after the version line of the include header, and
                ' SpeichereEinstellungen receives the same path.
                alfunktionen.Insert(6, "'Setup file         : " & strSetup)
                SpeichereEinstellungen(strSetup, False)

                alfunktionen.Add("")       'ein blanketer Eintrag

                Dim strZeile As String
                ' The include is written in this order: function list, declarations, Init_all,
                ' routines and, in online mode, InitOnlineMode and ReadOnlineMode.
                For Each strZeile In alfunktionen
                    MyStreamWriter.WriteLine(strZeile)
                Next

                'Write Variabldarstellung
                For Each strZeile In alDimGlobal
                    MyStreamWriter.WriteLine(strZeile)
                Next
                If Not blnBeispiel Then
                    formProgBar.PgbCreation.Value = 60
                End If
                ' Init_all is left out of the include in passed box mode outside online mode.
                If Not frmAlreVia.J_rtbMessageboxUebergeben.Checked Or blnOnlinemode Then
                    'Aufrufe der Initialisierung
                    For Each strZeile In alInit
                        MyStreamWriter.WriteLine(strZeile)
                    Next
                End If
                For Each strZeile In alQuellcode
                    MyStreamWriter.WriteLine(strZeile)
                Next

                If Not blnBeispiel Then
                    formProgBar.PgbCreation.Value = 70
                End If
                If blnOnlinemode Then
                    For Each strZeile In alInitQuellcode
                        MyStreamWriter.WriteLine(strZeile)
                    Next
                    For Each strZeile In alCopy
                        MyStreamWriter.WriteLine(strZeile)
                    Next
                End If


                If Not blnBeispiel Then
                    formProgBar.PgbCreation.Value = 80
                End If
                'Export alExportTSP
                If frmAlreVia.J_rtnMessageboxDynamisch.Checked Or blnOnlinemode Then
                    ' In dynamic or online mode the include is closed first. The same writer
                    ' variable is then reused for the message-admin process, the project file and
                    ' the work process.
                    MyStreamWriter.Close()
                    MyStreamWriter = New System.IO.StreamWriter(str_ADbasic_projekt, False, System.Text.Encoding.Default)
                    For Each strZeile In alExportTSP
                        MyStreamWriter.WriteLine(strZeile)
                    Next

                    MyStreamWriter.Close()
                    MyStreamWriter = New System.IO.StreamWriter(str_Projektfile, False, System.Text.Encoding.Default)
                    For Each strZeile In alProjekt
                        MyStreamWriter.WriteLine(strZeile)
                    Next
                    If Not blnBeispiel Then
                        formProgBar.PgbCreation.Value = 90
                    End If
                    MyStreamWriter.Close()

                    'Create allso an prozess for the dynamic mode
                    MyStreamWriter = New System.IO.StreamWriter(strExtractProjektfilename, False, System.Text.Encoding.Default)
                    'Change project number
                    alExportTSP(1) = "' Process_Number = 2"
                    ' The work process copies the admin process header, with process number 2, up
                    ' to '<Header End>'. It then writes the first three example lines from
                    ' alBeispiel into Init and Event and stops. It needs at least three example
                    ' lines; for a first message with an active signal these are its Init_, Send_
                    ' and first Read_ lines.
                    For Each strZeile In alExportTSP
                        If strZeile = "'<Header End>" Then
                            MyStreamWriter.WriteLine(strZeile)
                            MyStreamWriter.WriteLine("'This process is used for customers application.")
                            MyStreamWriter.WriteLine("")
                            MyStreamWriter.WriteLine("")
                            MyStreamWriter.WriteLine("Init:")
                            MyStreamWriter.WriteLine(alBeispiel(0))
                            MyStreamWriter.WriteLine("")
                            MyStreamWriter.WriteLine("Event:")
                            MyStreamWriter.WriteLine(alBeispiel(1))
                            MyStreamWriter.WriteLine(alBeispiel(2))
                            MyStreamWriter.WriteLine("")
                            Exit For
                        End If
                        MyStreamWriter.WriteLine(strZeile)
                    Next
                End If
                MyStreamWriter.Close()
                ' The define file path replaces the last three characters of the include path, so
                ' C:\out\can.inc becomes C:\out\can.DEF. The file lists the long defines first,
                ' then the float defines.
                MyStreamWriter = New System.IO.StreamWriter(Mid(strFilename, 1, strFilename.Length - 3) & "DEF", False, System.Text.Encoding.Default)
                For Each strZeile In alSignalLONG
                    MyStreamWriter.WriteLine(strZeile)
                Next
                For Each strZeile In alSignalFLOAT
                    MyStreamWriter.WriteLine(strZeile)
                Next
                MyStreamWriter.Close()
                If Not blnBeispiel Then
                    formProgBar.PgbCreation.Value = 100
                End If
            Else
                'Simulink functions into files
                'export current call functions into directories
                Dim MyStreamWriter As System.IO.StreamWriter = Nothing
                ' The Simulink output is written by walking the read list and then the write list.
                ' Marker lines pick the folder, function lines open a new file, and every other
                ' line goes into the file currently open.
                Dim strZeilesim As String = ""
                Dim strPathSim As String = ""
                Dim strCandb_Name As String
                'Create all inital files for the functions
                'READ
                For Each cZeile As String In alGet_Auswertung
                    Dim blnDirectoryCreated As Boolean = False
                    ' The database name becomes the folder name. " C:\db\Motor.dbc" is cut after
                    ' its last backslash and before ".dbc" (compared case-insensitively), which
                    ' gives Motor and a subfolder named with the fixed prefix plus Motor.
                    ' CreateDirectory does nothing when the folder already exists. A name without
                    ' ".dbc" makes Mid receive length -1, and Mid then throws.
                    If Not InStr(cZeile, "CANdbName:") = 0 Then
                        'Search the name
                        strCandb_Name = Mid(cZeile, InStr(cZeile, "CANdbName:") + 10).Replace("/", "\")
                        'Cut it down to remove path
                        Do While Not InStr(strCandb_Name, "\") = 0
                            strCandb_Name = Mid(strCandb_Name, InStr(strCandb_Name, "\") + 1)
                        Loop
                        'Remove the extension
                        strCandb_Name = Mid(strCandb_Name, 1, InStr(strCandb_Name, ".dbc", CompareMethod.Text) - 1)

                        strPathSim = strFilename & "\ADcandb_" & strCandb_Name
                        IO.Directory.CreateDirectory(strPathSim)
                        blnDirectoryCreated = True
                    End If

                    ' The popup line is written to a message list file in the database folder, and
                    ' that file is replaced for each message. Because strPopup grows within a
                    ' database, the last file written holds every entry collected for that
                    ' database.
                    If Not InStr(cZeile, "PopupMessages: ") = 0 Then
                        'Save popupMessage in a simple txt
                        strCandb_Name = Mid(cZeile, InStr(cZeile, "PopupMessages: ") + 15)
                        Dim MyStreamWriter2 As New System.IO.StreamWriter(strPathSim & "\ADcandbMessageList.txt", False, System.Text.Encoding.Default)
                        MyStreamWriter2.Write(strCandb_Name)
                        MyStreamWriter2.Close()
                        blnDirectoryCreated = True
                    End If

                    ' A function line closes the previous file and opens one named after the
                    ' message. In "function [a,b] = Read_ECU_Speed(CANMessage)" the code skips 8
                    ' characters from " = ", leaving ECU_Speed, so the file is Read_ECU_Speed.txt.
                    If Not (InStr(cZeile, "function [") = 0) Then
                        If Not MyStreamWriter Is Nothing Then
                            MyStreamWriter.Close()
                        End If
                        strZeilesim = Mid(cZeile, InStr(cZeile, " = ") + 8)
                        strZeilesim = Mid(strZeilesim, 1, InStr(strZeilesim, "(") - 1) & ".txt"
                        MyStreamWriter = New System.IO.StreamWriter(strPathSim & "\Read_" & strZeilesim, False, System.Text.Encoding.Default)
                    End If
                    ' Marker lines are not copied. Lines before the first function line are
                    ' dropped because no writer is open yet.
                    If Not MyStreamWriter Is Nothing And Not blnDirectoryCreated Then
                        MyStreamWriter.WriteLine(cZeile)
                    End If
                Next
                If Not MyStreamWriter Is Nothing Then
                    MyStreamWriter.Close()
                End If
                ' Clearing the writer keeps write-list lines away from the already closed read
                ' file until the first write function line opens a new one.
                MyStreamWriter = Nothing
                If Not blnBeispiel Then
                    formProgBar.PgbCreation.Value = 90
                End If
                'WRITE
                For Each cZeile As String In alSet_Auswertung
                    Dim blnDirectoryCreated As Boolean = False
                    ' The folder is derived the same way, but no directory is created here. The
                    ' write loop relies on the read loop having made the folder; both lists get a
                    ' CANdbName line for every active message.
                    If Not InStr(cZeile, "CANdbName:") = 0 Then
                        'Search the name
                        strCandb_Name = Mid(cZeile, InStr(cZeile, "CANdbName:") + 10).Replace("/", "\")
                        'Cut it down to remove path
                        Do While Not InStr(strCandb_Name, "\") = 0
                            strCandb_Name = Mid(strCandb_Name, InStr(strCandb_Name, "\") + 1)
                        Loop
                        'Remove the extension
                        strCandb_Name = Mid(strCandb_Name, 1, InStr(strCandb_Name, ".dbc", CompareMethod.Text) - 1)

                        strPathSim = strFilename & "\ADcandb_" & strCandb_Name
                        blnDirectoryCreated = True
                    End If
                    ' " = Write_" is 9 characters long, so "function CANMessage =
                    ' Write_ECU_Speed(Rpm)" gives Write_ECU_Speed.txt. The first " = " found is
                    ' the one after CANMessage.
                    If Not InStr(cZeile, "function ") = 0 Then
                        If Not MyStreamWriter Is Nothing Then
                            MyStreamWriter.Close()
                        End If
                        strZeilesim = Mid(cZeile, InStr(cZeile, " = ") + 9)
                        strZeilesim = Mid(strZeilesim, 1, InStr(strZeilesim, "(") - 1) & ".txt"
                        MyStreamWriter = New System.IO.StreamWriter(strPathSim & "\Write_" & strZeilesim, False, System.Text.Encoding.Default)
                    End If
                    If Not MyStreamWriter Is Nothing And Not blnDirectoryCreated Then
                        MyStreamWriter.WriteLine(cZeile)
                    End If
                Next
                If Not MyStreamWriter Is Nothing Then
                    MyStreamWriter.Close()
                End If
                If Not blnBeispiel Then
                    formProgBar.PgbCreation.Value = 100
                End If

            End If
        End If
        ' HEX_DEC_Update runs only when mnuHEX is checked.
        If mnuHEX.Checked Then HEX_DEC_Update()
        formProgBar.Dispose()
    End Sub

#End Region

End Class
