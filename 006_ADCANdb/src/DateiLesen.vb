''' <summary>
''' Loads a DBC text file into a tree of sending units, messages and signals. Lese_CANDb buffers
''' every line in arlBuffer and counts the usable BO_ lines. For each one, FuelleMessageFeld files a
''' message under its unit in Candbfiles(0), and FuelleSignalFeld adds the SG_ lines that follow it.
''' All reads go through Nutzdaten, which moves the shared cursor aktuellePosition, so Lese_CANDb
''' must set up the buffer and Candbfiles(0) first.
''' </summary>
Module DateiLesen

    ''' <summary>
    ''' After Lese_CANDb this holds a single Quellfile at index 0, and FuelleMessageFeld addresses
    ''' only that entry.
    ''' </summary>
    Public Candbfiles As New ArrayList

    Public aktuellePosition As Int64 = 0    ' zeigt auf die aktuelle Position im Buffer arlBuffer

    Public arlBuffer As New ArrayList

    Public strDBCsignaltypes(3) As String  'Type of DBC File signals with SIG_VALTYPE_

    Enum DBCsignaltypes
        DST_Signed = 0
        DST_Unsigned = 1
        DST_Float = 2
        DST_Double = 3
    End Enum

    ''' <summary>
    ''' Replaces any earlier load by clearing the buffer and Candbfiles. Each message line is read
    ''' first, and its signal lines are then consumed directly after it through aktuellePosition.
    ''' </summary>
    Public Function Lese_CANDb(ByVal filename As String, ByRef DatenStruktur As ArrayList) As Int64
        Dim lngNachricht As Int64
        Dim strTemp As String
        Dim mymessage As J_frmMain.QuellMessage
        Dim strBuffer As String
        Dim streamreaderDBCFile As New System.IO.StreamReader(filename, System.Text.Encoding.Default)
        Dim entryCandb As New J_frmMain.Quellfile
        Dim lngAnzahlNachrichten As Int64 ' Gesamtzahl der in der DBC beschriebene Botschaften

        aktuellePosition = 0  'Position zu Beginn der Datei reset
        '********************************************************************************************
        'Datei zeilenweise in Puffer einlesen
        '*********************************************************************************************
        arlBuffer.Clear()
        Candbfiles.Clear()
        Candbfiles.Add(entryCandb)
        While streamreaderDBCFile.Peek() > -1
            arlBuffer.Add(streamreaderDBCFile.ReadLine)
        End While
        streamreaderDBCFile.Close()
        Candbfiles(0).strFileName = filename
        Candbfiles(0).arlUnit = New ArrayList
        '********************************************************************************************
        'Sortierung der DB-Datei
        '*********************************************************************************************
        lngAnzahlNachrichten = GetNumberOfMessages()
        ' GetNumberOfMessages left the cursor where its scan stopped, so it is rewound before the
        ' parsing pass.
        aktuellePosition = 0
        For lngNachricht = 0 To lngAnzahlNachrichten - 1

            ' For "BO_ 100 Name: 8 Unit" this gives "100 Name: 8 Unit" and moves aktuellePosition
            ' to the next line.
            strTemp = ADCANdb.Nutzdaten("BO_ ", aktuellePosition, False)
            If Mid(strTemp, 1, 10) <> "3221225472" Then '3221225472 = &HC0000000 CRC checksumme

                mymessage = ADCANdb.FuelleMessageFeld(strTemp)


                ' Signal lines are read in single-line mode, and the loop ends when the current
                ' line yields an empty string, such as a blank line after the block.
                strBuffer = ADCANdb.Nutzdaten("SG_ ", aktuellePosition, True)
                While strBuffer <> ""
                    ADCANdb.FuelleSignalFeld(strBuffer, mymessage)
                    strBuffer = ADCANdb.Nutzdaten("SG_ ", aktuellePosition, True)
                End While
            Else
                ' GetNumberOfMessages does not count these lines either, so the counter is stepped
                ' back to keep the two totals equal.
                lngNachricht = lngNachricht - 1
            End If
        Next lngNachricht
    End Function

    ''' <summary>
    ''' Counting stops at the end of the buffer or at the first line where "BO_ " sits beyond column
    ''' 2, such as "CM_ BO_ 100 ...", because Nutzdaten returns an empty string there.
    ''' </summary>
    Private Function GetNumberOfMessages() As Int64
        'findet die anzahl der Messages in der Datei
        Dim Zeile As String
        Dim Zahl As Int64
        Zahl = 0
        Zeile = Nutzdaten("BO_ ", aktuellePosition, False)
        While (Zeile <> "")
            If Mid(Zeile, 1, 10) <> "3221225472" Then Zahl = Zahl + 1
            Zeile = Nutzdaten("BO_ ", aktuellePosition, False)
        End While
        Return Zahl
    End Function


    ''' <summary>
    ''' For "Sig : 0|8@1+ (1,0) [0|255] "V" Rx" this gives SBit 0, bits 8, Motorola 1, unsigned,
    ''' Factor 1, Offset 0, range 0 to 255 and Unitstr V.
    ''' </summary>
    Private Sub FuelleSignalFeld(ByVal Zeile As String, ByVal message As J_frmMain.QuellMessage)
        Dim mysignal As New J_frmMain.QuellSignal
        message.arlSignals.Add(mysignal)

        'Empfänger finden:
        mysignal.SigName = Mid(Zeile, 1, InStr(Zeile, " ") - 1)

        Zeile = Mid(Zeile, InStr(Zeile, ":") + 1)
        Zeile = Mid(Zeile, InStr(Zeile, " ") + 1) 'Leerschlag

        mysignal.SBit = Mid(Zeile, 1, InStr(Zeile, "|") - 1)
        Zeile = Mid(Zeile, InStr(Zeile, "|") + 1)

        mysignal.bits = Mid(Zeile, 1, InStr(Zeile, "@") - 1)
        Zeile = Mid(Zeile, InStr(Zeile, "@") + 1)

        mysignal.Motorola = Mid(Zeile, 1, 1)
        Zeile = Mid(Zeile, 2)

        Dim mysignedness As Boolean

        If Mid(Zeile, 1, 1) = "-" Then mysignedness = True
        If Mid(Zeile, 1, 1) = "+" Then mysignedness = False
        Zeile = Mid(Zeile, 2)

        'finden des Signal Types wenn das Signal den Typ in eine DBC Zeile "SIG_VALTYPE_" 
        'Die DBC Zeile "SIG_VALTYPE_" hat den folgende String-Format: 
        'SIG_VALTYPE_ <message_id> <signal_name> : <value_of_value_type> 

        Dim strSuchtext As String = "SIG_VALTYPE_ " & message.strId & " " & mysignal.SigName & " "

        Dim wert_type As String
        Dim StartLinie As Int64 = 1
        ' The local start index searches the buffer without moving aktuellePosition, which the
        ' signal loop still needs. The line "SIG_VALTYPE_ 100 Sig : 1;" returns "100 Sig : 1;",
        ' and the character two places after the colon, "1", is kept.
        wert_type = Nutzdaten(strSuchtext, StartLinie, False)
        If InStr(wert_type, ":") <> 0 Then wert_type = Mid(wert_type, InStr(wert_type, ":") + 2, 1)


        ' With no SIG_VALTYPE_ entry, the sign character chooses between signed and unsigned,
        ' while 1 and 2 select Float and Double regardless of sign.
        If wert_type = "" And mysignedness = True Then mysignal.DataType = DBCsignaltypes.DST_Signed
        If wert_type = "" And mysignedness = False Then mysignal.DataType = DBCsignaltypes.DST_Unsigned
        If wert_type = "1" Then mysignal.DataType = DBCsignaltypes.DST_Float
        If wert_type = "2" Then mysignal.DataType = DBCsignaltypes.DST_Double

        Zeile = Mid(Zeile, InStr(Zeile, "(") + 1)
        mysignal.Factor = dblParser(Mid(Zeile, 1, InStr(Zeile, ",") - 1))

        Zeile = Mid(Zeile, InStr(Zeile, ",") + 1)
        mysignal.Offset = dblParser(Mid(Zeile, 1, InStr(Zeile, ")") - 1))

        Zeile = Mid(Zeile, InStr(Zeile, "[") + 1)
        mysignal.SignalMinValue = dblParser(Mid(Zeile, 1, InStr(Zeile, "|") - 1))

        Zeile = Mid(Zeile, InStr(Zeile, "|") + 1)
        mysignal.SignalMaxValue = dblParser(Mid(Zeile, 1, InStr(Zeile, "]") - 1))

        Zeile = Mid(Zeile, InStr(Zeile, Chr(34)) + 1)
        mysignal.Unitstr = (Mid(Zeile, 1, InStr(Zeile, Chr(34)) - 1))
    End Sub

    ''' <summary>
    ''' Returns the list entry just added under the unit, and that entry receives the signals.
    ''' </summary>
    Private Function FuelleMessageFeld(ByVal Zeile As String) As J_frmMain.QuellMessage
        Dim mymessage As New J_frmMain.QuellMessage
        Dim newmessageflag As Boolean = True
        Dim mysgunit As J_frmMain.QuellUnit
        Dim myint As Int64

        FuelleMessageFeld = Nothing

        mymessage.strId = Mid(Zeile, 1, InStr(Zeile, " ") - 1)

        ' This relies on implicit conversion of the id text to Int64, so a non-numeric id raises
        ' an exception.
        myint = Mid(Zeile, 1, InStr(Zeile, " ") - 1)

        ' For example, 2147484672 (&H80000400) gives format 1 and, after masking, VectorId 1024.
        If (myint And &H80000000L) = &H80000000L Then
            mymessage.MessageFrameFormat = 1
        Else
            mymessage.MessageFrameFormat = 0
        End If

        myint = myint And &H7FFFFFFFL   '&H80000000L = &H80000000L hoechstwertiges bit abschneiden
        mymessage.VectorId = CInt(myint)

        Zeile = Mid(Zeile, InStr(Zeile, " ") + 1)

        mymessage.MsgName = Mid(Zeile, 1, InStr(Zeile, ":") - 1)

        Zeile = Mid(Zeile, InStr(Zeile, " ") + 1)

        mymessage.DataLengthCode = Mid(Zeile, 1, InStr(Zeile, " ") - 1)

        Zeile = Mid(Zeile, InStr(Zeile, " ") + 1)

        mymessage.Unit = Mid(Zeile, 1)  'Das letzte Element der Zeile bezeichnet die Nummer der BusUnit

        mymessage.arlSignals = New ArrayList

        'herausfinden ob die Botschaftszeile  schon mal benutzt wurde.
        'Bei Botschaften die von mehreren Units gesendet werden, wäre es nur Speicher verschwendung 
        'Es reichte einmal die Botschaft zufinden
        myint = 0
        If Candbfiles(0).arlUnit.Count > 0 Then
            While newmessageflag And Candbfiles(0).arlUnit.Count > myint
                If mymessage.Unit = CType(Candbfiles(0).arlUnit(myint), J_frmMain.QuellUnit).BusUnitName Then
                    CType(Candbfiles(0).arlUnit(myint), J_frmMain.QuellUnit).arlMessage.Add(mymessage)
                    FuelleMessageFeld = CType(Candbfiles(0).arlUnit(myint), J_frmMain.QuellUnit).arlMessage(CType(Candbfiles(0).arlUnit(myint), J_frmMain.QuellUnit).arlMessage.Count - 1)
                    newmessageflag = False
                End If
                myint = myint + 1
            End While
        End If

        ' When no unit matched, the loop has run through the whole list. myint then equals the old
        ' count, which is the index of the unit added next, or 0 for an empty list.
        If newmessageflag Then
            'wurde die Botschaft noch nicht benutzt oder keine Unit in der DB gefunden
            mysgunit = New J_frmMain.QuellUnit
            mysgunit.BusUnitName = mymessage.Unit
            mysgunit.arlMessage.Add(mymessage)
            Candbfiles(0).arlUnit.Add(mysgunit)
            FuelleMessageFeld = CType(Candbfiles(0).arlUnit(myint), J_frmMain.QuellUnit).arlMessage(CType(Candbfiles(0).arlUnit(myint), J_frmMain.QuellUnit).arlMessage.Count - 1)
        End If
        Return FuelleMessageFeld
    End Function

    ''' <summary>
    ''' Returns the trimmed text after the first space from column 2 on and leaves StartLinie on the
    ''' next line. Without singleline it skips non-matching lines, but returns empty at the end of
    ''' the buffer or when the match lies beyond column 2. With singleline only the current line is
    ''' used, whether it matched or not.
    ''' </summary>
    Private Function Nutzdaten(ByVal Bezeichnung As String, ByRef StartLinie As Int64, Optional ByVal singleline As Boolean = False) As String
        Dim intPosition As Int64
        Nutzdaten = ""
        intPosition = 0
        While ((arlBuffer.Count > StartLinie) And (intPosition = 0))
            intPosition = InStr(arlBuffer(StartLinie), Bezeichnung)
            If singleline Then Exit While
            If intPosition = 0 Then
                StartLinie = StartLinie + 1
            End If
            If (arlBuffer.Count <= StartLinie) Or (intPosition > 2) Then
                Exit Function
            End If
        End While
        If arlBuffer.Count <= StartLinie Then Exit Function
        ' Starting at column 2 skips a leading space, so " SG_ Sig ..." yields "Sig ...".
        intPosition = InStr(2, arlBuffer(StartLinie), " ")
        'positioniert hinter des letzten leerzeichens
        Nutzdaten = Mid(arlBuffer(StartLinie), intPosition + 1)
        'kick off lf/cr
        Nutzdaten = Nutzdaten.Trim()
        StartLinie = StartLinie + 1
    End Function

End Module
