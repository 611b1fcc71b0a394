' The designer-generated half of the main form: its constructor builds the controls, hooks
' handlers to two Setup events and adds one menu entry, and Dispose releases the component
' container. The fields hold the form's menus, grids, dialogs and timers, plus the CANdb, Unit,
' Message, Signal and Selection tables with a grid table style for each. Further fields store
' current row positions, key values, names and status flags. The other partial methods of this
' class share these fields.
Option Strict On
Option Explicit On

Imports System.math
Imports LorviVia.tools

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class J_frmMain
    Inherits LorviVia.J_Form

    ''' <summary>
    ''' InitializeComponent must run first, since mnuEinstellungen has to be non-null for the Add
    ''' call below, or it throws a NullReferenceException.
    ''' </summary>
    Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Subscribes this instance to both Setup events; each new form adds its own pair of
        ' subscriptions.
        AddHandler Setup.NachLade, AddressOf Setup_NachLade
        AddHandler Setup.VorSpeichere, AddressOf Setup_VorSpeichere
        ' MenuItems.Add(text, handler) creates a new MenuItem, appends it after the existing
        ' entries and wires its Click to the given handler.
        mnuEinstellungen.MenuItems.Add("Calculation process...", AddressOf mnuCalculationProcess_Click)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is False when the finalizer calls this, and then managed objects must not be
        ' touched; components stays Nothing unless the designer created it.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs in both cases, so the base form can release its window handle and controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets procedures with a Handles clause bind to these controls; assigning a new
    ''' object to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblSignal As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgCANdb As datagrid_custom
    Friend WithEvents dgSelection As datagrid_custom
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuSetupLaden As System.Windows.Forms.MenuItem
    Friend WithEvents mnuErstellen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDatei As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCANdbLaden As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCANdbUpdaten As System.Windows.Forms.MenuItem
    Friend WithEvents mnuProgrammende As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlreViaSystem As System.Windows.Forms.MenuItem
    Friend WithEvents tmrUpdate As System.Windows.Forms.Timer
    Friend WithEvents mnuAnsicht As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCANdb As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAuswahl As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOnline As System.Windows.Forms.MenuItem
    Friend WithEvents tmrOnline As System.Windows.Forms.Timer
    Friend WithEvents mnuGruppe As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlleAktivieren As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlleDeaktivieren As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlleFloat As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAlleInteger As System.Windows.Forms.MenuItem
    Friend WithEvents J_lblSetupPfadMerker As LorviVia.J_Label
    Friend WithEvents J_lblCANdbPfadMerker As LorviVia.J_Label
    Friend WithEvents J_chbAnsichtSelection As LorviVia.J_CheckBox
    Friend WithEvents J_chbAnsichtCANdb As LorviVia.J_CheckBox
    Friend WithEvents mnuTrennerAnsicht As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHilfe As System.Windows.Forms.MenuItem
    Friend WithEvents FolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents J_lblSimulinkPfadMerker As LorviVia.J_Label
    Friend WithEvents mnuChangeLicense As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp_F1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnabFloats_l1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnabFloats_decimal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp_D As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' Created together with the form, unlike the two DataSet fields below, which stay Nothing
    ''' until assigned.
    ''' </summary>
    Public myZielFile As New Zielfile
    Public myDataSet As DataSet
    Public mySelection As DataSet
    Public strEinzug As String = ""
    Public strInitEinzug As String = ""
    Public strAnfangspfad As String
    ''' <summary>
    ''' The names passed here become TableName; adding two tables with the same name to one DataSet
    ''' throws DuplicateNameException.
    ''' </summary>
    Public tCANdb As New DataTable("CANdb")                 'güarnteediert flache Tabelle
    Public tUnit As New DataTable("Unit")                   '            flache Tabelle
    Public tMessage As New DataTable("Message")             '            flache Tabelle
    Public tSignal As New DataTable("Signal")               '            flache Tabelle
    Public tSelection As New DataTable("Selection")
    ''' <summary>
    ''' A DataGridTableStyle only applies to a grid once its MappingName matches a table name and it
    ''' is in that grid's TableStyles.
    ''' </summary>
    Public CanDbTableStyle As New DataGridTableStyle         'Mit den Tablestyles werden die Komumente definiert,
    Public UnitTableStyle As New DataGridTableStyle          'welche sich hinter den Spalten eines Datagrids befinden
    Public MessageTableStyle As New DataGridTableStyle
    Public SignalTableStyle As New DataGridTableStyle
    Public SelectionTableStyle As New DataGridTableStyle
    ''' <summary>
    ''' These row positions start at the default 0, while the key fields below start at -1.
    ''' </summary>
    Public aktCANdbindex As Integer
    Public aktUnitindex As Integer
    Public aktMessageindex As Integer
    ''' <summary>
    ''' Nothing until a HitTest result on the grid is stored here; it carries the row, column and
    ''' area type of the point tested.
    ''' </summary>
    Public myHitTest As DataGrid.HitTestInfo           'Objekteninfo der Zellen des CANdb-Datagrids
    ''' <summary>
    ''' All three keys start at -1, the value they hold before any key is stored.
    ''' </summary>
    Public CanDbId As Integer = -1                          'Wichtige Primaryschlüsselkeys werden
    Public UnitId As Integer = -1                           'als Membervariable gespeichert
    Public MessageId As Integer = -1                          'Durch die Pimaryschlüsselwahrt man in einem
    'relationalen Datensystem die Eindeutigkeit der Datensätze

    'Alle Variable, welche mit 'Merker' enden, dienen als Statusvariable zur Zwischensteuerung 
    Public blnHandNavigation As Boolean
    Public blnUpdateSelectionmerker As Boolean
    ''' <summary>
    ''' Both flags start out False; intOldRow holds the previous row number for comparison.
    ''' </summary>
    Public blnRowChangednmerker As Boolean = False      'Dient vorrübergehen dazu, die Auswahl 
    Public intOldRow As Integer = 0                     'bei Zeilenänderung zu aktualisieren
    Public intSignalreihe As Integer
    Public intMessagereihe As Integer
    Public intUnitreihe As Integer
    Public strMessagename As String
    Public strSignalname As String
    Public strPhysicalUnit As String
    Public strRueckgabe As String
    ''' <summary>
    ''' The leading spaces belong to the string and are kept in any text that uses it.
    ''' </summary>
    Private strOnline As String = "      bus monitor started"
    Private strSetupDatei As String = "        Setupdatei: init.set"
    Private _HilfeFile_D As String = ""
End Class
