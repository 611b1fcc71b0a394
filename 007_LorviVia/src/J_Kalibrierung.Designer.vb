<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class J_Kalibrierung
#Region " Windows Form-Designer generierter Code "

    Friend WithEvents J_LblNummer As J_Label
    Friend WithEvents J_LblGroesse As J_Label
    Friend WithEvents J_LblEinheit As J_Label
    Friend WithEvents J_LblVerstaerkung As J_Label
    Friend WithEvents J_LblOffset As J_Label
    Friend WithEvents J_LblTara As J_Label
    Friend WithEvents GrbAnalogIn As System.Windows.Forms.GroupBox
    Friend WithEvents UserKalEingang1 As Kalibrierung
    Public WithEvents GrbAnwenderBereich As System.Windows.Forms.GroupBox
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist nur mit dem Windows Form-Designer möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(J_Kalibrierung))
        Me.GrbAnalogIn = New System.Windows.Forms.GroupBox
        Me.J_LblTara = New J_Label
        Me.J_LblOffset = New J_Label
        Me.J_LblVerstaerkung = New J_Label
        Me.J_LblEinheit = New J_Label
        Me.J_LblGroesse = New J_Label
        Me.J_LblNummer = New J_Label
        Me.UserKalEingang1 = New Kalibrierung
        Me.GrbAnwenderBereich = New System.Windows.Forms.GroupBox
        Me.GrbAnalogIn.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrbAnalogIn
        '
        Me.GrbAnalogIn.Controls.Add(Me.J_LblTara)
        Me.GrbAnalogIn.Controls.Add(Me.J_LblOffset)
        Me.GrbAnalogIn.Controls.Add(Me.J_LblVerstaerkung)
        Me.GrbAnalogIn.Controls.Add(Me.J_LblEinheit)
        Me.GrbAnalogIn.Controls.Add(Me.J_LblGroesse)
        Me.GrbAnalogIn.Controls.Add(Me.J_LblNummer)
        Me.GrbAnalogIn.Controls.Add(Me.UserKalEingang1)
        Me.GrbAnalogIn.Dock = System.Windows.Forms.DockStyle.Top
        Me.GrbAnalogIn.Location = New System.Drawing.Point(4, 4)
        Me.GrbAnalogIn.Margin = New System.Windows.Forms.Padding(0)
        Me.GrbAnalogIn.Name = "GrbAnalogIn"
        Me.GrbAnalogIn.Padding = New System.Windows.Forms.Padding(0)
        Me.GrbAnalogIn.Size = New System.Drawing.Size(622, 80)
        Me.GrbAnalogIn.TabIndex = 3
        Me.GrbAnalogIn.TabStop = False
        Me.GrbAnalogIn.Text = "Kanäle des AlreVia-Systems"
        '
        'J_LblTara
        '
        Me.J_LblTara.Location = New System.Drawing.Point(416, 16)
        Me.J_LblTara.Merken = False
        Me.J_LblTara.Name = "J_LblTara"
        Me.J_LblTara.SetzeStandard = False
        Me.J_LblTara.Size = New System.Drawing.Size(80, 16)
        Me.J_LblTara.Speichern = False
        Me.J_LblTara.TabIndex = 6
        Me.J_LblTara.Text = "Tara"
        Me.J_LblTara.Visible = False
        '
        'J_LblOffset
        '
        Me.J_LblOffset.Location = New System.Drawing.Point(320, 16)
        Me.J_LblOffset.Merken = False
        Me.J_LblOffset.Name = "J_LblOffset"
        Me.J_LblOffset.SetzeStandard = False
        Me.J_LblOffset.Size = New System.Drawing.Size(80, 16)
        Me.J_LblOffset.Speichern = False
        Me.J_LblOffset.TabIndex = 5
        Me.J_LblOffset.Text = "Offset"
        '
        'J_LblVerstaerkung
        '
        Me.J_LblVerstaerkung.Location = New System.Drawing.Point(224, 16)
        Me.J_LblVerstaerkung.Merken = False
        Me.J_LblVerstaerkung.Name = "J_LblVerstaerkung"
        Me.J_LblVerstaerkung.SetzeStandard = False
        Me.J_LblVerstaerkung.Size = New System.Drawing.Size(80, 16)
        Me.J_LblVerstaerkung.Speichern = False
        Me.J_LblVerstaerkung.TabIndex = 4
        Me.J_LblVerstaerkung.Text = "Verstärkung"
        '
        'J_LblEinheit
        '
        Me.J_LblEinheit.Location = New System.Drawing.Point(128, 16)
        Me.J_LblEinheit.Merken = False
        Me.J_LblEinheit.Name = "J_LblEinheit"
        Me.J_LblEinheit.SetzeStandard = False
        Me.J_LblEinheit.Size = New System.Drawing.Size(80, 16)
        Me.J_LblEinheit.Speichern = False
        Me.J_LblEinheit.TabIndex = 3
        Me.J_LblEinheit.Text = "Einheit"
        '
        'J_LblGroesse
        '
        Me.J_LblGroesse.Location = New System.Drawing.Point(32, 16)
        Me.J_LblGroesse.Merken = False
        Me.J_LblGroesse.Name = "J_LblGroesse"
        Me.J_LblGroesse.SetzeStandard = False
        Me.J_LblGroesse.Size = New System.Drawing.Size(80, 16)
        Me.J_LblGroesse.Speichern = False
        Me.J_LblGroesse.TabIndex = 2
        Me.J_LblGroesse.Text = "Grösse"
        '
        'J_LblNummer
        '
        Me.J_LblNummer.Location = New System.Drawing.Point(8, 16)
        Me.J_LblNummer.Merken = False
        Me.J_LblNummer.Name = "J_LblNummer"
        Me.J_LblNummer.SetzeStandard = False
        Me.J_LblNummer.Size = New System.Drawing.Size(24, 16)
        Me.J_LblNummer.Speichern = False
        Me.J_LblNummer.TabIndex = 1
        Me.J_LblNummer.Text = "Nr."
        '
        'UserKalEingang1
        '
        Me.UserKalEingang1.Einheit = ""
        Me.UserKalEingang1.Format = Nothing
        Me.UserKalEingang1.Groesse = ""
        Me.UserKalEingang1.Location = New System.Drawing.Point(8, 32)
        Me.UserKalEingang1.Name = "UserKalEingang1"
        Me.UserKalEingang1.Nummer = 1
        Me.UserKalEingang1.Nummerierung = True
        Me.UserKalEingang1.Offset = 0
        Me.UserKalEingang1.Size = New System.Drawing.Size(498, 19)
        Me.UserKalEingang1.TabIndex = 0
        Me.UserKalEingang1.Tara = 0
        Me.UserKalEingang1.Tarierung = False
        Me.UserKalEingang1.Verstaerkung = 1
        '
        'GrbAnwenderBereich
        '
        Me.GrbAnwenderBereich.Location = New System.Drawing.Point(0, 112)
        Me.GrbAnwenderBereich.Name = "GrbAnwenderBereich"
        Me.GrbAnwenderBereich.Size = New System.Drawing.Size(512, 256)
        Me.GrbAnwenderBereich.TabIndex = 4
        Me.GrbAnwenderBereich.TabStop = False
        '
        'J_Kalibrierung
        '
        Me.AcceptButton = Nothing
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ButtonAbstandRechts = 4
        Me.ButtonAbstandUnten = 4
        Me.CancelButton = Nothing
        Me.ClientSize = New System.Drawing.Size(630, 413)
        Me.Controls.Add(Me.GrbAnwenderBereich)
        Me.Controls.Add(Me.GrbAnalogIn)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "J_Kalibrierung"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.Sicherheitsabfrage = True
        Me.Speicherung = J_Form.enumSpeicherung.Kalibrierung
        Me.Text = "Kalibrierung"
        Me.Controls.SetChildIndex(Me.GrbAnalogIn, 0)
        Me.Controls.SetChildIndex(Me.GrbAnwenderBereich, 0)
        Me.GrbAnalogIn.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
