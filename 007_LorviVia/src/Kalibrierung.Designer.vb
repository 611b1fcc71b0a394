Partial Friend Class Kalibrierung
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents J_TxtGroesse As LorviVia.J_TextBox
    Friend WithEvents J_TxtEinheit As LorviVia.J_TextBox
    Friend WithEvents J_NmcVerstaerkung As LorviVia.J_NumericBox
    Friend WithEvents J_NmcOffset As LorviVia.J_NumericBox
    Friend WithEvents J_NmcTara As LorviVia.J_NumericBox
    Friend WithEvents J_LblNummer As LorviVia.J_Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.J_LblNummer = New LorviVia.J_Label
        Me.J_NmcTara = New LorviVia.J_NumericBox
        Me.J_NmcOffset = New LorviVia.J_NumericBox
        Me.J_NmcVerstaerkung = New LorviVia.J_NumericBox
        Me.J_TxtEinheit = New LorviVia.J_TextBox
        Me.J_TxtGroesse = New LorviVia.J_TextBox
        Me.SuspendLayout()
        '
        'J_LblNummer
        '
        Me.J_LblNummer.Location = New System.Drawing.Point(16, 4)
        Me.J_LblNummer.Merken = False
        Me.J_LblNummer.Name = "J_LblNummer"
        Me.J_LblNummer.SetzeStandard = False
        Me.J_LblNummer.Size = New System.Drawing.Size(24, 16)
        Me.J_LblNummer.Speichern = False
        Me.J_LblNummer.TabIndex = 91
        Me.J_LblNummer.Text = "99"
        '
        'J_NmcTara
        '
        Me.J_NmcTara.DoubleWert = 0
        Me.J_NmcTara.Location = New System.Drawing.Point(312, 0)
        Me.J_NmcTara.Maximum = 0
        Me.J_NmcTara.Minimum = 0
        Me.J_NmcTara.Name = "J_NmcTara"
        Me.J_NmcTara.ReadOnly = True
        Me.J_NmcTara.Size = New System.Drawing.Size(60, 20)
        Me.J_NmcTara.StandardWert = 0
        Me.J_NmcTara.TabIndex = 90
        Me.J_NmcTara.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.J_NmcTara, "Tarierungswert aus dem Einrichtfenster. Wird hier nur angezeigt")
        Me.J_NmcTara.Visible = False
        '
        'J_NmcOffset
        '
        Me.J_NmcOffset.DoubleWert = 0
        Me.J_NmcOffset.Location = New System.Drawing.Point(246, 0)
        Me.J_NmcOffset.Maximum = 0
        Me.J_NmcOffset.Minimum = 0
        Me.J_NmcOffset.Name = "J_NmcOffset"
        Me.J_NmcOffset.Size = New System.Drawing.Size(60, 20)
        Me.J_NmcOffset.StandardWert = 0
        Me.J_NmcOffset.TabIndex = 89
        Me.J_NmcOffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.J_NmcOffset, "Offset des Kanals. Dient zur Umrechnung der gemessenen Spannung in die physikalis" & _
                "ch erfasste Größe. Eingabewert erfolgt in der Einheit der Größe.")
        '
        'J_NmcVerstaerkung
        '
        Me.J_NmcVerstaerkung.DoubleWert = 1
        Me.J_NmcVerstaerkung.Location = New System.Drawing.Point(182, 0)
        Me.J_NmcVerstaerkung.Maximum = 0
        Me.J_NmcVerstaerkung.Minimum = 0
        Me.J_NmcVerstaerkung.Name = "J_NmcVerstaerkung"
        Me.J_NmcVerstaerkung.PruefeMinimum = True
        Me.J_NmcVerstaerkung.Size = New System.Drawing.Size(60, 20)
        Me.J_NmcVerstaerkung.StandardWert = 1
        Me.J_NmcVerstaerkung.TabIndex = 88
        Me.J_NmcVerstaerkung.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip.SetToolTip(Me.J_NmcVerstaerkung, "Verstärkungsfaktor des Kanals. Dient zur Umrechnung der gemessenen Spannung in di" & _
                "e physikalisch erfasste Größe. Eingabewert entspricht 10 V.")
        '
        'J_TxtEinheit
        '
        Me.J_TxtEinheit.Location = New System.Drawing.Point(117, 0)
        Me.J_TxtEinheit.Name = "J_TxtEinheit"
        Me.J_TxtEinheit.Size = New System.Drawing.Size(60, 20)
        Me.J_TxtEinheit.TabIndex = 87
        Me.ToolTip.SetToolTip(Me.J_TxtEinheit, "Einheit des Kanals. Dient in anderen Programmteilen zur Beschriftung.")
        '
        'J_TxtGroesse
        '
        Me.J_TxtGroesse.Location = New System.Drawing.Point(52, 0)
        Me.J_TxtGroesse.Name = "J_TxtGroesse"
        Me.J_TxtGroesse.Size = New System.Drawing.Size(60, 20)
        Me.J_TxtGroesse.TabIndex = 86
        Me.ToolTip.SetToolTip(Me.J_TxtGroesse, "Physikalische Groesse des Kanals. Dient in anderen Programmteilen zur Beschriftu" & _
                "ng.")
        '
        'Kalibrierung
        '
        Me.Controls.Add(Me.J_LblNummer)
        Me.Controls.Add(Me.J_NmcTara)
        Me.Controls.Add(Me.J_NmcOffset)
        Me.Controls.Add(Me.J_NmcVerstaerkung)
        Me.Controls.Add(Me.J_TxtEinheit)
        Me.Controls.Add(Me.J_TxtGroesse)
        Me.Name = "Kalibrierung"
        Me.Size = New System.Drawing.Size(392, 32)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
