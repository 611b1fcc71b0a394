' Builds the form's CANdb data model, shows it in two grids and stores it in the setup file. On
' load it creates four linked tables (CANdb → unit → message → signal) and a separate selection
' table, then binds them to the grids. After that it loads init.set from the startup folder when
' the file exists, and restores the dialog folders, the format menu and the current ids from label
' texts. Setup_VorSpeichere writes each table as numbered keys plus a row count. Setup_NachLade
' clears the tables and refills them from those keys, parents first, through the Add methods.
' AddCANdb and AddUnit either reuse a row matched by name and mark it present, or add a new row,
' and leave its id in aktCANdbindex or aktUnitindex.
Partial Public Class J_frmMain
    Inherits LorviVia.J_Form

    ''' <summary>
    ''' The order of steps matters. Columns are created first, then the tables join myDataSet, then
    ''' the relations are added, and only then are the grids bound. The setup file is read after all
    ''' of this, so loaded values land in tables and grids that already exist.
    ''' </summary>
    Private Sub J_frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        InitializeDataGrids()
        ' The current strSetupDatei is appended here and stripped again by the Replace further
        ' down, so the title ends with only one setup-file suffix.
        Me.Text = "ADcandb - CANdb configurator for AlreVia-Systems         " & Me.Text & strSetupDatei

        ' Add the primary key constraint
        Dim pkc(0) As DataColumn
        ' strAnfangspfad is the folder that holds init.set and the first dialog folder; the dialog
        ' folder is replaced later by the label value.
        strAnfangspfad = Application.StartupPath
        OpenFileDialog.Title = "Load CANdb"
        OpenFileDialog.Filter = "CANdb file (*.dbc)|*.dbc"
        OpenFileDialog.InitialDirectory = strAnfangspfad

        ' Indices 0 to 2 of the shared signal-type name array are filled here, before any CANdb
        ' file is read.
        DateiLesen.strDBCsignaltypes(0) = "DST_Signed"
        DateiLesen.strDBCsignaltypes(1) = "DST_Unsigned"
        DateiLesen.strDBCsignaltypes(2) = "DST_Float"

        myDataSet = New DataSet("myDataSet")
        mySelection = New DataSet("mySelection")

        AddColumn(tCANdb, CanDbTableStyle, "CANdbId", True, Konstanten.Spaltentyp._Integer, False, 50, "CANdbId")
        AddColumn(tCANdb, CanDbTableStyle, "CANdbAktiv", False, Konstanten.Spaltentyp._Boolean, True, 50, "CANdbAktiv")
        AddColumn(tCANdb, CanDbTableStyle, "Dummy", False, Konstanten.Spaltentyp._String, True, 0, "")
        AddColumn(tCANdb, CanDbTableStyle, "CANdbName", False, Konstanten.Spaltentyp._String, True, 500, "CANdb name")
        AddColumn(tCANdb, CanDbTableStyle, "CANdbVorhanden", False, Konstanten.Spaltentyp._Boolean, False, 50, "CANdbVorhanden")

        ' Making the name unique and the primary key means a CANdb name can exist only once. The
        ' Select by name in AddCANdb therefore finds zero or one row, and Rows.Add with a name
        ' already taken throws a ConstraintException.
        tCANdb.Columns("CANdbName").Unique = True
        pkc(0) = tCANdb.Columns("CANdbName")
        tCANdb.PrimaryKey = pkc

        ' UnitCANdb holds the CANdbId of the parent CANdb row; the CANdbToUnit relation below
        ' links these two columns.
        AddColumn(tUnit, UnitTableStyle, "UnitId", True, Konstanten.Spaltentyp._Integer, False, 50, "UnitId")
        AddColumn(tUnit, UnitTableStyle, "UnitCANdb", False, Konstanten.Spaltentyp._Integer, False, 50, "UnitCANdb")
        AddColumn(tUnit, UnitTableStyle, "UnitAktiv", False, Konstanten.Spaltentyp._Boolean, True, 50, "UnitAktiv")
        AddColumn(tUnit, UnitTableStyle, "Dummy", False, Konstanten.Spaltentyp._String, True, 0, "")

        AddColumn(tUnit, UnitTableStyle, "Unitname", False, Konstanten.Spaltentyp._String, True, 200, "Unit name")
        AddColumn(tUnit, UnitTableStyle, "UnitVorhanden", False, Konstanten.Spaltentyp._Boolean, False, 50, "UnitVorhanden")

        AddColumn(tMessage, MessageTableStyle, "MessageAktiv", False, Konstanten.Spaltentyp._Boolean, True, 50, "MessageAktiv")
        AddColumn(tMessage, MessageTableStyle, "MessageVorhanden", False, Konstanten.Spaltentyp._Boolean, False, 50, "MessageVorhanden")
        AddColumn(tMessage, MessageTableStyle, "Extendet", False, Konstanten.Spaltentyp._Boolean, False, 100, "Extendet")
        AddColumn(tMessage, MessageTableStyle, "Konsistent", False, Konstanten.Spaltentyp._Boolean, True, 60, "Consistent")
        AddColumn(tMessage, MessageTableStyle, "MessageId", True, Konstanten.Spaltentyp._Integer, False, 50, "MessageId")
        AddColumn(tMessage, MessageTableStyle, "MessageUnit", False, Konstanten.Spaltentyp._Integer, False, 50, "MessageUnit")

        AddColumn(tMessage, MessageTableStyle, "MessageName", False, Konstanten.Spaltentyp._String, True, 200, "Message name")
        AddColumn(tMessage, MessageTableStyle, "DLC", False, Konstanten.Spaltentyp._Integer, True, 50, "DLC")
        AddColumn(tMessage, MessageTableStyle, "ID", False, Konstanten.Spaltentyp._String, True, 50, "ID")
        AddColumn(tMessage, MessageTableStyle, "ID_Length", False, Konstanten.Spaltentyp._String, True, 100, "ID length")


        AddColumn(tSignal, SignalTableStyle, "SignalAktiv", False, Konstanten.Spaltentyp._Boolean, True, 50, "SignalAktiv")
        AddColumn(tSignal, SignalTableStyle, "SignalVorhanden", False, Konstanten.Spaltentyp._Boolean, False, 50, "SignalVorhanden")
        AddColumn(tSignal, SignalTableStyle, "internFormat", False, Konstanten.Spaltentyp._Boolean, False, 50, "internFormat")
        AddColumn(tSignal, SignalTableStyle, "Float", False, Konstanten.Spaltentyp._Boolean, True, 51, "Float")
        AddColumn(tSignal, SignalTableStyle, "ModeAnhaengig", False, Konstanten.Spaltentyp._Boolean, False, 50, "ModeAnhaengig")
        AddColumn(tSignal, SignalTableStyle, "SignalId", True, Konstanten.Spaltentyp._Integer, False, 50, "SignalId")
        AddColumn(tSignal, SignalTableStyle, "SignalMessage", False, Konstanten.Spaltentyp._Integer, False, 50, "SignalMessage")
        AddColumn(tSignal, SignalTableStyle, "SignalName", False, Konstanten.Spaltentyp._String, True, 200, "Signal name")
        AddColumn(tSignal, SignalTableStyle, "StartBit", False, Konstanten.Spaltentyp._Integer, True, 50, "StartBit")
        AddColumn(tSignal, SignalTableStyle, "Length", False, Konstanten.Spaltentyp._Integer, True, 50, "Length")
        AddColumn(tSignal, SignalTableStyle, "Format", False, Konstanten.Spaltentyp._String, True, 100, "Format")
        AddColumn(tSignal, SignalTableStyle, "Typ", False, Konstanten.Spaltentyp._String, True, 100, "Typ")
        AddColumn(tSignal, SignalTableStyle, "internTyp", False, Konstanten.Spaltentyp._Integer, False, 50, "internTyp")
        AddColumn(tSignal, SignalTableStyle, "Multiplier", False, Konstanten.Spaltentyp._Single, True, 50, "Multiplier")
        AddColumn(tSignal, SignalTableStyle, "Offset", False, Konstanten.Spaltentyp._Single, True, 50, "Offset")
        AddColumn(tSignal, SignalTableStyle, "Physical unit", False, Konstanten.Spaltentyp._String, True, 100, "Physical unit")
        AddColumn(tSignal, SignalTableStyle, "Mode", False, Konstanten.Spaltentyp._Integer, False, 50, "Mode")
        AddColumn(tSignal, SignalTableStyle, "Message", False, Konstanten.Spaltentyp._String, True, 0, "Message")
        AddColumn(tSignal, SignalTableStyle, "Unit", False, Konstanten.Spaltentyp._String, True, 0, "Unit")
        AddColumn(tSignal, SignalTableStyle, "CANdb", False, Konstanten.Spaltentyp._String, True, 0, "CANdb")

        ' tSelection repeats the signal columns and adds a Wert column. No relation links it to
        ' the other tables, so its rows do not depend on any parent.
        AddColumn(tSelection, SelectionTableStyle, "SignalAktiv", False, Konstanten.Spaltentyp._Boolean, False, 50, "SignalAktiv")
        AddColumn(tSelection, SelectionTableStyle, "SignalVorhanden", False, Konstanten.Spaltentyp._Boolean, False, 50, "SignalVorhanden")
        AddColumn(tSelection, SelectionTableStyle, "internFormat", False, Konstanten.Spaltentyp._Boolean, False, 50, "internFormat")
        AddColumn(tSelection, SelectionTableStyle, "Float", False, Konstanten.Spaltentyp._Boolean, True, 50, "Float")
        AddColumn(tSelection, SelectionTableStyle, "ModeAnhaengig", False, Konstanten.Spaltentyp._Boolean, False, 50, "ModeAnhaengig")
        AddColumn(tSelection, SelectionTableStyle, "SignalId", True, Konstanten.Spaltentyp._Integer, False, 50, "SignalId")
        AddColumn(tSelection, SelectionTableStyle, "SignalMessage", False, Konstanten.Spaltentyp._Integer, False, 50, "SignalMessage")
        AddColumn(tSelection, SelectionTableStyle, "SignalName", False, Konstanten.Spaltentyp._String, True, 200, "SignalName")

        AddColumn(tSelection, SelectionTableStyle, "Wert", False, Konstanten.Spaltentyp._String, True, 0, "Wert")

        AddColumn(tSelection, SelectionTableStyle, "Physical unit", False, Konstanten.Spaltentyp._String, True, 100, "Physical unit")
        AddColumn(tSelection, SelectionTableStyle, "StartBit", False, Konstanten.Spaltentyp._Integer, True, 50, "Start bit")
        AddColumn(tSelection, SelectionTableStyle, "Length", False, Konstanten.Spaltentyp._Integer, True, 50, "Length")
        AddColumn(tSelection, SelectionTableStyle, "Format", False, Konstanten.Spaltentyp._String, True, 100, "Format")
        AddColumn(tSelection, SelectionTableStyle, "Typ", False, Konstanten.Spaltentyp._String, True, 100, "Typ")
        AddColumn(tSelection, SelectionTableStyle, "internTyp", False, Konstanten.Spaltentyp._Integer, False, 50, "internTyp")

        AddColumn(tSelection, SelectionTableStyle, "Multiplier", False, Konstanten.Spaltentyp._Single, True, 50, "Multiplier")
        AddColumn(tSelection, SelectionTableStyle, "Offset", False, Konstanten.Spaltentyp._Single, True, 50, "Offset")
        AddColumn(tSelection, SelectionTableStyle, "Mode", False, Konstanten.Spaltentyp._Integer, False, 50, "Mode")
        AddColumn(tSelection, SelectionTableStyle, "Message", False, Konstanten.Spaltentyp._String, True, 200, "Message")
        AddColumn(tSelection, SelectionTableStyle, "Unit", False, Konstanten.Spaltentyp._String, True, 200, "Unit")
        AddColumn(tSelection, SelectionTableStyle, "CANdb", False, Konstanten.Spaltentyp._String, True, 200, "CANdb")


        ' The tables must all belong to myDataSet before the relations are added, because a
        ' DataRelation can only link tables of the same DataSet.
        myDataSet.Tables.Add(tCANdb)
        myDataSet.Tables.Add(tUnit)
        myDataSet.Tables.Add(tMessage)
        myDataSet.Tables.Add(tSignal)
        myDataSet.Tables.Add(tSelection)

        Dim dtrTemp As DataRelation
        ' This DataRelation constructor also creates a foreign key constraint. A child row whose
        ' reference id has no matching parent id is rejected, so parents must always be added
        ' before their children.
        dtrTemp = New DataRelation("CANdbToUnit", tCANdb.Columns("CANdbId"), tUnit.Columns("UnitCANdb"))
        myDataSet.Relations.Add(dtrTemp)

        dtrTemp = New DataRelation("UnitToMessage", tUnit.Columns("UnitId"), tMessage.Columns("MessageUnit"))
        myDataSet.Relations.Add(dtrTemp)

        dtrTemp = New DataRelation("MessageToSignal", tMessage.Columns("MessageId"), tSignal.Columns("SignalMessage"))
        myDataSet.Relations.Add(dtrTemp)

        ' A table style is used only when its MappingName equals the name of the table being
        ' shown. These four names let the styles apply as the grid navigates from CANdb rows down
        ' through the relations.
        CanDbTableStyle.MappingName = "CANdb"
        UnitTableStyle.MappingName = "Unit"
        MessageTableStyle.MappingName = "Message"
        SignalTableStyle.MappingName = "Signal"
        dgCANdb.TableStyles.Add(CanDbTableStyle)
        dgCANdb.TableStyles.Add(UnitTableStyle)
        dgCANdb.TableStyles.Add(MessageTableStyle)
        dgCANdb.TableStyles.Add(SignalTableStyle)

        ' The grid starts on the CANdb table; unit, message and signal rows are reached through
        ' the three relations.
        dgCANdb.SetDataBinding(myDataSet, "CANdb")

        SelectionTableStyle.MappingName = "Selection"
        ' The selection grid only displays rows; it cannot be used to edit them.
        SelectionTableStyle.ReadOnly = True
        dgSelection.TableStyles.Add(SelectionTableStyle)
        dgSelection.SetDataBinding(myDataSet, "Selection")
        dgSelection.CaptionText = "Selected Signals"

        ' init.set always lives in the startup folder, whatever folder the setup dialog later
        ' points to.
        Setup.Dateiname = strAnfangspfad & "\init.set"
        IdLabelsSchreiben(Nothing, Setup, Nothing)
        ' If the file is missing, loading is skipped and the tables stay empty with their default
        ' settings.
        If System.IO.File.Exists(Setup.Dateiname) Then Setup.LadeEinstellungen("", False)

        ' An empty path label means no folder was stored, so the setup file's own path is used
        ' instead.
        If J_lblSetupPfadMerker.Text = "" Then
            Setup.InitialDirectory = Setup.Dateiname
        Else
            Setup.InitialDirectory = J_lblSetupPfadMerker.Text
        End If
        ' These replace the startup folder set earlier with the folders held in the path labels.
        OpenFileDialog.InitialDirectory = J_lblCANdbPfadMerker.Text
        SaveFileDialog.InitialDirectory = J_lblIncludePfadMerker.Text

        ' Removes the previous setup file suffix before the new one is added. Example:
        ' "Tool        Setup file: a.set" becomes "Tool"; a title without it stays as it is.
        Me.Text = Replace(Me.Text, strSetupDatei, "")
        strSetupDatei = "        Setup file: " & Setup.Dateiname
        Me.Text = Me.Text & strSetupDatei

        ' The label holds the string form of a menu item. The matching item gets checked, and if
        ' neither matches, neither is checked.
        If J_lblFormatmerker.Text = mnuHEX.ToString Then
            mnuHEX.Checked = True
        End If

        If J_lblFormatmerker.Text = mnuDEC.ToString Then
            mnuDEC.Checked = True
        End If

        ' The current ids are taken from the label texts before AnsichtRekonstruieren and
        ' UpdateSelection run, so both see the restored ids.
        CanDbId = CanDbIdLabel.Text
        UnitId = J_lblUnitID.Text
        MessageId = J_lblMessageID.Text
        AnsichtRekonstruieren()

        UpdateSelection()

    End Sub
    ''' <summary>
    ''' Rebuilds all four tables from the setup values. The key names and the row counts must match
    ''' those written by Setup_VorSpeichere.
    ''' </summary>
    Private Sub Setup_NachLade(ByVal Verwaltung As LorviVia.J_Verwaltung)
        Dim CANdbNummer As Integer
        Dim Aktiv As Boolean
        Dim Konsistentcheck As Boolean
        Dim ModeAbhaengig As Boolean
        Dim internFormat As Boolean
        Dim Extended As Boolean
        Dim DLC As Integer
        Dim IstFloat As Boolean
        Dim SignalMessage As Integer
        Dim SignalStart As Integer
        Dim SignalLength As Integer
        Dim SignalMode As Integer
        Dim SignalMessageId As Integer
        Dim SignalUnitID As Integer
        Dim SignalId As Integer
        Dim SignalTyp As Integer
        Dim SignalFaktor As Single
        Dim SignalOffset As Single
        Dim DatensatzAnzahl As Integer
        Dim Satznummer As Integer
        Dim sName As String = ""
        Dim sId As String
        Dim sidlength As String
        Dim sEinheit As String

        Dim DatenbankMessageAnzahl As Integer
        Dim DatenbankSignalAnzahl As Integer
        Dim DatenbankUnitAnzahl As Integer

        ' Child tables are cleared before their parents, so no parent row is removed while child
        ' rows still point to it through a relation.
        tSignal.Rows.Clear()
        tMessage.Rows.Clear()
        tUnit.Rows.Clear()
        tCANdb.Rows.Clear()
        ' The counts written by Setup_VorSpeichere bound the loops below; a count of 0 leaves that
        ' table empty.
        Verwaltung.LeseWertAus("CANdbRows", DatensatzAnzahl, False)
        Verwaltung.LeseWertAus("UnitRows", DatenbankUnitAnzahl, False)
        Verwaltung.LeseWertAus("MessageRows", DatenbankMessageAnzahl, False)
        Verwaltung.LeseWertAus("SignalRows", DatenbankSignalAnzahl, False)

        ' CANdbs are added first so the units read next find their parent ids. If a name is stored
        ' twice, AddCANdb reuses the first row instead of adding a second one.
        For Satznummer = 0 To DatensatzAnzahl - 1
            Verwaltung.LeseWertAus("CANdb_CANdbId" & Satznummer.ToString, CANdbNummer, False)
            Verwaltung.LeseWertAus("CANdb_CANdbName" & Satznummer.ToString, sName, False)
            Verwaltung.LeseWertAus("CANdb_CANdbAktiv" & Satznummer.ToString, Aktiv, False)
            AddCANdb(sName, CANdbNummer, False, Aktiv)
        Next
        sName = ""
        For Satznummer = 0 To DatenbankUnitAnzahl - 1
            Verwaltung.LeseWertAus("Unit_UnitId" & Satznummer.ToString, SignalUnitID, False)
            ' Here SignalId carries the unit's CANdb id and is passed to AddUnit as intUnitCANdb.
            Verwaltung.LeseWertAus("Unit_UnitCANdb" & Satznummer.ToString, SignalId, False)
            Verwaltung.LeseWertAus("Unit_UnitName" & Satznummer.ToString, sName, False)
            Verwaltung.LeseWertAus("Unit_UnitAktiv" & Satznummer.ToString, Aktiv, False)
            ' Both the stored CANdb id and the stored unit id are passed, so the loaded units keep
            ' the ids that the saved messages refer to.
            AddUnit(sName, Aktiv, SignalId, SignalUnitID)
        Next

        sName = ""
        sId = ""
        sidlength = ""
        For Satznummer = 0 To DatenbankMessageAnzahl - 1
            Verwaltung.LeseWertAus("Message_MessageId" & Satznummer.ToString, SignalMessageId, False)
            ' Here SignalId carries the message's unit id, which must match a unit loaded above.
            Verwaltung.LeseWertAus("Message_MessageUnit" & Satznummer.ToString, SignalId, False)
            Verwaltung.LeseWertAus("Message_MessageAktiv" & Satznummer.ToString, Aktiv, False)
            Verwaltung.LeseWertAus("Message_Messagename" & Satznummer.ToString, sName, False)
            Verwaltung.LeseWertAus("Message_DLC" & Satznummer.ToString, DLC, False)
            Verwaltung.LeseWertAus("Message_Id" & Satznummer.ToString, sId, False)
            ' Konsistent, ID_Length and Extendet are stored without a "Message_" prefix; the keys
            ' must stay exactly as written in Setup_VorSpeichere.
            Verwaltung.LeseWertAus("Konsistent" & Satznummer.ToString, Konsistentcheck, False)
            Verwaltung.LeseWertAus("ID_Length" & Satznummer.ToString, sidlength, False)
            Verwaltung.LeseWertAus("Extendet" & Satznummer.ToString, Extended, False)
            ' The arguments are in AddMessage's order; SignalMessageId is the message's own stored
            ' id, which the signals refer to.
            AddMessage(sName, DLC, sId, sidlength, Extended, Aktiv, SignalId, SignalMessageId, Konsistentcheck)
        Next

        sName = ""
        sEinheit = ""
        ' Signals are loaded last, because each one refers to a message id that must already
        ' exist.
        For Satznummer = 0 To DatenbankSignalAnzahl - 1
            Verwaltung.LeseWertAus("Signal_SignalId" & Satznummer.ToString, SignalId, False)
            Verwaltung.LeseWertAus("Signal_SignalMessage" & Satznummer.ToString, SignalMessage, False)
            Verwaltung.LeseWertAus("Signal_SignalAktiv" & Satznummer.ToString, Aktiv, False)
            Verwaltung.LeseWertAus("Signal_Signalname" & Satznummer.ToString, sName, False)
            Verwaltung.LeseWertAus("Signal_StartBit" & Satznummer.ToString, SignalStart, False)
            Verwaltung.LeseWertAus("Signal_Länge" & Satznummer.ToString, SignalLength, False)
            Verwaltung.LeseWertAus("Signal_internFormat" & Satznummer.ToString, internFormat, False)
            Verwaltung.LeseWertAus("Signal_internTyp" & Satznummer.ToString, SignalTyp, False)
            Verwaltung.LeseWertAus("Signal_Faktor" & Satznummer.ToString, SignalFaktor, False)
            Verwaltung.LeseWertAus("Signal_Offset" & Satznummer.ToString, SignalOffset, False)
            Verwaltung.LeseWertAus("Signal_Einheit" & Satznummer.ToString, sEinheit, False)
            Verwaltung.LeseWertAus("Signal_ModeAnhaengig" & Satznummer.ToString, ModeAbhaengig, False)
            Verwaltung.LeseWertAus("Signal_Mode" & Satznummer.ToString, SignalMode, False)
            Verwaltung.LeseWertAus("Signal_Float" & Satznummer.ToString, IstFloat, False)

            ' SignalFaktor and SignalOffset were widened to Double when saved and are read back
            ' into Singles here.
            AddSignal(sName, SignalStart, SignalLength, internFormat, SignalTyp, SignalFaktor, _
            SignalOffset, sEinheit, ModeAbhaengig, SignalMode, Aktiv, SignalMessage, SignalId, IstFloat)
        Next

        ' The menu checks follow the loaded view state, set or cleared.
        mnuCANdb.Checked = J_chbAnsichtCANdb.Checked

        mnuAuswahl.Checked = J_chbAnsichtSelection.Checked

        ' The panels are arranged only after the menu checks match the view checkboxes.
        PanelsAnordnen()

        ' After a load, the current ids are set to -1 before UpdateSelection runs, instead of
        ' keeping the ids from the labels.
        MessageId = -1
        UnitId = -1
        CanDbId = -1
        UpdateSelection()

    End Sub
    ''' <summary>
    ''' Writes each table as numbered keys plus a row count. The counter advances only for saved
    ''' rows, so the indices run from 0 to count - 1 without gaps, which is what the read loops in
    ''' Setup_NachLade expect.
    ''' </summary>
    Private Sub Setup_VorSpeichere(ByVal Verwaltung As LorviVia.J_Verwaltung)
        Dim Zeile As DataRow

        Dim i As Integer
        i = 0
        ' Only rows whose name is a String are saved; a row whose name is DBNull fails the TypeOf
        ' test and is skipped. Column lookup by name ignores case when there is no exact match, so
        ' "CANdbname" finds CANdbName.
        For Each Zeile In tCANdb.Rows
            If TypeOf Zeile("CANdbname") Is String Then
                ' Each row's own id is written next to the gap-free index i, so the parent and
                ' child links are restored by id, not by row position.
                Verwaltung.FuegeWertAn("CANdb_CANdbId" + i.ToString, CStr(Zeile("CANdbId")), False)
                Verwaltung.FuegeWertAn("CANdb_CANdbName" + i.ToString, CStr(Zeile("CANdbname")), False)
                Verwaltung.FuegeWertAn("CANdb_CANdbAktiv" + i.ToString, CBool(Zeile("CANdbAktiv")), False)
                i = i + 1
            End If
        Next
        Verwaltung.FuegeWertAn("CANdbRows", i, False)

        i = 0
        For Each Zeile In tUnit.Rows
            If TypeOf Zeile("Unitname") Is String Then
                Verwaltung.FuegeWertAn("Unit_UnitId" + i.ToString, CStr(Zeile("UnitId")), False)
                Verwaltung.FuegeWertAn("Unit_UnitCANdb" + i.ToString, CInt(Zeile("UnitCANdb")), False)
                Verwaltung.FuegeWertAn("Unit_UnitAktiv" + i.ToString, CBool(Zeile("UnitAktiv")), False)
                Verwaltung.FuegeWertAn("Unit_UnitName" + i.ToString, CStr(Zeile("Unitname")), False)
                i = i + 1
            End If
        Next
        Verwaltung.FuegeWertAn("UnitRows", i, False)

        i = 0
        For Each Zeile In tMessage.Rows
            ' Messages are filtered by their Id column rather than by their name; a message with
            ' no Id is skipped.
            If TypeOf Zeile("Id") Is String Then
                Verwaltung.FuegeWertAn("Message_MessageId" + i.ToString, CStr(Zeile("MessageId")), False)
                Verwaltung.FuegeWertAn("Message_MessageUnit" + i.ToString, CInt(Zeile("MessageUnit")), False)
                Verwaltung.FuegeWertAn("Message_MessageAktiv" + i.ToString, CBool(Zeile("MessageAktiv")), False)
                Verwaltung.FuegeWertAn("Message_Messagename" + i.ToString, CStr(Zeile("Messagename")), False)
                Verwaltung.FuegeWertAn("Message_DLC" + i.ToString, CInt(Zeile("DLC")), False)
                Verwaltung.FuegeWertAn("Message_Id" + i.ToString, CStr(Zeile("Id")), False)
                Verwaltung.FuegeWertAn("Konsistent" + i.ToString, CBool(Zeile("Konsistent")), False)
                Verwaltung.FuegeWertAn("ID_Length" + i.ToString, CStr(Zeile("ID_Length")), False)
                Verwaltung.FuegeWertAn("Extendet" + i.ToString, CBool(Zeile("Extendet")), False)
                i = i + 1
            End If
        Next
        Verwaltung.FuegeWertAn("MessageRows", i, False)
        i = 0
        For Each Zeile In tSignal.Rows
            If TypeOf Zeile("Signalname") Is String Then
                Verwaltung.FuegeWertAn("Signal_SignalId" + i.ToString, CInt(Zeile("SignalId")), False)
                Verwaltung.FuegeWertAn("Signal_SignalMessage" + i.ToString, CInt(Zeile("SignalMessage")), False)
                Verwaltung.FuegeWertAn("Signal_SignalAktiv" + i.ToString, CBool(Zeile("SignalAktiv")), False)
                Verwaltung.FuegeWertAn("Signal_Signalname" + i.ToString, CStr(Zeile("Signalname")), False)
                Verwaltung.FuegeWertAn("Signal_StartBit" + i.ToString, CInt(Zeile("StartBit")), False)
                ' The key says Länge while the column is Length; Setup_NachLade reads the same key.
                Verwaltung.FuegeWertAn("Signal_Länge" + i.ToString, CInt(Zeile("Length")), False)
                Verwaltung.FuegeWertAn("Signal_internFormat" + i.ToString, CBool(Zeile("internFormat")), False)
                Verwaltung.FuegeWertAn("Signal_internTyp" + i.ToString, CInt(Zeile("internTyp")), False)
                ' The Single is widened to Double for storage, and Setup_NachLade reads it back
                ' into a Single.
                Verwaltung.FuegeWertAn("Signal_Faktor" + i.ToString, CDbl(CSng(Zeile("Multiplier"))), False)
                Verwaltung.FuegeWertAn("Signal_Offset" + i.ToString, CDbl(CSng(Zeile("Offset"))), False)
                Verwaltung.FuegeWertAn("Signal_Einheit" + i.ToString, CStr(Zeile("Physical unit")), False)
                Verwaltung.FuegeWertAn("Signal_ModeAnhaengig" + i.ToString, CBool(Zeile("ModeAnhaengig")), False)
                Verwaltung.FuegeWertAn("Signal_Mode" + i.ToString, CInt(Zeile("Mode")), False)
                Verwaltung.FuegeWertAn("Signal_Float" + i.ToString, CBool(Zeile("Float")), False)
                i = i + 1
            End If
        Next
        Verwaltung.FuegeWertAn("SignalRows", i, False)
    End Sub


    ''' <summary>
    ''' Finds or adds the CANdb row with the given name and leaves its id in aktCANdbindex, which
    ''' AddUnit uses when no CANdb id is passed. intCANdbId = -1 means the row's id is not set here.
    ''' </summary>
    Private Sub AddCANdb(ByVal strCANdbName As String, Optional ByVal intCANdbId As Integer = -1, Optional ByVal blnLinking As Boolean = False, Optional ByVal blnCANdb_CANdbAktiv As Boolean = False)

        Dim drAktuelleZeile() As DataRow
        Dim r As DataRow

        ' Single quotes are doubled for the filter syntax. Example: Car's.dbc becomes CANdbName =
        ' 'Car''s.dbc'. Because the name is the primary key, at most one row can match.
        drAktuelleZeile = tCANdb.Select("CANdbName = '" & Replace(strCANdbName, "'", "''") & "'")

        ' When linking, the first row of the table is renamed to the given name and its active
        ' flag is set. The row list then holds every row of the table instead of the name matches.
        If blnLinking = True Then
            drAktuelleZeile = tCANdb.Select()
            drAktuelleZeile(0)("CANdbName") = strCANdbName
            drAktuelleZeile(0)("CANdbAktiv") = blnCANdb_CANdbAktiv
            drAktuelleZeile(0)("Dummy") = ""
        End If

        ' An existing row keeps its own CANdbAktiv; only its presence flag is set and its id
        ' becomes current.
        If drAktuelleZeile.Length = 1 Then
            aktCANdbindex = drAktuelleZeile(0)("CANdbId")
            drAktuelleZeile(0)("CANdbVorhanden") = True
        Else
            r = tCANdb.NewRow()
            ' Without an explicit id, CANdbId is whatever the column gives the new row, and that
            ' value is read back into aktCANdbindex.
            If Not intCANdbId = -1 Then r("CANdbId") = intCANdbId
            r("CANdbName") = strCANdbName
            r("Dummy") = ""
            r("CANdbAktiv") = blnCANdb_CANdbAktiv
            r("CANdbVorhanden") = True
            tCANdb.Rows.Add(r)
            aktCANdbindex = r("CANdbId")
        End If

    End Sub

    ''' <summary>
    ''' Finds a unit by name within its CANdb (intUnitCANdb, or without it the current CANdb
    ''' aktCANdbindex), so the same unit name can exist under different CANdbs. Otherwise it adds
    ''' the unit and stores its id in aktUnitindex.
    ''' </summary>
    Private Sub AddUnit(ByVal strUnitName As String, Optional ByVal blnUnitAktiv As Boolean = False, Optional ByVal intUnitCANdb As Integer = -1, Optional ByVal intUnitId As Integer = -1)

        Dim drAktuelleZeile() As DataRow
        Dim r As DataRow
        ' The parent CANdb is chosen the same way here as for a new row below. Example:
        ' intUnitCANdb = -1, aktCANdbindex = 3, name Motor gives UnitCANdb = 3 AND Unitname =
        ' 'Motor'.
        drAktuelleZeile = tUnit.Select("UnitCANdb = " & If(intUnitCANdb = -1, aktCANdbindex, intUnitCANdb).ToString & " AND Unitname = '" & Replace(strUnitName, "'", "''") & "'")
        ' A matched unit keeps its UnitAktiv; only its presence flag and Dummy are set, and its id
        ' becomes current.
        If drAktuelleZeile.Length = 1 Then
            aktUnitindex = drAktuelleZeile(0)("UnitId")
            drAktuelleZeile(0)("UnitVorhanden") = True
            drAktuelleZeile(0)("Dummy") = ""
        Else
            r = tUnit.NewRow()
            If Not intUnitId = -1 Then r("UnitId") = intUnitId
            ' The new row's CANdb must already exist in tCANdb, otherwise the CANdbToUnit
            ' constraint rejects the row.
            If Not intUnitCANdb = -1 Then
                r("UnitCANdb") = intUnitCANdb
            Else
                r("UnitCANdb") = aktCANdbindex
            End If
            r("Unitname") = strUnitName
            r("Dummy") = ""
            r("UnitAktiv") = blnUnitAktiv
            r("UnitVorhanden") = True
            tUnit.Rows.Add(r)
            ' aktUnitindex takes the id the new row holds after Rows.Add, whether it was passed in
            ' or supplied by the column.
            aktUnitindex = r("UnitId")
        End If

    End Sub
End Class
