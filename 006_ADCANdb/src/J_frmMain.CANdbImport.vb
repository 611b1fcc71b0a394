' Builds and shows a CANdb tree held in DataTables linked by the relations CANdbToUnit,
' UnitToMessage and MessageToSignal. ladeCANdb reads a file through DateiLesen.Lese_CANDb, then
' walks units, messages and signals in nested order, adding or updating rows through AddMessage
' and AddSignal, which share the current message id in aktMessageindex. Afterwards the tree grid
' is reopened at the level remembered in CanDbId, UnitId and MessageId, and tSelection is rebuilt
' from the signals whose whole parent chain is active. Mouse and navigation handlers on dgCANdb
' keep those ids and the last hit test current, and the setup menu items load or save settings and
' show the setup file name in the window title.
Imports LorviVia

Partial Public Class J_frmMain
    Inherits J_Form

#Region "Definition von Variablen und Feldern"

    'Das Dataset für CANdb-Declarationfile Vektor

#End Region
#Region " Vom Windows Form Designer generierter Code "

#End Region

#Region "Hilfsfunktionen"
    ''' <summary>
    ''' Adds a message row, or updates the existing one with the same name under the current unit,
    ''' and leaves its id in aktMessageindex so that the following AddSignal calls attach to it.
    ''' </summary>
    Private Sub AddMessage(ByVal strMessageName As String, _
                           ByVal intDLC As Integer, _
                           ByVal strId As String, _
                           ByVal ID_Length As String, _
                           ByVal extendet As Boolean, _
                           Optional ByVal blnMessageAktiv As Boolean = False, _
                           Optional ByVal intMessageUnit As Integer = -1, _
                           Optional ByVal intMessageId As Integer = -1, _
                           Optional ByVal blnKonsistent As Boolean = False)
        Dim nRow() As DataRow
        Dim newRow As DataRow
        ' Single quotes in the name are doubled so the filter string stays valid; a name A'B
        ' becomes 'A''B' in the expression.
        nRow = tMessage.Select("MessageUnit = " & aktUnitindex.ToString & " AND MessageName = '" & Replace(strMessageName, "'", "''") & "'")
        ' With exactly one match only DLC, Id, ID_Length and the present flag are overwritten, so
        ' MessageAktiv, Konsistent and Extendet keep the values already in the row.
        If nRow.Length = 1 Then
            aktMessageindex = nRow(0)("MessageId")
            nRow(0)("DLC") = intDLC
            nRow(0)("Id") = strId
            nRow(0)("MessageVorhanden") = True
            nRow(0)("ID_Length") = ID_Length
        Else
            ' Several matches only raise the message box; control then goes on and a further row
            ' is still added.
            If nRow.Length > 1 Then
                MsgBox("The CANdb is corrupt.", , "Error")
            End If

            newRow = tMessage.NewRow
            ' With the default -1 no MessageId is written, so the value comes from the column
            ' setup of tMessage.
            If intMessageId <> -1 Then
                newRow("MessageId") = intMessageId
            End If

            ' An explicit unit id wins; otherwise the row goes under aktUnitindex, the same unit
            ' the lookup above searched.
            If intMessageUnit <> -1 Then
                newRow("MessageUnit") = intMessageUnit

            Else
                newRow("MessageUnit") = aktUnitindex

            End If

            newRow("Messagename") = strMessageName
            newRow("MessageAktiv") = blnMessageAktiv
            newRow("DLC") = intDLC
            newRow("Id") = strId
            newRow("Konsistent") = blnKonsistent
            newRow("MessageVorhanden") = True
            newRow("ID_Length") = ID_Length
            newRow("Extendet") = extendet
            tMessage.Rows.Add(newRow)
            ' MessageId is read back after Rows.Add, so aktMessageindex holds the id the table
            ' actually assigned.
            aktMessageindex = newRow("MessageId")
        End If
    End Sub

    ''' <summary>
    ''' Adds or updates a signal under the given message, or under aktMessageindex when
    ''' intSignalMessage is -1, so a call without it must come after the matching AddMessage.
    ''' </summary>
    Private Sub AddSignal(ByVal strSignalName As String, _
                           ByVal intStartBit As Integer, _
                           ByVal intLaenge As Integer, _
                           ByVal blninternFormat As Boolean, _
                           ByVal intTyp As Integer, _
                           ByVal dblFaktor As Double, _
                           ByVal dblOffset As Double, _
                           ByVal strEinheit As String, _
                           ByVal blnModeanhaengig As Boolean, _
                           ByVal intMode As Integer, _
                           Optional ByVal blnSignalAktiv As Boolean = False, _
                           Optional ByVal intSignalMessage As Integer = -1, _
                           Optional ByVal intSignalId As Integer = -1, _
                           Optional ByVal blnFloat As Boolean = False)

        Dim nRow() As DataRow
        Dim newRow As DataRow
        If Not intSignalMessage = -1 Then
            nRow = tSignal.Select("SignalMessage = " & intSignalMessage.ToString & " AND SignalName = '" & Replace(strSignalName, "'", "''") & "'")
        Else
            nRow = tSignal.Select("SignalMessage = " & aktMessageindex.ToString & " AND SignalName = '" & Replace(strSignalName, "'", "''") & "'")
        End If
        ' Duplicates only raise the message; with more than one match the Else branch below adds
        ' yet another row.
        If nRow.Length > 1 Then
            MsgBox("The CANdb is corrupt.", , "Error")
        End If
        If nRow.Length = 1 Then

            nRow(0)("StartBit") = intStartBit
            nRow(0)("Length") = intLaenge
            ' A true flag is stored as "Motorola" and false as "Intel"; the raw flag goes into
            ' internFormat as well.
            If blninternFormat = True Then
                nRow(0)("Format") = "Motorola"
            Else
                nRow(0)("Format") = "Intel"
            End If

            nRow(0)("internFormat") = blninternFormat
            ' intTyp indexes strDBCsignaltypes, so it must lie inside that array's bounds; the
            ' index itself is kept in internTyp.
            nRow(0)("Typ") = strDBCsignaltypes(intTyp)
            nRow(0)("internTyp") = intTyp
            nRow(0)("Multiplier") = dblFaktor
            nRow(0)("Offset") = dblOffset
            ' A Nothing unit string is stored as an empty string.
            If strEinheit Is Nothing Then
                nRow(0)("Physical unit") = ""
            Else
                nRow(0)("Physical unit") = strEinheit
            End If

            ' On update SignalAktiv, Float and the copied names stay as they were, so a selection
            ' made before a reload survives it.
            nRow(0)("ModeAnhaengig") = blnModeanhaengig
            nRow(0)("Mode") = intMode
            nRow(0)("SignalVorhanden") = True

        Else
            newRow = tSignal.NewRow
            If intSignalId <> -1 Then newRow("SignalId") = intSignalId
            If intSignalMessage <> -1 Then
                newRow("SignalMessage") = intSignalMessage
            Else
                newRow("SignalMessage") = aktMessageindex
            End If
            newRow("Signalname") = strSignalName
            newRow("SignalAktiv") = blnSignalAktiv
            newRow("StartBit") = intStartBit
            newRow("Length") = intLaenge
            If blninternFormat = True Then
                newRow("Format") = "Motorola"
            Else
                newRow("Format") = "Intel"
            End If

            newRow("internFormat") = blninternFormat
            newRow("Typ") = strDBCsignaltypes(intTyp)
            newRow("internTyp") = intTyp
            newRow("Multiplier") = dblFaktor
            newRow("Offset") = dblOffset

            If strEinheit Is Nothing Then
                newRow("Physical unit") = ""
            Else
                newRow("Physical unit") = strEinheit
            End If

            newRow("ModeAnhaengig") = blnModeanhaengig
            newRow("Mode") = intMode

            ' The message, unit and CANdb names are copied down from the parent chain, which
            ' requires that SignalMessage points to an existing message whose unit and CANdb rows
            ' exist; GetParentRow returns Nothing otherwise and the indexing fails.
            newRow("Message") = newRow.GetParentRow("MessageToSignal")("MessageName")

            newRow("Unit") = newRow.GetParentRow("MessageToSignal").GetParentRow("UnitToMessage")("Unitname")
            newRow("CANdb") = newRow.GetParentRow("MessageToSignal").GetParentRow("UnitToMessage").GetParentRow("CANdbToUnit")("CANdbName")
            newRow("Float") = blnFloat
            newRow("SignalVorhanden") = True

            tSignal.Rows.Add(newRow)
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds tSelection from scratch with a copy of each signal that is active and whose
    ''' message, unit and CANdb are all active too.
    ''' </summary>
    Private Sub UpdateSelection()
        Dim myRow As DataRow
        Dim myNewSelRow As DataRow
        Dim blnSelected As Boolean
        ' Layout is suspended while the table is cleared and refilled, and resumed once the loop
        ' is done.
        dgSelection.SuspendLayout()
        If tSelection.Rows.Count > 0 Then tSelection.Rows.Clear()
        For Each myRow In tSignal.Rows()
            If myRow("SignalAktiv") Then

                If myRow.GetParentRow("MessageToSignal")("MessageAktiv") Then

                    If myRow.GetParentRow("MessageToSignal").GetParentRow("UnitToMessage")("UnitAktiv") Then

                        blnSelected = myRow.GetParentRow("MessageToSignal").GetParentRow("UnitToMessage").GetParentRow("CANdbToUnit")("CANdbAktiv")

                        If blnSelected = True Then

                            myNewSelRow = tSelection.NewRow

                            myNewSelRow("SignalId") = myRow("SignalId")
                            myNewSelRow("Signalname") = myRow("Signalname")
                            myNewSelRow("SignalAktiv") = myRow("SignalAktiv")
                            myNewSelRow("StartBit") = myRow("StartBit")
                            myNewSelRow("Length") = myRow("Length")
                            myNewSelRow("Format") = myRow("Format")
                            myNewSelRow("internFormat") = myRow("internFormat")
                            myNewSelRow("Typ") = myRow("Typ")
                            myNewSelRow("internTyp") = myRow("internTyp")
                            myNewSelRow("Multiplier") = myRow("Multiplier")
                            myNewSelRow("Offset") = myRow("Offset")
                            myNewSelRow("Physical unit") = myRow("Physical unit")
                            myNewSelRow("ModeAnhaengig") = myRow("ModeAnhaengig")
                            myNewSelRow("Mode") = myRow("Mode")
                            myNewSelRow("SignalVorhanden") = myRow("SignalVorhanden")
                            myNewSelRow("Message") = myRow("Message")
                            myNewSelRow("Unit") = myRow("Unit")
                            myNewSelRow("CANdb") = myRow("CANdb")
                            myNewSelRow("Float") = myRow("Float")
                            tSelection.Rows.Add(myNewSelRow)
                        End If
                    End If
                End If
            End If
        Next
        dgSelection.ResumeLayout()
        ' The create menu item is usable only while at least one signal is selected.
        If tSelection.Rows.Count = 0 Then mnuErstellen.Enabled = False Else mnuErstellen.Enabled = True

    End Sub

    ''' <summary>
    ''' Adds a typed DataColumn to tTable and, when visible, a matching column style to sStyle.
    ''' </summary>
    Private Sub AddColumn(ByVal tTable As DataTable, _
                          ByVal sStyle As System.Windows.Forms.DataGridTableStyle, _
                          ByVal strColName As String, _
                          ByVal blnRelation As Boolean, _
                          ByVal enumSpaltentyp As Spaltentyp, _
                          ByVal blnVisible As Boolean, _
                          ByVal intBreite As Integer, _
                          ByVal strHeadertext As String)
        Dim tcol As DataColumn = Nothing

        Select Case enumSpaltentyp
            Case Spaltentyp._String
                tcol = New DataColumn(strColName)
                tcol.ReadOnly = False
            Case Spaltentyp._boolean
                tcol = New DataColumn(strColName, GetType(Boolean))
                tcol.ReadOnly = False
                tcol.DefaultValue = False
            Case Spaltentyp._Integer
                tcol = New DataColumn(strColName, GetType(Int32))
                tcol.ReadOnly = False
            Case Spaltentyp._Single
                tcol = New DataColumn(strColName, GetType(System.Single))
                tcol.ReadOnly = False

        End Select

        ' An integer column flagged as relation becomes an auto-incrementing unique key, so new
        ' rows get ids without the caller setting them.
        If blnRelation And enumSpaltentyp = Spaltentyp._Integer Then
            tcol.AutoIncrement = True
            tcol.Unique = True
        End If

        tTable.Columns.Add(tcol)

        ' Invisible columns exist in the table only; no grid style is made for them.
        If blnVisible = False Then
        Else
            Select Case enumSpaltentyp
                Case Spaltentyp._boolean
                    ' Only a column with header "Float" and width 50 gets the plain
                    ' DataGridBoolColumn; every other boolean column gets
                    ' DataGridBoolColumnInherit.
                    If Not (strHeadertext = "Float" And intBreite = 50) Then
                        Dim tF_Col As New DataGridBoolColumnInherit

                        tF_Col.MappingName = strColName
                        ' Any column name containing "Aktiv" is headed "Selected" whatever header
                        ' text was passed.
                        If Not InStr(strColName, "Aktiv") = 0 Then tF_Col.HeaderText = "Selected" Else tF_Col.HeaderText = strHeadertext
                        tF_Col.Width = intBreite
                        tF_Col.AllowNull = False
                        tF_Col.ReadOnly = False
                        sStyle.GridColumnStyles.Add(tF_Col)
                    Else
                        Dim tD_Col As New DataGridBoolColumn


                        tD_Col.MappingName = strColName
                        If Not InStr(strColName, "Aktiv") = 0 Then tD_Col.HeaderText = "Selected" Else tD_Col.HeaderText = strHeadertext
                        tD_Col.Width = intBreite
                        tD_Col.AllowNull = False
                        tD_Col.ReadOnly = False
                        sStyle.GridColumnStyles.Add(tD_Col)
                    End If
                Case Spaltentyp._Integer
                    Dim tT_Col As New DataGridTextBoxColumn
                    tT_Col.MappingName = strColName
                    tT_Col.HeaderText = strColName
                    tT_Col.Width = intBreite
                    ' Text columns are read-only in the grid; the header set from the column name
                    ' is replaced by strHeadertext two lines below.
                    tT_Col.ReadOnly = True
                    tT_Col.HeaderText = strHeadertext
                    sStyle.GridColumnStyles.Add(tT_Col)
                Case Spaltentyp._Single
                    Dim tT_Col As New DataGridTextBoxColumn
                    tT_Col.MappingName = strColName
                    tT_Col.HeaderText = strColName
                    tT_Col.Width = intBreite
                    tT_Col.ReadOnly = True
                    tT_Col.HeaderText = strHeadertext
                    sStyle.GridColumnStyles.Add(tT_Col)
                Case Spaltentyp._String
                    Dim mCol As New DataGridTextBoxColumn
                    mCol.MappingName = strColName
                    mCol.HeaderText = strColName
                    mCol.Width = intBreite
                    mCol.ReadOnly = True
                    mCol.HeaderText = strHeadertext
                    sStyle.GridColumnStyles.Add(mCol)
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Indent helpers: inc appends one tab, dec drops the first character.
    ''' </summary>
    Private Sub incEinzug()
        strEinzug = strEinzug & vbTab
    End Sub

    Private Sub decEinzug()
        ' On an empty string Mid with start 2 returns an empty string, so decreasing never fails
        ' when there is no indent left.
        strEinzug = Mid(strEinzug, 2)
    End Sub

    Private Sub incInitEinzug()
        strInitEinzug = strInitEinzug & vbTab

    End Sub

    Private Sub decInitEinzug()
        strInitEinzug = Mid(strInitEinzug, 2)
    End Sub
