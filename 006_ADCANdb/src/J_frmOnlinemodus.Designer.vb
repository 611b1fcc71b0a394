<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class J_frmOnlinemodus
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(J_frmOnlinemodus))
        Me.gbOnlineeinstellungen = New System.Windows.Forms.GroupBox
        Me.J_Label3 = New LorviVia.J_Label
        Me.J_lblBaudrate = New LorviVia.J_Label
        Me.J_NmbBaudrate = New LorviVia.J_NumericBox
        Me.J_nmbSpeicherData = New LorviVia.J_NumericBox
        Me.J_lblSpeicherData = New LorviVia.J_Label
        Me.J_nmbProzessnummer = New LorviVia.J_NumericBox
        Me.J_Label1 = New LorviVia.J_Label
        Me.J_nmbFloatData = New LorviVia.J_NumericBox
        Me.J_Label9 = New LorviVia.J_Label
        Me.J_nmbLongData = New LorviVia.J_NumericBox
        Me.J_Label8 = New LorviVia.J_Label
        Me.J_drsADBasicDirectory = New LorviVia.J_Directoryselect
        Me.J_Label7 = New LorviVia.J_Label
        Me.J_drsBtlDirectory = New LorviVia.J_Directoryselect
        Me.J_Label6 = New LorviVia.J_Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.J_Label11 = New LorviVia.J_Label
        Me.J_CmbDevice_BM = New LorviVia.J_ComboBox
        Me.J_Label4 = New LorviVia.J_Label
        Me.J_CmbProzessor_BM = New LorviVia.J_ComboBox
        Me.J_Label5 = New LorviVia.J_Label
        Me.J_ChbAutoBoot_BM = New LorviVia.J_CheckBox
        Me.J_Label2 = New LorviVia.J_Label
        Me.J_CmbAlreViaSystem_BM = New LorviVia.J_ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.J_Label10 = New LorviVia.J_Label
        Me.J_ChbOnlineZulassen = New LorviVia.J_CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.J_lblKanalnummer = New LorviVia.J_Label
        Me.J_nmbKanalnummer_BM = New LorviVia.J_NumericBox
        Me.J_nmbModuladresse_BM = New LorviVia.J_NumericBox
        Me.J_lblModuladresse = New LorviVia.J_Label
        Me.J_Label12 = New LorviVia.J_Label
        Me.gbOnlineeinstellungen.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbOnlineeinstellungen
        '
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_Label3)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_lblBaudrate)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_NmbBaudrate)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_nmbSpeicherData)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_lblSpeicherData)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_nmbProzessnummer)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_Label1)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_nmbFloatData)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_Label9)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_nmbLongData)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_Label8)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_drsADBasicDirectory)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_Label7)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_drsBtlDirectory)
        Me.gbOnlineeinstellungen.Controls.Add(Me.J_Label6)
        Me.gbOnlineeinstellungen.Location = New System.Drawing.Point(6, 286)
        Me.gbOnlineeinstellungen.Name = "gbOnlineeinstellungen"
        Me.gbOnlineeinstellungen.Size = New System.Drawing.Size(582, 227)
        Me.gbOnlineeinstellungen.TabIndex = 5
        Me.gbOnlineeinstellungen.TabStop = False
        Me.gbOnlineeinstellungen.Text = "Bus monitor process"
        '
        'J_Label3
        '
        Me.J_Label3.AutoSize = True
        Me.J_Label3.Location = New System.Drawing.Point(8, 144)
        Me.J_Label3.Name = "J_Label3"
        Me.J_Label3.Size = New System.Drawing.Size(119, 13)
        Me.J_Label3.Speichern = False
        Me.J_Label3.TabIndex = 8
        Me.J_Label3.Text = "Numbers of data arrays:"
        '
        'J_lblBaudrate
        '
        Me.J_lblBaudrate.AutoSize = True
        Me.J_lblBaudrate.Location = New System.Drawing.Point(8, 24)
        Me.J_lblBaudrate.Name = "J_lblBaudrate"
        Me.J_lblBaudrate.Size = New System.Drawing.Size(53, 13)
        Me.J_lblBaudrate.Speichern = False
        Me.J_lblBaudrate.TabIndex = 0
        Me.J_lblBaudrate.Text = "Baud rate"
        '
        'J_NmbBaudrate
        '
        Me.J_NmbBaudrate.DoubleWert = 500000.0R
        Me.J_NmbBaudrate.Format = "0"
        Me.J_NmbBaudrate.Location = New System.Drawing.Point(112, 19)
        Me.J_NmbBaudrate.Maximum = 1000000.0R
        Me.J_NmbBaudrate.Minimum = 1.0R
        Me.J_NmbBaudrate.Name = "J_NmbBaudrate"
        Me.J_NmbBaudrate.PruefeMaximum = True
        Me.J_NmbBaudrate.PruefeMinimum = True
        Me.J_NmbBaudrate.Size = New System.Drawing.Size(100, 20)
        Me.J_NmbBaudrate.StandardWert = 500000.0R
        Me.J_NmbBaudrate.TabIndex = 1
        Me.J_NmbBaudrate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_nmbSpeicherData
        '
        Me.J_nmbSpeicherData.DoubleWert = 200.0R
        Me.J_nmbSpeicherData.Format = "0"
        Me.J_nmbSpeicherData.Location = New System.Drawing.Point(376, 199)
        Me.J_nmbSpeicherData.Maximum = 200.0R
        Me.J_nmbSpeicherData.Minimum = 1.0R
        Me.J_nmbSpeicherData.Name = "J_nmbSpeicherData"
        Me.J_nmbSpeicherData.PruefeMaximum = True
        Me.J_nmbSpeicherData.PruefeMinimum = True
        Me.J_nmbSpeicherData.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbSpeicherData.StandardWert = 200.0R
        Me.J_nmbSpeicherData.TabIndex = 14
        Me.J_nmbSpeicherData.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_lblSpeicherData
        '
        Me.J_lblSpeicherData.AutoSize = True
        Me.J_lblSpeicherData.Location = New System.Drawing.Point(270, 202)
        Me.J_lblSpeicherData.Name = "J_lblSpeicherData"
        Me.J_lblSpeicherData.Size = New System.Drawing.Size(52, 13)
        Me.J_lblSpeicherData.Speichern = False
        Me.J_lblSpeicherData.TabIndex = 13
        Me.J_lblSpeicherData.Text = "All values"
        '
        'J_nmbProzessnummer
        '
        Me.J_nmbProzessnummer.DoubleWert = 1.0R
        Me.J_nmbProzessnummer.Format = "0"
        Me.J_nmbProzessnummer.Location = New System.Drawing.Point(112, 51)
        Me.J_nmbProzessnummer.Maximum = 10.0R
        Me.J_nmbProzessnummer.Minimum = 1.0R
        Me.J_nmbProzessnummer.Name = "J_nmbProzessnummer"
        Me.J_nmbProzessnummer.PruefeMaximum = True
        Me.J_nmbProzessnummer.PruefeMinimum = True
        Me.J_nmbProzessnummer.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbProzessnummer.StandardWert = 1.0R
        Me.J_nmbProzessnummer.TabIndex = 3
        Me.J_nmbProzessnummer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_Label1
        '
        Me.J_Label1.AutoSize = True
        Me.J_Label1.Location = New System.Drawing.Point(8, 54)
        Me.J_Label1.Name = "J_Label1"
        Me.J_Label1.Size = New System.Drawing.Size(83, 13)
        Me.J_Label1.Speichern = False
        Me.J_Label1.TabIndex = 2
        Me.J_Label1.Text = "Process number"
        '
        'J_nmbFloatData
        '
        Me.J_nmbFloatData.DoubleWert = 199.0R
        Me.J_nmbFloatData.Format = "0"
        Me.J_nmbFloatData.Location = New System.Drawing.Point(376, 169)
        Me.J_nmbFloatData.Maximum = 200.0R
        Me.J_nmbFloatData.Minimum = 1.0R
        Me.J_nmbFloatData.Name = "J_nmbFloatData"
        Me.J_nmbFloatData.PruefeMaximum = True
        Me.J_nmbFloatData.PruefeMinimum = True
        Me.J_nmbFloatData.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbFloatData.StandardWert = 199.0R
        Me.J_nmbFloatData.TabIndex = 12
        Me.J_nmbFloatData.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_Label9
        '
        Me.J_Label9.AutoSize = True
        Me.J_Label9.Location = New System.Drawing.Point(270, 172)
        Me.J_Label9.Name = "J_Label9"
        Me.J_Label9.Size = New System.Drawing.Size(64, 13)
        Me.J_Label9.Speichern = False
        Me.J_Label9.TabIndex = 11
        Me.J_Label9.Text = "Float values"
        '
        'J_nmbLongData
        '
        Me.J_nmbLongData.DoubleWert = 198.0R
        Me.J_nmbLongData.Format = "0"
        Me.J_nmbLongData.Location = New System.Drawing.Point(376, 141)
        Me.J_nmbLongData.Maximum = 200.0R
        Me.J_nmbLongData.Minimum = 1.0R
        Me.J_nmbLongData.Name = "J_nmbLongData"
        Me.J_nmbLongData.PruefeMaximum = True
        Me.J_nmbLongData.PruefeMinimum = True
        Me.J_nmbLongData.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbLongData.StandardWert = 198.0R
        Me.J_nmbLongData.TabIndex = 10
        Me.J_nmbLongData.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_Label8
        '
        Me.J_Label8.AutoSize = True
        Me.J_Label8.Location = New System.Drawing.Point(270, 144)
        Me.J_Label8.Name = "J_Label8"
        Me.J_Label8.Size = New System.Drawing.Size(65, 13)
        Me.J_Label8.Speichern = False
        Me.J_Label8.TabIndex = 9
        Me.J_Label8.Text = "Long values"
        '
        'J_drsADBasicDirectory
        '
        Me.J_drsADBasicDirectory.Location = New System.Drawing.Point(112, 112)
        Me.J_drsADBasicDirectory.Name = "J_drsADBasicDirectory"
        Me.J_drsADBasicDirectory.Size = New System.Drawing.Size(454, 20)
        Me.J_drsADBasicDirectory.Standardwert = "C:\ALREVIA\ADBasic"
        Me.J_drsADBasicDirectory.TabIndex = 7
        Me.J_drsADBasicDirectory.TabStop = False
        Me.J_drsADBasicDirectory.Titel = "ADBaisc-Directory"
        Me.J_drsADBasicDirectory.Verzeichnis = "C:\ALREVIA\ADBasic"
        '
        'J_Label7
        '
        Me.J_Label7.AutoSize = True
        Me.J_Label7.Location = New System.Drawing.Point(8, 114)
        Me.J_Label7.Name = "J_Label7"
        Me.J_Label7.Size = New System.Drawing.Size(90, 13)
        Me.J_Label7.Speichern = False
        Me.J_Label7.TabIndex = 6
        Me.J_Label7.Text = "ADbasic directory"
        '
        'J_drsBtlDirectory
        '
        Me.J_drsBtlDirectory.Location = New System.Drawing.Point(112, 82)
        Me.J_drsBtlDirectory.Name = "J_drsBtlDirectory"
        Me.J_drsBtlDirectory.Size = New System.Drawing.Size(454, 20)
        Me.J_drsBtlDirectory.Standardwert = "C:\ALREVIA"
        Me.J_drsBtlDirectory.TabIndex = 5
        Me.J_drsBtlDirectory.TabStop = False
        Me.J_drsBtlDirectory.Titel = "BTL-Directory"
        Me.J_drsBtlDirectory.Verzeichnis = "C:\ALREVIA"
        '
        'J_Label6
        '
        Me.J_Label6.AutoSize = True
        Me.J_Label6.Location = New System.Drawing.Point(8, 84)
        Me.J_Label6.Name = "J_Label6"
        Me.J_Label6.Size = New System.Drawing.Size(62, 13)
        Me.J_Label6.Speichern = False
        Me.J_Label6.TabIndex = 4
        Me.J_Label6.Text = "Btl directory"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.J_Label11)
        Me.GroupBox3.Controls.Add(Me.J_CmbDevice_BM)
        Me.GroupBox3.Controls.Add(Me.J_Label4)
        Me.GroupBox3.Controls.Add(Me.J_CmbProzessor_BM)
        Me.GroupBox3.Controls.Add(Me.J_Label5)
        Me.GroupBox3.Controls.Add(Me.J_ChbAutoBoot_BM)
        Me.GroupBox3.Controls.Add(Me.J_Label2)
        Me.GroupBox3.Controls.Add(Me.J_CmbAlreViaSystem_BM)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 90)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(582, 109)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "AlreVia System"
        '
        'J_Label11
        '
        Me.J_Label11.AutoSize = True
        Me.J_Label11.Location = New System.Drawing.Point(270, 85)
        Me.J_Label11.Name = "J_Label11"
        Me.J_Label11.Size = New System.Drawing.Size(26, 13)
        Me.J_Label11.Speichern = False
        Me.J_Label11.TabIndex = 7
        Me.J_Label11.Text = "Hex"
        '
        'J_CmbDevice_BM
        '
        Me.J_CmbDevice_BM.ItemHeight = 13
        Me.J_CmbDevice_BM.Location = New System.Drawing.Point(112, 82)
        Me.J_CmbDevice_BM.Name = "J_CmbDevice_BM"
        Me.J_CmbDevice_BM.Size = New System.Drawing.Size(100, 21)
        Me.J_CmbDevice_BM.StandardWert = "1"
        Me.J_CmbDevice_BM.TabIndex = 6
        '
        'J_Label4
        '
        Me.J_Label4.AutoSize = True
        Me.J_Label4.Location = New System.Drawing.Point(8, 84)
        Me.J_Label4.Name = "J_Label4"
        Me.J_Label4.Size = New System.Drawing.Size(58, 13)
        Me.J_Label4.Speichern = False
        Me.J_Label4.TabIndex = 5
        Me.J_Label4.Text = "DeviceNo."
        '
        'J_CmbProzessor_BM
        '
        Me.J_CmbProzessor_BM.ItemHeight = 13
        Me.J_CmbProzessor_BM.Items.AddRange(New Object() {"T9", "T10", "T11", "T12"})
        Me.J_CmbProzessor_BM.Location = New System.Drawing.Point(112, 51)
        Me.J_CmbProzessor_BM.Name = "J_CmbProzessor_BM"
        Me.J_CmbProzessor_BM.Size = New System.Drawing.Size(100, 21)
        Me.J_CmbProzessor_BM.StandardWert = "T9"
        Me.J_CmbProzessor_BM.TabIndex = 4
        Me.J_CmbProzessor_BM.Text = "T9"
        '
        'J_Label5
        '
        Me.J_Label5.AutoSize = True
        Me.J_Label5.Location = New System.Drawing.Point(8, 54)
        Me.J_Label5.Name = "J_Label5"
        Me.J_Label5.Size = New System.Drawing.Size(54, 13)
        Me.J_Label5.Speichern = False
        Me.J_Label5.TabIndex = 3
        Me.J_Label5.Text = "Processor"
        '
        'J_ChbAutoBoot_BM
        '
        Me.J_ChbAutoBoot_BM.Location = New System.Drawing.Point(273, 22)
        Me.J_ChbAutoBoot_BM.Name = "J_ChbAutoBoot_BM"
        Me.J_ChbAutoBoot_BM.Size = New System.Drawing.Size(152, 24)
        Me.J_ChbAutoBoot_BM.StandardWert = System.Windows.Forms.CheckState.Checked
        Me.J_ChbAutoBoot_BM.TabIndex = 2
        Me.J_ChbAutoBoot_BM.Text = "Boot AlreVia system"
        '
        'J_Label2
        '
        Me.J_Label2.AutoSize = True
        Me.J_Label2.Location = New System.Drawing.Point(8, 24)
        Me.J_Label2.Name = "J_Label2"
        Me.J_Label2.Size = New System.Drawing.Size(41, 13)
        Me.J_Label2.Speichern = False
        Me.J_Label2.TabIndex = 0
        Me.J_Label2.Text = "System"
        '
        'J_CmbAlreViaSystem_BM
        '
        Me.J_CmbAlreViaSystem_BM.FormattingEnabled = True
        Me.J_CmbAlreViaSystem_BM.Items.AddRange(New Object() {"AlreViaLight", "AlreViaGold", "AlreViaGold II", "AlreViaPro", "AlreViaPro II"})
        Me.J_CmbAlreViaSystem_BM.Location = New System.Drawing.Point(112, 19)
        Me.J_CmbAlreViaSystem_BM.Name = "J_CmbAlreViaSystem_BM"
        Me.J_CmbAlreViaSystem_BM.Size = New System.Drawing.Size(101, 21)
        Me.J_CmbAlreViaSystem_BM.StandardListe.AddRange(New String() {"AlreViaLight", "AlreViaGold", "AlreViaGold II", "AlreViaPro", "AlreViaPro II"})
        Me.J_CmbAlreViaSystem_BM.TabIndex = 1
        Me.J_CmbAlreViaSystem_BM.Text = "AlreViaPro II"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.J_Label10)
        Me.GroupBox1.Controls.Add(Me.J_ChbOnlineZulassen)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(582, 73)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Bus monitor"
        '
        'J_Label10
        '
        Me.J_Label10.AutoEllipsis = True
        Me.J_Label10.Location = New System.Drawing.Point(138, 21)
        Me.J_Label10.Name = "J_Label10"
        Me.J_Label10.Size = New System.Drawing.Size(415, 40)
        Me.J_Label10.Speichern = False
        Me.J_Label10.TabIndex = 1
        Me.J_Label10.Text = resources.GetString("J_Label10.Text")
        '
        'J_ChbOnlineZulassen
        '
        Me.J_ChbOnlineZulassen.Location = New System.Drawing.Point(11, 16)
        Me.J_ChbOnlineZulassen.Name = "J_ChbOnlineZulassen"
        Me.J_ChbOnlineZulassen.Size = New System.Drawing.Size(152, 24)
        Me.J_ChbOnlineZulassen.TabIndex = 0
        Me.J_ChbOnlineZulassen.Text = "Enable bus monitor"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.J_lblKanalnummer)
        Me.GroupBox2.Controls.Add(Me.J_nmbKanalnummer_BM)
        Me.GroupBox2.Controls.Add(Me.J_nmbModuladresse_BM)
        Me.GroupBox2.Controls.Add(Me.J_lblModuladresse)
        Me.GroupBox2.Controls.Add(Me.J_Label12)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 205)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(582, 73)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "CAN channel no."
        '
        'J_lblKanalnummer
        '
        Me.J_lblKanalnummer.AutoSize = True
        Me.J_lblKanalnummer.Location = New System.Drawing.Point(270, 46)
        Me.J_lblKanalnummer.Name = "J_lblKanalnummer"
        Me.J_lblKanalnummer.Size = New System.Drawing.Size(84, 13)
        Me.J_lblKanalnummer.Speichern = False
        Me.J_lblKanalnummer.TabIndex = 3
        Me.J_lblKanalnummer.Text = "Channel number"
        '
        'J_nmbKanalnummer_BM
        '
        Me.J_nmbKanalnummer_BM.DoubleWert = 1.0R
        Me.J_nmbKanalnummer_BM.Format = "0"
        Me.J_nmbKanalnummer_BM.Location = New System.Drawing.Point(376, 43)
        Me.J_nmbKanalnummer_BM.Maximum = 2.0R
        Me.J_nmbKanalnummer_BM.Minimum = 1.0R
        Me.J_nmbKanalnummer_BM.Name = "J_nmbKanalnummer_BM"
        Me.J_nmbKanalnummer_BM.PruefeMaximum = True
        Me.J_nmbKanalnummer_BM.PruefeMinimum = True
        Me.J_nmbKanalnummer_BM.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbKanalnummer_BM.StandardWert = 1.0R
        Me.J_nmbKanalnummer_BM.TabIndex = 4
        Me.J_nmbKanalnummer_BM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_nmbModuladresse_BM
        '
        Me.J_nmbModuladresse_BM.DoubleWert = 1.0R
        Me.J_nmbModuladresse_BM.Format = "0"
        Me.J_nmbModuladresse_BM.Location = New System.Drawing.Point(112, 43)
        Me.J_nmbModuladresse_BM.Maximum = 255.0R
        Me.J_nmbModuladresse_BM.Minimum = 1.0R
        Me.J_nmbModuladresse_BM.Name = "J_nmbModuladresse_BM"
        Me.J_nmbModuladresse_BM.PruefeMaximum = True
        Me.J_nmbModuladresse_BM.PruefeMinimum = True
        Me.J_nmbModuladresse_BM.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbModuladresse_BM.StandardWert = 1.0R
        Me.J_nmbModuladresse_BM.TabIndex = 2
        Me.J_nmbModuladresse_BM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_lblModuladresse
        '
        Me.J_lblModuladresse.AutoSize = True
        Me.J_lblModuladresse.Location = New System.Drawing.Point(8, 46)
        Me.J_lblModuladresse.Name = "J_lblModuladresse"
        Me.J_lblModuladresse.Size = New System.Drawing.Size(82, 13)
        Me.J_lblModuladresse.Speichern = False
        Me.J_lblModuladresse.TabIndex = 1
        Me.J_lblModuladresse.Text = "Module address"
        '
        'J_Label12
        '
        Me.J_Label12.Location = New System.Drawing.Point(8, 22)
        Me.J_Label12.Name = "J_Label12"
        Me.J_Label12.Size = New System.Drawing.Size(571, 13)
        Me.J_Label12.Speichern = False
        Me.J_Label12.TabIndex = 0
        Me.J_Label12.Text = "The bus monitor process requires the use of one CAN channel. This channel may not be used for other purposes."
        '
        'J_frmOnlinemodus
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ButtonAbstandRechts = 5
        Me.ButtonAbstandUnten = 5
        Me.ClientSize = New System.Drawing.Size(593, 546)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.gbOnlineeinstellungen)
        Me.Englisch = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "J_frmOnlinemodus"
        Me.Speicherung = CType(0, LorviVia.J_Form.enumSpeicherung)
        Me.Text = "Bus Monitor Options"
        Me.Controls.SetChildIndex(Me.gbOnlineeinstellungen, 0)
        Me.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.GroupBox2, 0)
        Me.gbOnlineeinstellungen.ResumeLayout(False)
        Me.gbOnlineeinstellungen.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbOnlineeinstellungen As System.Windows.Forms.GroupBox
    Friend WithEvents J_nmbFloatData As LorviVia.J_NumericBox
    Friend WithEvents J_Label9 As LorviVia.J_Label
    Friend WithEvents J_nmbLongData As LorviVia.J_NumericBox
    Friend WithEvents J_drsADBasicDirectory As LorviVia.J_Directoryselect
    Friend WithEvents J_Label7 As LorviVia.J_Label
    Friend WithEvents J_drsBtlDirectory As LorviVia.J_Directoryselect
    Friend WithEvents J_Label6 As LorviVia.J_Label
    Friend WithEvents J_Label1 As LorviVia.J_Label
    Friend WithEvents J_nmbProzessnummer As LorviVia.J_NumericBox
    Friend WithEvents J_nmbSpeicherData As LorviVia.J_NumericBox
    Friend WithEvents J_lblSpeicherData As LorviVia.J_Label
    Friend WithEvents J_lblBaudrate As LorviVia.J_Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents J_Label2 As LorviVia.J_Label
    Friend WithEvents J_CmbAlreViaSystem_BM As LorviVia.J_ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents J_ChbOnlineZulassen As LorviVia.J_CheckBox
    Friend WithEvents J_Label10 As LorviVia.J_Label
    Friend WithEvents J_Label11 As LorviVia.J_Label
    Friend WithEvents J_CmbDevice_BM As LorviVia.J_ComboBox
    Friend WithEvents J_Label4 As LorviVia.J_Label
    Friend WithEvents J_CmbProzessor_BM As LorviVia.J_ComboBox
    Friend WithEvents J_Label5 As LorviVia.J_Label
    Friend WithEvents J_ChbAutoBoot_BM As LorviVia.J_CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents J_lblKanalnummer As LorviVia.J_Label
    Friend WithEvents J_nmbKanalnummer_BM As LorviVia.J_NumericBox
    Friend WithEvents J_nmbModuladresse_BM As LorviVia.J_NumericBox
    Friend WithEvents J_lblModuladresse As LorviVia.J_Label
    Friend WithEvents J_Label12 As LorviVia.J_Label
    Friend WithEvents J_Label3 As LorviVia.J_Label
    Friend WithEvents J_Label8 As LorviVia.J_Label
    Friend WithEvents J_NmbBaudrate As LorviVia.J_NumericBox
End Class
