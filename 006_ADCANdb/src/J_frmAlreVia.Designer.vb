<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class J_frmAlreVia
    Inherits LorviVia.J_Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbEinstellungen As System.Windows.Forms.GroupBox
    Friend WithEvents gbFunktionsnamen As System.Windows.Forms.GroupBox
    Friend WithEvents J_chbOhneUnit As LorviVia.J_CheckBox
    Friend WithEvents gbDatenspeicher As System.Windows.Forms.GroupBox
    Friend WithEvents J_nmbSpeicherData As LorviVia.J_NumericBox
    Friend WithEvents J_lblSpeicherData As LorviVia.J_Label
    Friend WithEvents J_ChbDatenglobal As LorviVia.J_CheckBox
    Friend WithEvents gbMessageboxVerwaltung As System.Windows.Forms.GroupBox
    Friend WithEvents J_lblBaudrate As LorviVia.J_Label
    Friend WithEvents J_NmbBaudrate As LorviVia.J_NumericBox
    Friend WithEvents J_rtnMessageboxDynamisch As LorviVia.J_RadioButton
    Friend WithEvents J_rtbMessageboxFest As LorviVia.J_RadioButton
    Friend WithEvents J_rtbMessageboxUebergeben As LorviVia.J_RadioButton
    Friend WithEvents gbModuladresse As System.Windows.Forms.GroupBox
    Friend WithEvents J_nmbAnzCANModule As LorviVia.J_NumericBox
    Friend WithEvents J_lblAnzCANKanaele As LorviVia.J_Label
    Friend WithEvents J_lblKanalnummer As LorviVia.J_Label
    Friend WithEvents J_lblModuladresse As LorviVia.J_Label
    Friend WithEvents J_nmbKanalnummer As LorviVia.J_NumericBox
    Friend WithEvents J_nmbModuladresse As LorviVia.J_NumericBox
    Friend WithEvents J_TbxName As LorviVia.J_TextBox
    Friend WithEvents jcmbAlreViaSystem As LorviVia.J_ComboBox
    Friend WithEvents J_rdbcan_noFlexible As LorviVia.J_RadioButton
    Friend WithEvents J_rdbcan_noMultible As LorviVia.J_RadioButton
    Friend WithEvents J_rdbcan_noFixed As LorviVia.J_RadioButton
    Friend WithEvents J_trbKanalunterscheidungNummer As LorviVia.J_RadioButton
    Friend WithEvents J_trbKanalunterscheidungName As LorviVia.J_RadioButton
    Friend WithEvents gbExample As System.Windows.Forms.GroupBox
    Friend WithEvents J_Lbl_BeispielSend As LorviVia.J_Label
    Friend WithEvents J_Lbl_BeispielInit As LorviVia.J_Label
    Friend WithEvents J_Lbl_BeispielWrite As LorviVia.J_Label
    Friend WithEvents J_Lbl_BeispielRead As LorviVia.J_Label
    Friend WithEvents J_Lbl_BeispielCopy As LorviVia.J_Label
    Friend WithEvents J_Lbl_Message As LorviVia.J_Label
    Friend WithEvents J_Label4 As LorviVia.J_Label
    Friend WithEvents J_Lbl_unit As LorviVia.J_Label
    Friend WithEvents J_Label2 As LorviVia.J_Label
    Friend WithEvents J_Lbl_Signal As LorviVia.J_Label
    Friend WithEvents J_Label5 As LorviVia.J_Label
    Friend WithEvents jcbT12 As LorviVia.J_CheckBox
    Friend WithEvents gbSystem As System.Windows.Forms.GroupBox
    Friend WithEvents J_chbMitKanalunterscheidung As LorviVia.J_CheckBox

    'Wird vom Windows Form-Designer benötigt.
    '"Create" options window
    'Hinweis: die folgenden Prozeduren sind für den Windows Form-Designer erforderlich
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(J_frmAlreVia))
        Me.gbEinstellungen = New System.Windows.Forms.GroupBox
        Me.gbSystem = New System.Windows.Forms.GroupBox
        Me.jcbT12 = New LorviVia.J_CheckBox
        Me.jcmbAlreViaSystem = New LorviVia.J_ComboBox
        Me.gbExample = New System.Windows.Forms.GroupBox
        Me.J_Lbl_Signal = New LorviVia.J_Label
        Me.J_Label5 = New LorviVia.J_Label
        Me.J_Lbl_Message = New LorviVia.J_Label
        Me.J_Label4 = New LorviVia.J_Label
        Me.J_Lbl_unit = New LorviVia.J_Label
        Me.J_Label2 = New LorviVia.J_Label
        Me.J_Lbl_BeispielCopy = New LorviVia.J_Label
        Me.J_Lbl_BeispielInit = New LorviVia.J_Label
        Me.J_Lbl_BeispielWrite = New LorviVia.J_Label
        Me.J_Lbl_BeispielRead = New LorviVia.J_Label
        Me.J_Lbl_BeispielSend = New LorviVia.J_Label
        Me.gbFunktionsnamen = New System.Windows.Forms.GroupBox
        Me.J_trbKanalunterscheidungName = New LorviVia.J_RadioButton
        Me.J_trbKanalunterscheidungNummer = New LorviVia.J_RadioButton
        Me.J_TbxName = New LorviVia.J_TextBox
        Me.J_chbMitKanalunterscheidung = New LorviVia.J_CheckBox
        Me.J_chbOhneUnit = New LorviVia.J_CheckBox
        Me.gbDatenspeicher = New System.Windows.Forms.GroupBox
        Me.J_nmbSpeicherData = New LorviVia.J_NumericBox
        Me.J_lblSpeicherData = New LorviVia.J_Label
        Me.J_ChbDatenglobal = New LorviVia.J_CheckBox
        Me.gbMessageboxVerwaltung = New System.Windows.Forms.GroupBox
        Me.J_lblBaudrate = New LorviVia.J_Label
        Me.J_NmbBaudrate = New LorviVia.J_NumericBox
        Me.J_rtnMessageboxDynamisch = New LorviVia.J_RadioButton
        Me.J_rtbMessageboxFest = New LorviVia.J_RadioButton
        Me.J_rtbMessageboxUebergeben = New LorviVia.J_RadioButton
        Me.gbModuladresse = New System.Windows.Forms.GroupBox
        Me.J_rdbcan_noMultible = New LorviVia.J_RadioButton
        Me.J_rdbcan_noFixed = New LorviVia.J_RadioButton
        Me.J_rdbcan_noFlexible = New LorviVia.J_RadioButton
        Me.J_nmbAnzCANModule = New LorviVia.J_NumericBox
        Me.J_lblAnzCANKanaele = New LorviVia.J_Label
        Me.J_lblKanalnummer = New LorviVia.J_Label
        Me.J_lblModuladresse = New LorviVia.J_Label
        Me.J_nmbKanalnummer = New LorviVia.J_NumericBox
        Me.J_nmbModuladresse = New LorviVia.J_NumericBox
        Me.gbEinstellungen.SuspendLayout()
        Me.gbSystem.SuspendLayout()
        Me.gbExample.SuspendLayout()
        Me.gbFunktionsnamen.SuspendLayout()
        Me.gbDatenspeicher.SuspendLayout()
        Me.gbMessageboxVerwaltung.SuspendLayout()
        Me.gbModuladresse.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbEinstellungen
        '
        Me.gbEinstellungen.Controls.Add(Me.gbSystem)
        Me.gbEinstellungen.Controls.Add(Me.gbExample)
        Me.gbEinstellungen.Controls.Add(Me.gbFunktionsnamen)
        Me.gbEinstellungen.Controls.Add(Me.gbDatenspeicher)
        Me.gbEinstellungen.Controls.Add(Me.gbMessageboxVerwaltung)
        Me.gbEinstellungen.Controls.Add(Me.gbModuladresse)
        Me.gbEinstellungen.Location = New System.Drawing.Point(3, 0)
        Me.gbEinstellungen.Name = "gbEinstellungen"
        Me.gbEinstellungen.Size = New System.Drawing.Size(580, 657)
        Me.gbEinstellungen.TabIndex = 2
        Me.gbEinstellungen.TabStop = False
        '
        'gbSystem
        '
        Me.gbSystem.Controls.Add(Me.jcbT12)
        Me.gbSystem.Controls.Add(Me.jcmbAlreViaSystem)
        Me.gbSystem.Location = New System.Drawing.Point(6, 12)
        Me.gbSystem.Name = "gbSystem"
        Me.gbSystem.Size = New System.Drawing.Size(568, 46)
        Me.gbSystem.TabIndex = 8
        Me.gbSystem.TabStop = False
        Me.gbSystem.Text = "System"
        '
        'jcbT12
        '
        Me.jcbT12.AutoSize = True
        Me.jcbT12.Location = New System.Drawing.Point(278, 17)
        Me.jcbT12.Name = "jcbT12"
        Me.jcbT12.Size = New System.Drawing.Size(45, 17)
        Me.jcbT12.TabIndex = 7
        Me.jcbT12.Text = "T12"
        Me.jcbT12.UseVisualStyleBackColor = True
        '
        'jcmbAlreViaSystem
        '
        Me.jcmbAlreViaSystem.FormattingEnabled = True
        Me.jcmbAlreViaSystem.Items.AddRange(New Object() {"AlreViaLight", "AlreViaGold", "AlreViaGold II", "AlreViaPro", "AlreViaPro II", "Simulink"})
        Me.jcmbAlreViaSystem.Location = New System.Drawing.Point(63, 15)
        Me.jcmbAlreViaSystem.Name = "jcmbAlreViaSystem"
        Me.jcmbAlreViaSystem.Size = New System.Drawing.Size(101, 21)
        Me.jcmbAlreViaSystem.StandardListe.AddRange(New String() {"AlreViaLight", "AlreViaGold", "AlreViaGold II", "AlreViaPro", "AlreViaPro II"})
        Me.jcmbAlreViaSystem.TabIndex = 1
        Me.jcmbAlreViaSystem.Text = "AlreViaPro II"
        '
        'gbExample
        '
        Me.gbExample.Controls.Add(Me.J_Lbl_Signal)
        Me.gbExample.Controls.Add(Me.J_Label5)
        Me.gbExample.Controls.Add(Me.J_Lbl_Message)
        Me.gbExample.Controls.Add(Me.J_Label4)
        Me.gbExample.Controls.Add(Me.J_Lbl_unit)
        Me.gbExample.Controls.Add(Me.J_Label2)
        Me.gbExample.Controls.Add(Me.J_Lbl_BeispielCopy)
        Me.gbExample.Controls.Add(Me.J_Lbl_BeispielInit)
        Me.gbExample.Controls.Add(Me.J_Lbl_BeispielWrite)
        Me.gbExample.Controls.Add(Me.J_Lbl_BeispielRead)
        Me.gbExample.Controls.Add(Me.J_Lbl_BeispielSend)
        Me.gbExample.Location = New System.Drawing.Point(6, 437)
        Me.gbExample.Name = "gbExample"
        Me.gbExample.Size = New System.Drawing.Size(568, 214)
        Me.gbExample.TabIndex = 6
        Me.gbExample.TabStop = False
        Me.gbExample.Text = "Example for instruction names"
        '
        'J_Lbl_Signal
        '
        Me.J_Lbl_Signal.Location = New System.Drawing.Point(110, 72)
        Me.J_Lbl_Signal.Name = "J_Lbl_Signal"
        Me.J_Lbl_Signal.Size = New System.Drawing.Size(120, 13)
        Me.J_Lbl_Signal.TabIndex = 5
        Me.J_Lbl_Signal.Text = "Signal"
        '
        'J_Label5
        '
        Me.J_Label5.Location = New System.Drawing.Point(8, 72)
        Me.J_Label5.Merken = False
        Me.J_Label5.Name = "J_Label5"
        Me.J_Label5.SetzeStandard = False
        Me.J_Label5.Size = New System.Drawing.Size(50, 13)
        Me.J_Label5.Speichern = False
        Me.J_Label5.TabIndex = 4
        Me.J_Label5.Text = "Signal:"
        '
        'J_Lbl_Message
        '
        Me.J_Lbl_Message.Location = New System.Drawing.Point(110, 47)
        Me.J_Lbl_Message.Name = "J_Lbl_Message"
        Me.J_Lbl_Message.Size = New System.Drawing.Size(120, 13)
        Me.J_Lbl_Message.TabIndex = 3
        Me.J_Lbl_Message.Text = "Message"
        '
        'J_Label4
        '
        Me.J_Label4.Location = New System.Drawing.Point(8, 47)
        Me.J_Label4.Merken = False
        Me.J_Label4.Name = "J_Label4"
        Me.J_Label4.SetzeStandard = False
        Me.J_Label4.Size = New System.Drawing.Size(60, 13)
        Me.J_Label4.Speichern = False
        Me.J_Label4.TabIndex = 2
        Me.J_Label4.Text = "Message:"
        '
        'J_Lbl_unit
        '
        Me.J_Lbl_unit.Location = New System.Drawing.Point(110, 25)
        Me.J_Lbl_unit.Name = "J_Lbl_unit"
        Me.J_Lbl_unit.Size = New System.Drawing.Size(120, 13)
        Me.J_Lbl_unit.TabIndex = 1
        Me.J_Lbl_unit.Text = "Unit"
        '
        'J_Label2
        '
        Me.J_Label2.Location = New System.Drawing.Point(8, 25)
        Me.J_Label2.Merken = False
        Me.J_Label2.Name = "J_Label2"
        Me.J_Label2.SetzeStandard = False
        Me.J_Label2.Size = New System.Drawing.Size(50, 13)
        Me.J_Label2.Speichern = False
        Me.J_Label2.TabIndex = 0
        Me.J_Label2.Text = "Unit:"
        '
        'J_Lbl_BeispielCopy
        '
        Me.J_Lbl_BeispielCopy.Location = New System.Drawing.Point(8, 197)
        Me.J_Lbl_BeispielCopy.Name = "J_Lbl_BeispielCopy"
        Me.J_Lbl_BeispielCopy.Size = New System.Drawing.Size(550, 13)
        Me.J_Lbl_BeispielCopy.TabIndex = 10
        Me.J_Lbl_BeispielCopy.Text = "Copy"
        '
        'J_Lbl_BeispielInit
        '
        Me.J_Lbl_BeispielInit.Location = New System.Drawing.Point(8, 97)
        Me.J_Lbl_BeispielInit.Name = "J_Lbl_BeispielInit"
        Me.J_Lbl_BeispielInit.Size = New System.Drawing.Size(550, 13)
        Me.J_Lbl_BeispielInit.TabIndex = 6
        Me.J_Lbl_BeispielInit.Text = "Init"
        '
        'J_Lbl_BeispielWrite
        '
        Me.J_Lbl_BeispielWrite.Location = New System.Drawing.Point(8, 122)
        Me.J_Lbl_BeispielWrite.Name = "J_Lbl_BeispielWrite"
        Me.J_Lbl_BeispielWrite.Size = New System.Drawing.Size(550, 13)
        Me.J_Lbl_BeispielWrite.TabIndex = 7
        Me.J_Lbl_BeispielWrite.Text = "Write"
        '
        'J_Lbl_BeispielRead
        '
        Me.J_Lbl_BeispielRead.Location = New System.Drawing.Point(8, 147)
        Me.J_Lbl_BeispielRead.Name = "J_Lbl_BeispielRead"
        Me.J_Lbl_BeispielRead.Size = New System.Drawing.Size(550, 13)
        Me.J_Lbl_BeispielRead.TabIndex = 8
        Me.J_Lbl_BeispielRead.Text = "Read"
        '
        'J_Lbl_BeispielSend
        '
        Me.J_Lbl_BeispielSend.Location = New System.Drawing.Point(8, 172)
        Me.J_Lbl_BeispielSend.Name = "J_Lbl_BeispielSend"
        Me.J_Lbl_BeispielSend.Size = New System.Drawing.Size(550, 13)
        Me.J_Lbl_BeispielSend.TabIndex = 9
        Me.J_Lbl_BeispielSend.Text = "Send"
        '
        'gbFunktionsnamen
        '
        Me.gbFunktionsnamen.Controls.Add(Me.J_trbKanalunterscheidungName)
        Me.gbFunktionsnamen.Controls.Add(Me.J_trbKanalunterscheidungNummer)
        Me.gbFunktionsnamen.Controls.Add(Me.J_TbxName)
        Me.gbFunktionsnamen.Controls.Add(Me.J_chbMitKanalunterscheidung)
        Me.gbFunktionsnamen.Controls.Add(Me.J_chbOhneUnit)
        Me.gbFunktionsnamen.Location = New System.Drawing.Point(6, 336)
        Me.gbFunktionsnamen.Name = "gbFunktionsnamen"
        Me.gbFunktionsnamen.Size = New System.Drawing.Size(568, 95)
        Me.gbFunktionsnamen.TabIndex = 5
        Me.gbFunktionsnamen.TabStop = False
        Me.gbFunktionsnamen.Text = "Customize instruction names"
        '
        'J_trbKanalunterscheidungName
        '
        Me.J_trbKanalunterscheidungName.AutoSize = True
        Me.J_trbKanalunterscheidungName.Location = New System.Drawing.Point(278, 67)
        Me.J_trbKanalunterscheidungName.Name = "J_trbKanalunterscheidungName"
        Me.J_trbKanalunterscheidungName.Size = New System.Drawing.Size(122, 17)
        Me.J_trbKanalunterscheidungName.TabIndex = 3
        Me.J_trbKanalunterscheidungName.TabStop = True
        Me.J_trbKanalunterscheidungName.Text = "Enter label manually:"
        Me.J_trbKanalunterscheidungName.UseVisualStyleBackColor = True
        '
        'J_trbKanalunterscheidungNummer
        '
        Me.J_trbKanalunterscheidungNummer.AutoSize = True
        Me.J_trbKanalunterscheidungNummer.Location = New System.Drawing.Point(278, 44)
        Me.J_trbKanalunterscheidungNummer.Name = "J_trbKanalunterscheidungNummer"
        Me.J_trbKanalunterscheidungNummer.Size = New System.Drawing.Size(200, 17)
        Me.J_trbKanalunterscheidungNummer.TabIndex = 2
        Me.J_trbKanalunterscheidungNummer.TabStop = True
        Me.J_trbKanalunterscheidungNummer.Text = "Module address and channel number"
        Me.J_trbKanalunterscheidungNummer.UseVisualStyleBackColor = True
        '
        'J_TbxName
        '
        Me.J_TbxName.Location = New System.Drawing.Point(458, 64)
        Me.J_TbxName.MaxLength = 10
        Me.J_TbxName.Name = "J_TbxName"
        Me.J_TbxName.Size = New System.Drawing.Size(100, 20)
        Me.J_TbxName.TabIndex = 4
        '
        'J_chbMitKanalunterscheidung
        '
        Me.J_chbMitKanalunterscheidung.Location = New System.Drawing.Point(11, 40)
        Me.J_chbMitKanalunterscheidung.Name = "J_chbMitKanalunterscheidung"
        Me.J_chbMitKanalunterscheidung.Size = New System.Drawing.Size(184, 24)
        Me.J_chbMitKanalunterscheidung.TabIndex = 1
        Me.J_chbMitKanalunterscheidung.Text = "Add label"
        '
        'J_chbOhneUnit
        '
        Me.J_chbOhneUnit.Location = New System.Drawing.Point(11, 16)
        Me.J_chbOhneUnit.Name = "J_chbOhneUnit"
        Me.J_chbOhneUnit.Size = New System.Drawing.Size(136, 24)
        Me.J_chbOhneUnit.TabIndex = 0
        Me.J_chbOhneUnit.Text = "Omit unit name"
        '
        'gbDatenspeicher
        '
        Me.gbDatenspeicher.Controls.Add(Me.J_nmbSpeicherData)
        Me.gbDatenspeicher.Controls.Add(Me.J_lblSpeicherData)
        Me.gbDatenspeicher.Controls.Add(Me.J_ChbDatenglobal)
        Me.gbDatenspeicher.Location = New System.Drawing.Point(6, 282)
        Me.gbDatenspeicher.Name = "gbDatenspeicher"
        Me.gbDatenspeicher.Size = New System.Drawing.Size(568, 48)
        Me.gbDatenspeicher.TabIndex = 4
        Me.gbDatenspeicher.TabStop = False
        Me.gbDatenspeicher.Text = "Use of global arrays"
        '
        'J_nmbSpeicherData
        '
        Me.J_nmbSpeicherData.DoubleWert = 200
        Me.J_nmbSpeicherData.Enabled = False
        Me.J_nmbSpeicherData.Format = "0"
        Me.J_nmbSpeicherData.Location = New System.Drawing.Point(458, 19)
        Me.J_nmbSpeicherData.Maximum = 200
        Me.J_nmbSpeicherData.Minimum = 1
        Me.J_nmbSpeicherData.Name = "J_nmbSpeicherData"
        Me.J_nmbSpeicherData.PruefeMaximum = True
        Me.J_nmbSpeicherData.PruefeMinimum = True
        Me.J_nmbSpeicherData.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbSpeicherData.StandardWert = 200
        Me.J_nmbSpeicherData.TabIndex = 2
        Me.J_nmbSpeicherData.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_lblSpeicherData
        '
        Me.J_lblSpeicherData.AutoSize = True
        Me.J_lblSpeicherData.Enabled = False
        Me.J_lblSpeicherData.Location = New System.Drawing.Point(275, 25)
        Me.J_lblSpeicherData.Name = "J_lblSpeicherData"
        Me.J_lblSpeicherData.Size = New System.Drawing.Size(114, 13)
        Me.J_lblSpeicherData.Speichern = False
        Me.J_lblSpeicherData.TabIndex = 1
        Me.J_lblSpeicherData.Text = "Number of DATA array"
        '
        'J_ChbDatenglobal
        '
        Me.J_ChbDatenglobal.Location = New System.Drawing.Point(11, 16)
        Me.J_ChbDatenglobal.Name = "J_ChbDatenglobal"
        Me.J_ChbDatenglobal.Size = New System.Drawing.Size(153, 24)
        Me.J_ChbDatenglobal.TabIndex = 0
        Me.J_ChbDatenglobal.Text = "Use global DATA array"
        '
        'gbMessageboxVerwaltung
        '
        Me.gbMessageboxVerwaltung.Controls.Add(Me.J_lblBaudrate)
        Me.gbMessageboxVerwaltung.Controls.Add(Me.J_NmbBaudrate)
        Me.gbMessageboxVerwaltung.Controls.Add(Me.J_rtnMessageboxDynamisch)
        Me.gbMessageboxVerwaltung.Controls.Add(Me.J_rtbMessageboxFest)
        Me.gbMessageboxVerwaltung.Controls.Add(Me.J_rtbMessageboxUebergeben)
        Me.gbMessageboxVerwaltung.Location = New System.Drawing.Point(6, 64)
        Me.gbMessageboxVerwaltung.Name = "gbMessageboxVerwaltung"
        Me.gbMessageboxVerwaltung.Size = New System.Drawing.Size(568, 90)
        Me.gbMessageboxVerwaltung.TabIndex = 2
        Me.gbMessageboxVerwaltung.TabStop = False
        Me.gbMessageboxVerwaltung.Text = "Message box administration"
        '
        'J_lblBaudrate
        '
        Me.J_lblBaudrate.AutoSize = True
        Me.J_lblBaudrate.Location = New System.Drawing.Point(275, 70)
        Me.J_lblBaudrate.Name = "J_lblBaudrate"
        Me.J_lblBaudrate.Size = New System.Drawing.Size(53, 13)
        Me.J_lblBaudrate.Speichern = False
        Me.J_lblBaudrate.TabIndex = 3
        Me.J_lblBaudrate.Text = "Baud rate"
        '
        'J_NmbBaudrate
        '
        Me.J_NmbBaudrate.DoubleWert = 500000
        Me.J_NmbBaudrate.Format = "0"
        Me.J_NmbBaudrate.Location = New System.Drawing.Point(458, 63)
        Me.J_NmbBaudrate.Maximum = 1000000
        Me.J_NmbBaudrate.Minimum = 1
        Me.J_NmbBaudrate.Name = "J_NmbBaudrate"
        Me.J_NmbBaudrate.PruefeMaximum = True
        Me.J_NmbBaudrate.PruefeMinimum = True
        Me.J_NmbBaudrate.Size = New System.Drawing.Size(100, 20)
        Me.J_NmbBaudrate.StandardWert = 500000
        Me.J_NmbBaudrate.TabIndex = 4
        Me.J_NmbBaudrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_rtnMessageboxDynamisch
        '
        Me.J_rtnMessageboxDynamisch.Location = New System.Drawing.Point(11, 64)
        Me.J_rtnMessageboxDynamisch.Name = "J_rtnMessageboxDynamisch"
        Me.J_rtnMessageboxDynamisch.Size = New System.Drawing.Size(258, 24)
        Me.J_rtnMessageboxDynamisch.TabIndex = 2
        Me.J_rtnMessageboxDynamisch.Text = "Dynamic: Automatic msgbox selection"
        '
        'J_rtbMessageboxFest
        '
        Me.J_rtbMessageboxFest.Location = New System.Drawing.Point(11, 40)
        Me.J_rtbMessageboxFest.Name = "J_rtbMessageboxFest"
        Me.J_rtbMessageboxFest.Size = New System.Drawing.Size(250, 24)
        Me.J_rtbMessageboxFest.TabIndex = 1
        Me.J_rtbMessageboxFest.Text = "Fixed msgbox"
        '
        'J_rtbMessageboxUebergeben
        '
        Me.J_rtbMessageboxUebergeben.Checked = True
        Me.J_rtbMessageboxUebergeben.Location = New System.Drawing.Point(11, 16)
        Me.J_rtbMessageboxUebergeben.Name = "J_rtbMessageboxUebergeben"
        Me.J_rtbMessageboxUebergeben.Size = New System.Drawing.Size(250, 24)
        Me.J_rtbMessageboxUebergeben.TabIndex = 0
        Me.J_rtbMessageboxUebergeben.TabStop = True
        Me.J_rtbMessageboxUebergeben.Text = "Flexible: Select msgbox in ADbasic "
        '
        'gbModuladresse
        '
        Me.gbModuladresse.Controls.Add(Me.J_rdbcan_noMultible)
        Me.gbModuladresse.Controls.Add(Me.J_rdbcan_noFixed)
        Me.gbModuladresse.Controls.Add(Me.J_rdbcan_noFlexible)
        Me.gbModuladresse.Controls.Add(Me.J_nmbAnzCANModule)
        Me.gbModuladresse.Controls.Add(Me.J_lblAnzCANKanaele)
        Me.gbModuladresse.Controls.Add(Me.J_lblKanalnummer)
        Me.gbModuladresse.Controls.Add(Me.J_lblModuladresse)
        Me.gbModuladresse.Controls.Add(Me.J_nmbKanalnummer)
        Me.gbModuladresse.Controls.Add(Me.J_nmbModuladresse)
        Me.gbModuladresse.Location = New System.Drawing.Point(6, 160)
        Me.gbModuladresse.Name = "gbModuladresse"
        Me.gbModuladresse.Size = New System.Drawing.Size(568, 116)
        Me.gbModuladresse.TabIndex = 3
        Me.gbModuladresse.TabStop = False
        Me.gbModuladresse.Text = "Select CAN channel no."
        '
        'J_rdbcan_noMultible
        '
        Me.J_rdbcan_noMultible.AutoSize = True
        Me.J_rdbcan_noMultible.Location = New System.Drawing.Point(11, 88)
        Me.J_rdbcan_noMultible.Name = "J_rdbcan_noMultible"
        Me.J_rdbcan_noMultible.Size = New System.Drawing.Size(152, 17)
        Me.J_rdbcan_noMultible.TabIndex = 6
        Me.J_rdbcan_noMultible.TabStop = True
        Me.J_rdbcan_noMultible.Text = "Multiple channels (2,4,6,...)"
        Me.J_rdbcan_noMultible.UseVisualStyleBackColor = True
        '
        'J_rdbcan_noFixed
        '
        Me.J_rdbcan_noFixed.AutoSize = True
        Me.J_rdbcan_noFixed.Location = New System.Drawing.Point(11, 40)
        Me.J_rdbcan_noFixed.Name = "J_rdbcan_noFixed"
        Me.J_rdbcan_noFixed.Size = New System.Drawing.Size(120, 17)
        Me.J_rdbcan_noFixed.TabIndex = 1
        Me.J_rdbcan_noFixed.TabStop = True
        Me.J_rdbcan_noFixed.Text = "Single channel fixed"
        Me.J_rdbcan_noFixed.UseVisualStyleBackColor = True
        '
        'J_rdbcan_noFlexible
        '
        Me.J_rdbcan_noFlexible.AutoSize = True
        Me.J_rdbcan_noFlexible.Location = New System.Drawing.Point(11, 16)
        Me.J_rdbcan_noFlexible.Name = "J_rdbcan_noFlexible"
        Me.J_rdbcan_noFlexible.Size = New System.Drawing.Size(238, 17)
        Me.J_rdbcan_noFlexible.TabIndex = 0
        Me.J_rdbcan_noFlexible.TabStop = True
        Me.J_rdbcan_noFlexible.Text = "Flexible: set CAN channel number in ADbasic"
        Me.J_rdbcan_noFlexible.UseVisualStyleBackColor = True
        '
        'J_nmbAnzCANModule
        '
        Me.J_nmbAnzCANModule.DoubleWert = 1
        Me.J_nmbAnzCANModule.Enabled = False
        Me.J_nmbAnzCANModule.Format = "0"
        Me.J_nmbAnzCANModule.Location = New System.Drawing.Point(458, 88)
        Me.J_nmbAnzCANModule.Maximum = 15
        Me.J_nmbAnzCANModule.Minimum = 1
        Me.J_nmbAnzCANModule.Name = "J_nmbAnzCANModule"
        Me.J_nmbAnzCANModule.PruefeMaximum = True
        Me.J_nmbAnzCANModule.PruefeMinimum = True
        Me.J_nmbAnzCANModule.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbAnzCANModule.StandardWert = 1
        Me.J_nmbAnzCANModule.TabIndex = 8
        Me.J_nmbAnzCANModule.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_lblAnzCANKanaele
        '
        Me.J_lblAnzCANKanaele.AutoSize = True
        Me.J_lblAnzCANKanaele.Location = New System.Drawing.Point(275, 90)
        Me.J_lblAnzCANKanaele.Name = "J_lblAnzCANKanaele"
        Me.J_lblAnzCANKanaele.Size = New System.Drawing.Size(123, 13)
        Me.J_lblAnzCANKanaele.Speichern = False
        Me.J_lblAnzCANKanaele.TabIndex = 7
        Me.J_lblAnzCANKanaele.Text = "Number of CAN modules"
        '
        'J_lblKanalnummer
        '
        Me.J_lblKanalnummer.AutoSize = True
        Me.J_lblKanalnummer.Enabled = False
        Me.J_lblKanalnummer.Location = New System.Drawing.Point(275, 42)
        Me.J_lblKanalnummer.Name = "J_lblKanalnummer"
        Me.J_lblKanalnummer.Size = New System.Drawing.Size(108, 13)
        Me.J_lblKanalnummer.Speichern = False
        Me.J_lblKanalnummer.TabIndex = 2
        Me.J_lblKanalnummer.Text = "CAN channel number"
        '
        'J_lblModuladresse
        '
        Me.J_lblModuladresse.AutoSize = True
        Me.J_lblModuladresse.Location = New System.Drawing.Point(275, 66)
        Me.J_lblModuladresse.Name = "J_lblModuladresse"
        Me.J_lblModuladresse.Size = New System.Drawing.Size(82, 13)
        Me.J_lblModuladresse.Speichern = False
        Me.J_lblModuladresse.TabIndex = 4
        Me.J_lblModuladresse.Text = "Module address"
        '
        'J_nmbKanalnummer
        '
        Me.J_nmbKanalnummer.DoubleWert = 1
        Me.J_nmbKanalnummer.Enabled = False
        Me.J_nmbKanalnummer.Format = "0"
        Me.J_nmbKanalnummer.Location = New System.Drawing.Point(458, 40)
        Me.J_nmbKanalnummer.Maximum = 2
        Me.J_nmbKanalnummer.Minimum = 1
        Me.J_nmbKanalnummer.Name = "J_nmbKanalnummer"
        Me.J_nmbKanalnummer.PruefeMaximum = True
        Me.J_nmbKanalnummer.PruefeMinimum = True
        Me.J_nmbKanalnummer.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbKanalnummer.StandardWert = 1
        Me.J_nmbKanalnummer.TabIndex = 3
        Me.J_nmbKanalnummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_nmbModuladresse
        '
        Me.J_nmbModuladresse.DoubleWert = 1
        Me.J_nmbModuladresse.Enabled = False
        Me.J_nmbModuladresse.Format = "0"
        Me.J_nmbModuladresse.Location = New System.Drawing.Point(458, 64)
        Me.J_nmbModuladresse.Maximum = 255
        Me.J_nmbModuladresse.Minimum = 1
        Me.J_nmbModuladresse.Name = "J_nmbModuladresse"
        Me.J_nmbModuladresse.PruefeMaximum = True
        Me.J_nmbModuladresse.PruefeMinimum = True
        Me.J_nmbModuladresse.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbModuladresse.StandardWert = 1
        Me.J_nmbModuladresse.TabIndex = 5
        Me.J_nmbModuladresse.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_frmAlreVia
        '
        Me.AcceptButton = Nothing
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ButtonAbstandRechts = 3
        Me.ButtonAbstandUnten = 3
        Me.CancelButton = Nothing
        Me.ClientSize = New System.Drawing.Size(586, 703)
        Me.Controls.Add(Me.gbEinstellungen)
        Me.Englisch = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "J_frmAlreVia"
        Me.Speicherung = LorviVia.J_Form.enumSpeicherung.Aus
        Me.Text = """Create"" Options"
        Me.Controls.SetChildIndex(Me.gbEinstellungen, 0)
        Me.gbEinstellungen.ResumeLayout(False)
        Me.gbSystem.ResumeLayout(False)
        Me.gbSystem.PerformLayout()
        Me.gbExample.ResumeLayout(False)
        Me.gbFunktionsnamen.ResumeLayout(False)
        Me.gbFunktionsnamen.PerformLayout()
        Me.gbDatenspeicher.ResumeLayout(False)
        Me.gbDatenspeicher.PerformLayout()
        Me.gbMessageboxVerwaltung.ResumeLayout(False)
        Me.gbMessageboxVerwaltung.PerformLayout()
        Me.gbModuladresse.ResumeLayout(False)
        Me.gbModuladresse.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