#End Region

#Region "Importfunktionnen"
    ''' <summary>
    ''' Imports one CANdb file into the tables and returns True; it returns False when the file
    ''' dialog is cancelled or when a file that does not exist was chosen in the dialog.
    ''' </summary>
    Public Function ladeCANdb(ByVal showdialog As Boolean, Optional ByVal strfile As String = "", Optional ByVal blnLinking As Boolean = False) As Boolean
        Dim mst As Integer = 1
        Dim UnitZahler As Long
        Dim MsgZahler As Long
        Dim SignalZahler As Long
        Dim Dateieinlesen As New Quellfile
        Dim mUnit As New QuellUnit
        Dim mMsg As QuellMessage
        Dim msig As QuellSignal
        Dim lngAnzUnit As Long
        Dim lngAnzMsg As Long
        Dim lngAnzSignal As Long
        Dim intError As Integer = 0
        Dim blnId As Boolean
        Dim strIdLength As String

        If showdialog Then
            If OpenFileDialog.ShowDialog = DialogResult.OK Then
                strfile = OpenFileDialog.FileName
                J_lblCANdbPfadMerker.Text = strfile
            Else
                Exit Function
            End If
        End If

        ' The target file structure is emptied before the new file is read.
        myZielFile.strFileName = ""
        myZielFile.arlUnit.Clear()

        If Not System.IO.File.Exists(strfile) Then
            If showdialog Then
                MsgBox("The file " & strfile & " does not exist. The process will be stopped.", , "Dateifehler")
                Exit Function
            End If
        End If
        ' Only the first entry of Candbfiles is imported, with the CANdb row added first so that
        ' units, messages and signals can hang below it.
        mst = DateiLesen.Lese_CANDb(strfile, Candbfiles)
        AddCANdb(Candbfiles(0).strFileName, -1, blnLinking, False)
        For UnitZahler = 0 To Candbfiles(0).arlUnit.Count - 1
            AddUnit(Candbfiles(0).arlUnit(UnitZahler).BusUnitName, False, -1, -1)
            For MsgZahler = 0 To Candbfiles(0).arlUnit(UnitZahler).arlMessage.Count - 1
                mMsg = Candbfiles(0).arlUnit(UnitZahler).arlMessage(MsgZahler)

                ' The top bit of the id marks a 29 bit id; &H80000123 gives "29 bit" and Extendet
                ' True, while &H123 gives "11 bit" and False.
                If (mMsg.strId And &H80000000L) = &H80000000L Then
                    strIdLength = "29 bit"
                    blnId = True
                Else
                    strIdLength = "11 bit"
                    blnId = False
                End If

                ' The message is filed under the current aktUnitindex, and the AddSignal calls in
                ' the inner loop rely on the aktMessageindex this call sets.
                AddMessage(mMsg.MsgName, mMsg.DataLengthCode, mMsg.VectorId, strIdLength, blnId)

                For SignalZahler = 0 To Candbfiles(0).arlUnit(UnitZahler).arlMessage(MsgZahler).arlSignals.Count - 1
                    msig = Candbfiles(0).arlUnit(UnitZahler).arlMessage(MsgZahler).arlSignals(SignalZahler)

                    AddSignal(msig.SigName, msig.SBit, msig.bits, msig.Motorola = 0, msig.DataType, msig.Factor, msig.Offset, msig.Unitstr, msig.ModeDependent <> 0, msig.ModeValue)
                Next
            Next

        Next
        ' The grid view is restored before the selection table is rebuilt from the freshly loaded
        ' rows.
        AnsichtRekonstruieren()
        UpdateSelection()
        Return True
    End Function

    ''' <summary>
    ''' The grid goes back three levels to reach the top, CANdb, from the deepest level, Signal. It
    ''' then reopens the remembered CANdb by its row position in the whole table, and unit and
    ''' message by their row position in the view opened before. An id of -1 leaves that level
    ''' closed.
    ''' </summary>
    Private Sub AnsichtRekonstruieren()
        Dim myRow As DataRow
        Dim myView As DataRowView
        ' The flag makes DataGrid_Navigate exit at once, so these programmatic moves do not
        ' overwrite CanDbId, UnitId and MessageId.
        blnHandNavigation = True
        dgCANdb.NavigateBack()
        dgCANdb.NavigateBack()
        dgCANdb.NavigateBack()
        Dim intzaehler As Integer = 0

        If Not CanDbId = -1 Then
            For Each myRow In tCANdb.Rows
                If CInt(myRow("CANdbId")) = CanDbId Then
                    dgCANdb.NavigateTo(intzaehler, "CANdbToUnit")
                End If
                intzaehler += 1
            Next
        End If

        intzaehler = 0
        If Not UnitId = -1 Then
            ' The list is the one bound to the grid's current DataMember, so after the step above
            ' it holds only the units of the opened CANdb, and the position counted here matches
            ' the row number NavigateTo expects.
            For Each myView In CType(BindingContext(dgCANdb.DataSource, dgCANdb.DataMember), CurrencyManager).List
                If CInt(myView("UnitId")) = UnitId Then
                    dgCANdb.NavigateTo(intzaehler, "UnitToMessage")
                End If
                intzaehler += 1
            Next
        End If

        intzaehler = 0
        If Not MessageId = -1 Then
            For Each myView In CType(BindingContext(dgCANdb.DataSource, dgCANdb.DataMember), CurrencyManager).List
                If CInt(myView("MessageId")) = MessageId Then
                    dgCANdb.NavigateTo(intzaehler, "MessageToSignal")
                End If
                intzaehler += 1
            Next
        End If
        blnHandNavigation = False
    End Sub


