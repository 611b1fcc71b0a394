' Runs the main form's bus monitor and its grouping actions. It can start and stop an online
' process on the AlreVia device, poll live values into the selection table, set signal flags in
' bulk across the CANdb → Unit → Message → Signal row hierarchy, and switch message IDs between
' hex and decimal display. mnuOnline_Click compiles a generated ADbasic source with an external
' compiler, may boot the device, loads and starts the process, and then enables tmrOnline;
' tmrOnline_Tick reads two ID/value arrays from the device and writes matching values into the
' "Wert" column of tSelection. Whether the monitor is running is stored only in the title: both
' handlers test whether strOnline occurs in Me.Text. The bulk handler picks its scope from
' CanDbId, UnitId and MessageId and from the row indices intUnitreihe, intMessagereihe and
' intSignalreihe, then redraws through UpdateSelection and AnsichtRekonstruieren.
Option Strict Off

Imports System.ComponentModel
Imports System
Imports System.Data
Imports Microsoft.VisualBasic
Imports LorviVia
Imports System.Windows.Forms
Imports System.IO
Imports System.Math

Partial Public Class J_frmMain

    Inherits LorviVia.J_Form

    ''' <summary>
    ''' Toggles the bus monitor. If strOnline is absent from the title it runs the full start
    ''' sequence (compile, optional boot, connection probe, memory check, load, start). If strOnline
    ''' is present it only restores the title and menus and stops the timer; that stop branch makes
    ''' no AlreVia call. Every failed step shows a message and exits before the title or timer
    ''' change.
    ''' </summary>
    Private Sub mnuOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOnline.Click

        Dim strMessage As String = ""
        Dim Result As MsgBoxResult
        Dim strArgumente As String
        Dim myErr As FileInfo
        Dim myKompiliererDatei, myBtlDatei, myProcessDatei, myErrDatei, mySystem As String
        Dim myKompilierer As FileInfo
        Dim myBinDatei As FileInfo
        Dim myBtl As FileInfo
        Dim strProzessor As String

        ' Starting with an empty selection is refused, because the poll loop only fills values for
        ' rows in tSelection.
        If tSelection.Rows.Count <= 0 Then

            MsgBox("No signal is selected." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                   "The function will be stopped.", MsgBoxStyle.OkOnly, "Error")

            Exit Sub

        End If

        ' The online-mode dialog's permission checkbox must be ticked before anything is compiled
        ' or sent to the device.
        If Not frmOnlineModus.J_ChbOnlineZulassen.Checked Then

            MsgBox("The bus monitor is not activated." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                   "The function will be stopped.", MsgBoxStyle.OkOnly, "Error")

            Exit Sub

        End If

        ' The warning text depends on the AutoBoot option, since that option decides whether the
        ' device is booted further below.
        If frmOnlineModus.J_ChbAutoBoot_BM.Checked Then

            strMessage = "Starting the bus monitor will load an additional process " & _
                         "on the AlreVia system. This may violate your existing " & _
                         "application." & Chr(13) & Chr(10) & _
                         "Start the bus monitor anyway?"
        Else

            strMessage = "Starting the bus monitor will delete all process on " & _
                         "the AlreVia system." & Chr(13) & Chr(10) & _
                         "Start the bus monitor anyway?"

        End If

        ' The running state is derived from the title text rather than from a flag, so anything
        ' that edits Me.Text can change which branch runs.
        If InStr(Me.Text, strOnline) = 0 Then

            Result = MsgBox(strMessage, MsgBoxStyle.YesNo, "Warning")

            If Result = MsgBoxResult.Yes Then

                ' Replaces the first character of the processor combo text with "P". For example,
                ' an entry "x10" gives "P10". This string selects the process-file extension, the
                ' compiler executable and the compiler switch below.
                strProzessor = "P" & Mid(frmOnlineModus.J_CmbProzessor_BM.Text, 2)

                ' For "P9" the boot-loader file name carries an extra "S" after "alrevia"; every
                ' other processor uses the plain prefix.
                If strProzessor = "P9" Then

                    myBtlDatei = frmOnlineModus.J_drsBtlDirectory.pathname & "\alreviaS" & Mid(frmOnlineModus.J_CmbProzessor_BM.Text, 2) & ".btl"

                Else

                    myBtlDatei = frmOnlineModus.J_drsBtlDirectory.pathname & "\alrevia" & Mid(frmOnlineModus.J_CmbProzessor_BM.Text, 2) & ".btl"

                End If


                ' myProcessDatei stays empty unless the processor is P9 to P12. Each of those
                ' cases appends a letter plus the process number: P10 with process number 3 gives
                ' "Intern_msgadmin.TA3".
                myProcessDatei = ""

                myKompiliererDatei = frmOnlineModus.J_drsADBasicDirectory.pathname & "\ADbasicCompiler.exe"

                myKompilierer = New FileInfo(myKompiliererDatei)

                If strProzessor = "P9" Then

                    myProcessDatei = Application.StartupPath & "\Intern_msgadmin.T9" & frmOnlineModus.J_nmbProzessnummer.IntegerWert.ToString

                End If

                If strProzessor = "P10" Then

                    myProcessDatei = Application.StartupPath & "\Intern_msgadmin.TA" & frmOnlineModus.J_nmbProzessnummer.IntegerWert.ToString

                End If

                If strProzessor = "P11" Then

                    myProcessDatei = Application.StartupPath & "\Intern_msgadmin.TB" & frmOnlineModus.J_nmbProzessnummer.IntegerWert.ToString

                End If

                If strProzessor = "P12" Then

                    myProcessDatei = Application.StartupPath & "\Intern_msgadmin.TC" & frmOnlineModus.J_nmbProzessnummer.IntegerWert.ToString

                    ' P12 switches to a different compiler executable and replaces the FileInfo
                    ' built above, so the existence check below tests that one.
                    myKompiliererDatei = frmOnlineModus.J_drsADBasicDirectory.pathname & "\ADbasic_C.exe"

                    myKompilierer = New FileInfo(myKompiliererDatei)

                End If

                myErrDatei = Application.StartupPath & "\Intern_msgadmin.ERR"

                ' Stale binary and error files are deleted first, because the appearance of either
                ' file is the only signal that this compiler run has finished.
                myBinDatei = New FileInfo(myProcessDatei)

                If myBinDatei.Exists Then
                    myBinDatei.Delete()
                End If

                myErr = New FileInfo(myErrDatei)

                If myErr.Exists Then
                    myErr.Delete()
                End If

                ' Generates the Intern.INC source into the start-up folder; it must be written
                ' before the compiler is launched.
                frmMain.Quellcode_erstellen(Application.StartupPath & "\Intern.INC", True, False)

                If myKompilierer.Exists = True Then

                    ' /SL is the default system switch. It is overridden only when the system
                    ' combo's SelectedItem equals one of the four captions exactly.
                    mySystem = " /SL "

                    If frmOnlineModus.J_CmbAlreViaSystem_BM.SelectedItem = "AlreViaGold" Then
                        mySystem = " /SG "
                    End If
                    If frmOnlineModus.J_CmbAlreViaSystem_BM.SelectedItem = "AlreViaGold II" Then
                        mySystem = " /SGII "
                    End If
                    If frmOnlineModus.J_CmbAlreViaSystem_BM.SelectedItem = "AlreViaPro" Then
                        mySystem = " /SP "
                    End If
                    If frmOnlineModus.J_CmbAlreViaSystem_BM.SelectedItem = "AlreViaPro II" Then
                        mySystem = " /SPII "
                    End If

                    ' The processor switch is "/" plus strProzessor (for example "/P10"). The
                    ' source path is wrapped in quotes so that a start-up folder containing spaces
                    ' is passed as one argument.
                    strArgumente = "/M /LG /" & strProzessor & mySystem & """" & Application.StartupPath & _
                          "\Intern_msgadmin.BAS"" /ET /O1 /PN1 /PH /PD3000 /V1"

                    ' Process.Start returns without waiting for the compiler, so completion is
                    ' detected by the file poll below.
                    Process.Start(myKompiliererDatei, strArgumente)

                Else

                    MsgBox("The ADbasic compiler could not be found. The bus monitor will not be activated.", MsgBoxStyle.OkOnly, "Error")

                    Exit Sub

                End If

                ' FileInfo caches its Exists state, so Refresh is needed before every check or the
                ' loop would keep seeing the state from before the compiler started.
                myBinDatei.Refresh()
                myErr.Refresh()

                ' Spins on the UI thread until the compiler writes either the binary or the .ERR
                ' file. There is no timeout, so the loop ends only when one of the two files
                ' exists.
                While Not myBinDatei.Exists And Not myErr.Exists

                    myBinDatei.Refresh()
                    myErr.Refresh()

                End While

                ' The error file wins even if a binary was also written.
                If myErr.Exists Then

                    MsgBox("The compilation of a binary file was not possible. The bus monitor will not be activated.", MsgBoxStyle.OkOnly, "Error")

                    Exit Sub

                End If

                ' The device combo text is parsed as hexadecimal: "150" becomes device number 336.
                AlreVia.DeviceNo = CShort("&H" & frmOnlineModus.J_CmbDevice_BM.Text)

                ' Booting happens only with AutoBoot ticked. Without it, the process is loaded
                ' into whatever is already running on the device.
                If frmOnlineModus.J_ChbAutoBoot_BM.Checked = True Then

                    myBtl = New FileInfo(myBtlDatei)

                    If myBtl.Exists Then

                        AlreVia.Boot(myBtlDatei, 0)

                    Else

                        MsgBox("The Btl file could not be found in the Btl directory. The bus monitor will not be activated.", MsgBoxStyle.OkOnly, "Error")

                        Exit Sub

                    End If

                End If

                ' The value read here is discarded; only Get_Last_Error afterwards decides whether
                ' the device answered.
                AlreVia.Get_Par(1)

                If AlreVia.Get_Last_Error <> 0 Then

                    MsgBox("The connection to the AlreVia system could not be established. The bus monitor will not be activated.", MsgBoxStyle.OkOnly, "Error")

                    ' A width of 0 hides the "Wert" column, so no stale live values stay visible
                    ' after a failed start.
                    SelectionTableStyle.GridColumnStyles("Wert").Width = 0

                    Exit Sub

                End If

                ' For P12 the free-memory check is skipped. Otherwise Free_Mem(1) is compared with
                ' the byte length of the compiled file.
                If Not strProzessor = "P12" Then

                    If AlreVia.Free_Mem(1) < myBinDatei.Length Then

                        MsgBox("There are to many signals for the memory of the AlreVia system. The bus monitor will not be activated.", MsgBoxStyle.OkOnly, "Error")

                        SelectionTableStyle.GridColumnStyles("Wert").Width = 0

                        Exit Sub

                    End If

                End If

                ' The same process number is used for loading, for starting and in the file
                ' extension chosen above, so all three stay consistent.
                AlreVia.Load_Process(myProcessDatei)

                AlreVia.Start_Process(CShort(frmOnlineModus.J_nmbProzessnummer.IntegerWert))

                If AlreVia.Get_Last_Error = 0 Then

                    ' Calls the selection-view handler only when its menu item is unchecked, so
                    ' the selection table is shown without being toggled off.
                    If Not Me.mnuAuswahl.Checked Then
                        Me.mnuAuswahl_Click(sender, e)
                    End If

                    ' Appending strOnline is what marks the running state. The menus that could
                    ' change the dataset or settings are disabled while the timer polls.
                    Me.Text &= strOnline

                    Me.mnuDatei.Enabled = False
                    Me.mnuAnsicht.Enabled = False
                    Me.mnuErstellen.Enabled = False
                    Me.mnuEinstellungen.Enabled = False
                    Me.mnuGruppe.Enabled = False
                    Me.mnuOnline.Text = "Stop bus monitor"

                    Me.tmrOnline.Enabled = True

                    SelectionTableStyle.GridColumnStyles("Wert").Width = 50

                Else

                    MsgBox("The connection to the AlreVia system could not be established.", MsgBoxStyle.OkOnly, "Error")

                    SelectionTableStyle.GridColumnStyles("Wert").Width = 0

                End If

            End If

        Else

            ' Cuts the title just before strOnline. A title "ABC" followed by strOnline becomes
            ' "ABC" again.
            Me.Text = Mid(Me.Text, 1, InStr(Me.Text, strOnline) - 1)

            Me.mnuDatei.Enabled = True
            Me.mnuAnsicht.Enabled = True
            Me.mnuErstellen.Enabled = True
            Me.mnuEinstellungen.Enabled = True
            Me.mnuGruppe.Enabled = True
            Me.mnuOnline.Text = "Start bus monitor"

            Me.tmrOnline.Enabled = False

            SelectionTableStyle.GridColumnStyles("Wert").Width = 0

        End If

    End Sub

    ''' <summary>
    ''' Polls the device. Data_Length first reports the size of the long-data array, and its error
    ''' state picks the interval: 30000 ms after an error and 1000 ms otherwise. Both arrays hold
    ''' consecutive pairs from index 1 on, with a signal ID at odd positions and its value at the
    ''' following position.
    ''' </summary>
    Private Sub tmrOnline_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOnline.Tick

        Dim mylength As Short

        Dim myLongData() As Int32
        Dim myFloatData() As Single
        Dim myFLLength As Int16
        Dim i, o As Int32
        Dim myrow As DataRow

        mylength = AlreVia.Data_Length(CShort(frmOnlineModus.J_nmbLongData.IntegerWert))

        If AlreVia.Get_Last_Error <> 0 Then

            Me.tmrOnline.Interval = 30000

            ' Only adjusts the title when the online marker is still present in it.
            If Not InStr(Me.Text, strOnline) = 0 Then

                Me.Text = Mid(Me.Text, 1, InStr(Me.Text, strOnline)) & strSetupDatei

            End If

        Else

            ' After a successful read, the marker and the setup-file name are re-appended if the
            ' title had lost strOnline.
            If InStr(Me.Text, strOnline) = 0 Then

                Me.Text &= strOnline & strSetupDatei

            End If

            Me.tmrOnline.Interval = 1000

            ' ReDim gives indices 0 to mylength. The device data is copied in starting at index 1,
            ' so index 0 stays unused.
            ReDim myLongData(mylength)

            myFLLength = AlreVia.Data_Length(CShort(frmOnlineModus.J_nmbFloatData.IntegerWert))

            ReDim myFloatData(myFLLength)

            ' A zero length skips the device read, and the pair loop below then runs no
            ' iterations.
            If mylength > 0 Then

                AlreVia.GetData_Integer(CShort(frmOnlineModus.J_nmbLongData.IntegerWert), 1, mylength, myLongData, 1)

            End If

            If myFLLength > 0 Then

                AlreVia.GetData_Float(CShort(frmOnlineModus.J_nmbFloatData.IntegerWert), 1, myFLLength, myFloatData, 1)

            End If

            ' For each selected row, each array is scanned for the first pair whose ID equals
            ' SignalID. For example, myLongData(1)=42 and myLongData(2)=17 set Wert to 17 on the
            ' row with SignalID 42.
            For Each myrow In tSelection.Rows

                For i = 1 To mylength Step 2

                    If myLongData(i) = CType(myrow("SignalID"), Integer) Then

                        ' Int32.MinValue is treated as "no value" and clears the cell instead of
                        ' showing the number.
                        If Not myLongData(i + 1) = -2147483648 Then

                            myrow("Wert") = myLongData(i + 1)

                        Else

                            myrow("Wert") = Nothing

                        End If

                        Exit For

                    End If

                Next i

                ' The float pass runs after the long pass, so a signal ID present in both arrays
                ' ends up showing its float value.
                For o = 1 To myFLLength Step 2

                    If myFloatData(o) = CType(myrow("SignalID"), Integer) Then

                        ' The float test uses ">", so any float at or below -2147483648 clears the
                        ' cell.
                        If myFloatData(o + 1) > -2147483648 Then

                            myrow("Wert") = myFloatData(o + 1)

                        Else

                            myrow("Wert") = Nothing

                        End If

                        Exit For

                    End If

                Next o

            Next

            ' Mono's DataGrid does not repaint when a row's value changes.
            dgSelection.Invalidate()

        End If

    End Sub
    ''' <summary>
    ''' One handler serves six menu items and recognises the clicked item only by its caption. A
    ''' caption that matches none of the strings leaves strSpalte empty and blnWert False. The scope
    ''' is every CANdb row when CanDbId is -1, else the CANdb row intUnitreihe when UnitId is -1,
    ''' else one unit when MessageId is -1, else one message; every signal in that scope is
    ''' rewritten.
    ''' </summary>
    Public Sub mnuAlleAktivieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAlleAktivieren.Click, _
                                                                                                          mnuAlleDeaktivieren.Click, _
                                                                                                          mnuAlleInteger.Click, _
                                                                                                          mnuEnabFloats_l1.Click, _
                                                                                                          mnuEnabFloats_decimal.Click, _
                                                                                                          mnuAlleFloat.Click

        Dim blnWert As Boolean
        Dim blnL1 As Boolean 'Variable um die Option "nur Floats zulassen wenn Multiplier <1" abzuhandeln
        Dim blnDec As Boolean 'Variable um die Option "nur Floats zulassen wenn decimalnumber" abzuhandeln

        Dim blnDesc As Boolean = False
        Dim strSpalte As String = ""
        Dim row As DataRow
        Dim rowUn As DataRow
        Dim rowMe As DataRow
        Dim rowSig As DataRow
        Dim myrowUn() As DataRow
        Dim myrowMe() As DataRow
        Dim myrowSig() As DataRow

        ' The select/deselect captions write "SignalAktiv"; the data-type captions write "Float".
        If CType(sender, System.Windows.Forms.MenuItem).Text = "Select all Signals" Then

            blnWert = True
            ' strSpalte is the signal column that gets written: SignalAktiv for selection, Float for the
            ' data type (True = Float, False = Long).
            strSpalte = "SignalAktiv"

        End If
        If CType(sender, System.Windows.Forms.MenuItem).Text = "Deselect all Signals" Then

            blnWert = False
            strSpalte = "SignalAktiv"

        End If
        If CType(sender, System.Windows.Forms.MenuItem).Text = "Set all data types Float" Then

            blnWert = True
            strSpalte = "Float"

        End If
        If CType(sender, System.Windows.Forms.MenuItem).Text = "Set all data types Long" Then

            blnWert = False
            strSpalte = "Float"

        End If
        ' The two filter captions always set True for matching signals and False for all others.
        If CType(sender, System.Windows.Forms.MenuItem).Text = "Enable Floats if Multiplier < 1" Then

            blnL1 = True
            blnWert = True
            strSpalte = "Float"

        End If
        If CType(sender, System.Windows.Forms.MenuItem).Text = "Enable Floats if decimal number" Then

            blnDec = True
            blnWert = True
            strSpalte = "Float"

        End If

        if CanDbId = -1 then

            for each row in myDataset.Tables("CANdb").Rows
                
                ' Parent Aktiv flags are written only for the select/deselect actions; the Float
                ' actions leave CANdbAktiv, UnitAktiv and MessageAktiv unchanged.
                if strSpalte = "SignalAktiv" then

                    row("CANdbAktiv") = blnWert

                end if

                myrowUn = row.GetChildRows("CANdbToUnit")

                for each rowUn in myrowUn

                    if strSpalte = "SignalAktiv" then

                        rowUn("UnitAktiv") = blnWert            

                    end if

                    myrowMe = rowUn.GetChildRows("UnitToMessage")

                    for each rowMe in myrowMe

                        if strSpalte = "SignalAktiv" then

                            rowMe("MessageAktiv") = blnWert 

                        end if

                        myrowSig = rowMe.GetChildRows("MessageToSignal")

                        for each rowSig in myrowSig

                            ' With the multiplier filter, a signal with Multiplier 0.1 gets Float
                            ' True and one with Multiplier 2 gets False. Every signal in scope is
                            ' therefore overwritten, not only the matching ones.
                            if blnL1 = true then

                                if rowSig("Multiplier") < 1 then

                                    rowSig(strSpalte) = blnWert

                                else

                                    rowSig(strSpalte) = false

                                end if

                            else

                                if blnDec = true then

                                    ' check_decimalnumber receives the Multiplier and Offset as
                                    ' strings, and its result decides between blnWert and False.
                                    blnDesc = check_decimalnumber(rowSig("Multiplier").tostring, rowSig("Offset").tostring)

                                    if blnDesc = true then

                                        rowSig(strSpalte) = blnWert

                                    else

                                        rowSig(strSpalte) = false

                                    end if

                                else

                                    rowSig(strSpalte) = blnWert

                                end if

                            end if

                        next

                    next 

                next

            next

        elseif UnitId = -1 then

            ' Unit scope covers every unit of CANdb row intUnitreihe, including the unit and
            ' message flags beneath it.
            myrowUn = myDataset.Tables("CANdb").Rows(intUnitreihe).GetChildRows("CANdbToUnit")

            for each rowUn in myrowUn

                if strSpalte = "SignalAktiv" then

                    rowUn("UnitAktiv") = blnWert

                end if

                myrowMe = rowUn.GetChildRows("UnitToMessage")

                for each rowMe in myrowMe

                    if strSpalte = "SignalAktiv" then

                        rowMe("MessageAktiv") = blnWert 

                    end if

                    myrowSig = rowMe.GetChildRows("MessageToSignal")

                    for each rowSig in myrowSig 

                        if blnL1 = true then

                            if rowSig("Multiplier") < 1 then

                                rowSig(strSpalte) = blnWert

                            else

                                rowSig(strSpalte) = false

                            end if

                        else

                            if blnDec = true then

                                blnDesc = check_decimalnumber(rowSig("Multiplier").tostring, rowSig("Offset").tostring)

                                if blnDesc = true then

                                    rowSig(strSpalte) = blnWert

                                else

                                    rowSig(strSpalte) = false

                                end if

                            else

                                rowSig(strSpalte) = blnWert

                            end if

                        end if

                    next

                next

            next

        elseif MessageId = -1 then

            myrowUn = myDataset.Tables("CANdb").Rows(intUnitreihe).GetChildRows("CANdbToUnit")

            ' In this narrower scope the parent unit flag is written only when selecting;
            ' deselecting leaves it unchanged.
            if blnWert = true and strSpalte = "SignalAktiv" then

                myrowUn(intMessagereihe)("UnitAktiv") = blnWert

            end if

            ' intMessagereihe indexes the unit array here, and the messages of that one unit are
            ' processed.
            myrowMe = myrowUn(intMessagereihe).GetChildRows("UnitToMessage")

            for each rowMe in myrowMe

                if strSpalte = "SignalAktiv" then

                    rowMe("MessageAktiv") = blnWert 

                end if

                myrowSig = rowMe.GetChildRows("MessageToSignal")

                for each rowSig in myrowSig 

                    if blnL1 = true then

                        if rowSig("Multiplier") < 1 then

                            rowSig(strSpalte) = blnWert

                        else

                            rowSig(strSpalte) = false

                        end if

                    else

                        if blnDec = true then

                            blnDesc = check_decimalnumber(rowSig("Multiplier").tostring, rowSig("Offset").tostring) 

                            if blnDesc = true then

                                rowSig(strSpalte) = blnWert

                            else

                                rowSig(strSpalte) = false

                            end if

                        else

                            rowSig(strSpalte) = blnWert

                        end if

                    end if

                next

            next

        else

            ' Narrowest scope: intMessagereihe picks the unit and intSignalreihe picks the message
            ' whose signals are rewritten.
            myrowUn = myDataset.Tables("CANdb").Rows(intUnitreihe).GetChildRows("CANdbToUnit")
            myrowMe = myrowUn(intMessagereihe).GetChildRows("UnitToMessage")

            ' All three ancestors are marked active only when selecting, so a selected signal is
            ' never left under an inactive parent.
            if blnWert = true and strSpalte = "SignalAktiv" then

                myDataset.Tables("CANdb").Rows(intUnitreihe)("CandbAktiv") = blnWert    
                myrowUn(intMessagereihe)("UnitAktiv") = blnWert
                myrowMe(intSignalreihe)("MessageAktiv") = blnWert

            end if

            myrowSig = myrowMe(intSignalreihe).GetChildRows("MessageToSignal")

            for each rowSig in myrowSig

                if blnL1 = true then

                    if rowSig("Multiplier") < 1 then

                        rowSig(strSpalte) = blnWert

                    else

                        rowSig(strSpalte) = false

                    end if

                else

                    if blnDec = true then

                        blnDesc = check_decimalnumber(rowSig("Multiplier").tostring, rowSig("Offset").tostring)

                        if blnDesc = true then

                            rowSig(strSpalte) = blnWert

                        else

                            rowSig(strSpalte) = false

                        end if

                    else

                        rowSig(strSpalte) = blnWert

                    end if

                end if

            Next

        end if

        ' Rebuilds the selection table and then the grid view, so both reflect the new flags.
        UpdateSelection()
        AnsichtRekonstruieren()

    End Sub

    ''' <summary>
    ''' If a selection update is pending, the grid is re-navigated back to the level it showed, with
    ''' blnHandNavigation set True for the duration. If the current cell is empty or cannot be read,
    ''' an Up key is sent to move off it.
    ''' </summary>
    Private Sub dgCANdb_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgCANdb.MouseLeave

        ' Nothing is done until a hit test has been recorded.
        If myHitTest Is Nothing = True Then

            Exit Sub

        End If

        If blnUpdateSelectionmerker Then

            blnUpdateSelectionmerker = False
            blnHandNavigation = True

            dgCANdb.NavigateBack()

            ' The deepest set ID decides the level: a message shows its signals at intSignalreihe,
            ' a unit shows its messages, and a CANdb row shows its units.
            If Not me.MessageId = -1 Then

                dgCANdb.NavigateTo(intSignalreihe, "MessageToSignal")

            Else
                If Not me.UnitId = -1 Then

                    dgCANdb.NavigateTo(intMessagereihe, "UnitToMessage")

                Else
                    If Not me.CanDbId = -1 Then

                        dgCANdb.NavigateTo(intUnitreihe, "CANdbToUnit")

                    End If
                End If
            End If

            UpdateSelection()


            blnHandNavigation = False
        End If

        ' An empty current cell and any exception while reading it are both handled by moving the
        ' cursor up one row.
        Try

            If CType(dgCANdb.Item(dgCANdb.CurrentCell.RowNumber, dgCANdb.CurrentCell.ColumnNumber), String) = "" Then

                SendKeys.Send("{UP}")

            End If

        Catch

            SendKeys.Send("{UP}")

        End Try

    End Sub

    ''' <summary>
    ''' Cancels loading into either path label when the label already holds text, so an existing
    ''' path is kept.
    ''' </summary>
    Private Sub J_lblSetupPfadMerker_VorLadeKomponente(ByVal sender As Object, ByVal Verwaltung As LorviVia.J_Verwaltung, ByVal e As CancelEventArgs) Handles J_lblSetupPfadMerker.VorLadeKomponente, J_lblCANdbPfadMerker.VorLadeKomponente

        If CType(sender, LorviVia.J_Label).Text <> "" Then

            e.Cancel = True

            Exit Sub

        End If

    End Sub

    Private Sub mnuAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbout.Click

        J_InfoBox.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' The early return matters because HEX_DEC_Update rewrites the stored IDs. A second run would
    ''' convert them again: ID 256 becomes "100", and then "100" read as decimal becomes "64".
    ''' </summary>
    Private Sub mnuHEX_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHEX.Click

        If mnuHex.Checked = True Then

            Exit Sub

        End If

        mnuHex.Checked = True
        mnuDec.Checked = False
        ' The menu item's ToString text is stored as the format marker.
        me.J_lblFormatmerker.Text = mnuHex.ToString

        HEX_DEC_Update()

    End Sub

    Private Sub mnuDEC_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDEC.Click

        If mnuDec.Checked = True Then

            Exit Sub

        End If

        mnuHex.Checked = False
        mnuDec.Checked = True
        me.J_lblFormatmerker.Text = mnuDec.ToString

        HEX_DEC_Update()

    End Sub

    ''' <summary>
    ''' Rewrites the ID column of tMessage in place. In hex mode each decimal value becomes a hex
    ''' string; otherwise each value is read as "&amp;H" plus its text, so "1A" becomes 26. Any
    ''' exception ends the conversion at the failing row: earlier rows stay converted and
    ''' AnsichtRekonstruieren is not called.
    ''' </summary>
    Private Sub HEX_DEC_Update()

        Dim row As DataRow
        Dim rowse As DataRow

        Try

            If mnuHEX.Checked = True Then

                For each row in tMessage.Rows

                    row("ID") = hex(CType(CStr(row("ID")), Integer))

                Next

            Else

                For Each rowse In tMessage.Rows

                    rowse("ID") = CType("&H" & CStr(rowse("ID")), Integer)

                Next

            End If

            AnsichtRekonstruieren()

        Catch ex As Exception
        End Try

    End Sub

    Private Sub mnuOnlinemodus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOnlinemodus.Click
        frmOnlineModus.ShowDialog()
    End Sub

    Private Sub mnuSetupSpeichern_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSetupSpeichern.Click
        ' Saves the settings to the path held in J_lblSetupPfadMerker.
        SpeichereEinstellungen(J_lblSetupPfadMerker.Text, False)
    End Sub

    ''' <summary>
    ''' Reads column 0 of the hit-test row. When the read throws, for example because the hit test
    ''' lies on no row, an Up key moves the cursor back onto a valid row.
    ''' </summary>
    Private Sub dgSelection_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSelection.CurrentCellChanged

        Dim strtext As String
        Try

            If myHitTest Is Nothing = True Then
            Else

                strtext = CType(CType(sender, datagrid_custom).Item(myHitTest.Row, 0), String)

            End If

        Catch
            SendKeys.Send("{UP}")

        End Try
    End Sub

    ''' <summary>
    ''' Same read as above but without the Nothing check, so a missing hit test also lands in the
    ''' Catch and sends Up.
    ''' </summary>
    Private Sub dgSelection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSelection.Click

        Dim strtext As String
        Try

            strtext = CType(CType(sender, datagrid_custom).Item(myHitTest.Row, 0), String)

        Catch
            SendKeys.Send("{UP}")

        End Try

    End Sub

End Class