#End Region
#Region "Events"

    ''' <summary>
    ''' Remembers which row was opened at each level, taking the row from the hit test of the last
    ''' mouse press.
    ''' </summary>
    Private Sub DataGrid_Navigate(ByVal sender As System.Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles dgCANdb.Navigate

        If blnHandNavigation Then Exit Sub

        ' Going forward, DataMember already names the child level, so the clicked row is looked up
        ' in the parent level; CanDbId uses the position in the whole tCANdb table.
        If ne.Forward Then
            If dgCANdb.DataMember = "CANdb.CANdbToUnit" Then
                CanDbId = tCANdb.Rows(myHitTest.Row).Item("CANdbId")
                intUnitreihe = myHitTest.Row
            End If
            If dgCANdb.DataMember = "CANdb.CANdbToUnit.UnitToMessage" Then
                UnitId = CType(BindingContext(dgCANdb.DataSource, "CANdb.CANdbToUnit"), CurrencyManager).List(myHitTest.Row).Item("UnitId")
                intMessagereihe = myHitTest.Row
            End If
            If dgCANdb.DataMember = "CANdb.CANdbToUnit.UnitToMessage.MessageToSignal" Then
                MessageId = CType(BindingContext(dgCANdb.DataSource, "CANdb.CANdbToUnit.UnitToMessage"), CurrencyManager).List(myHitTest.Row).Item("MessageId")
                intSignalreihe = myHitTest.Row
            End If
        Else
            If dgCANdb.DataMember = "CANdb" Then CanDbId = -1
            If dgCANdb.DataMember = "CANdb.CANdbToUnit" Then UnitId = -1
            If dgCANdb.DataMember = "CANdb.CANdbToUnit.UnitToMessage" Then MessageId = -1
        End If


    End Sub

    ''' <summary>
    ''' Stores the hit test that DataGrid_Navigate later reads.
    ''' </summary>
    Private Sub DataGrid_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgCANdb.MouseDown
        Dim strTest As String
        myHitTest = dgCANdb.HitTest(e.X, e.Y)
        ' A press in column 0 or 9 marks that the selection must be updated, and marks a row
        ' change when the row differs from the last one pressed there.
        If myHitTest.Column = 0 Or myHitTest.Column = 9 Then
            blnUpdateSelectionmerker = True

            If Not intOldRow = myHitTest.Row Then blnRowChangednmerker = True
            intOldRow = myHitTest.Row

        End If

        ' Reading the first cell of the hit row works only on a real row; if it throws, an Up key
        ' press is sent instead.
        Try
            strTest = DirectCast(sender, datagrid_custom).Item(myHitTest.Row, 0)
        Catch
            SendKeys.Send("{UP}")
        End Try

    End Sub


    ''' <summary>
    ''' With "Simulink" chosen, every signal takes over its message's MessageAktiv on each click, so
    ''' selection there works per message.
    ''' </summary>
    Private Sub DataGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgCANdb.Click

        If main.frmAlreVia.jcmbAlreViaSystem.Text = "Simulink" Then
            Dim myMessageRow As DataRow
            Dim childRowsArray() As DataRow
            Dim childRow As DataRow
            Dim i As Integer
            For Each myMessageRow In myDataSet.Tables("Message").Rows
                childRowsArray = myMessageRow.GetChildRows("MessageToSignal")
                For i = 0 To childRowsArray.Length - 1
                    childRow = childRowsArray(i)
                    childRow("SignalAktiv") = myMessageRow("MessageAktiv")
                Next i
            Next
        End If


    End Sub

    ''' <summary>
    ''' The cell read uses myHitTest, which is set by the dgCANdb mouse handler.
    ''' </summary>
    Private Sub dgSelection_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgSelection.MouseDown

        Dim strTest As String
        Try
            strTest = DirectCast(sender, datagrid_custom).Item(myHitTest.Row, 0)
        Catch
            SendKeys.Send("{UP}")
        End Try

        ' Row 1 is selected and then unselected; any error from that is ignored.
        Try
            DirectCast(sender, datagrid_custom).Select(1)
            DirectCast(sender, datagrid_custom).UnSelect(1)
        Catch

        End Try


    End Sub

#End Region

    ''' <summary>
    ''' After loading settings the ids come from the labels, so their text must convert to integers.
    ''' </summary>
    Private Sub mnuSetupLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetupLaden.Click
        If Setup.LadeEinstellungen("", True) Then
            ' As at start (J_frmMain_Load), the grid opens the level that was open when it was saved.
            CanDbId = CanDbIdLabel.Text
            UnitId = J_lblUnitID.Text
            MessageId = J_lblMessageID.Text
            AnsichtRekonstruieren()
        End If
        J_lblSetupPfadMerker.Text = Setup.Dateiname
        ' The previous setup suffix is removed before the new one is appended, so the title
        ' carries exactly one file name.
        Me.Text = Replace(Me.Text, strSetupDatei, "")
        strSetupDatei = "        Setupdatei: " & Setup.Dateiname
        Me.Text = Me.Text & strSetupDatei
    End Sub


    ''' <summary>
    ''' Saves the settings and shows the new file name in the title the same way as loading does.
    ''' </summary>
    Private Sub MnuSetupSpeichernAls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSetupSpeichernAls.Click
        Setup.SpeichereEinstellungen("", True)
        J_lblSetupPfadMerker.Text = Setup.Dateiname
        Me.Text = Replace(Me.Text, strSetupDatei, "")
        strSetupDatei = "        Setupdatei: " & Setup.Dateiname
        Me.Text = Me.Text & strSetupDatei
    End Sub


    Private Sub MnuCANdbLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCANdbLaden.Click

        ' The result of ladeCANdb is not checked, so HEX_DEC_Update also runs when the dialog was
        ' cancelled.
        ladeCANdb(True)
        If mnuHEX.Checked = True Then
            HEX_DEC_Update()
        End If

    End Sub

End Class
