Option Strict On

Partial Class J_Multianzeige
    Inherits System.Windows.Forms.Control

    'UserControl überschreibt den Löschvorgang zum Bereinigen der Komponentenliste.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Erforderlich für den Windows-Formular-Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows-Formular-Designer erforderlich
    'Das Bearbeiten ist mit dem Windows-Formular-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents ToolTip_intern As System.Windows.Forms.ToolTip
    Friend WithEvents lblUbeschriftung3 As System.Windows.Forms.Label
    Friend WithEvents lblUbeschriftung2 As System.Windows.Forms.Label
    Friend WithEvents lblUbeschriftung1 As System.Windows.Forms.Label
    Friend WithEvents lblAnzeigeWert As System.Windows.Forms.Label
    Friend WithEvents lblBeschriftung As System.Windows.Forms.Label
    Friend WithEvents lblUwert2 As System.Windows.Forms.Label
    Friend WithEvents lblUwert3 As System.Windows.Forms.Label
    Friend WithEvents lblUwert1 As System.Windows.Forms.Label
    Friend WithEvents Panel As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.lblUbeschriftung3 = New System.Windows.Forms.Label
        Me.lblUbeschriftung2 = New System.Windows.Forms.Label
        Me.lblUbeschriftung1 = New System.Windows.Forms.Label
        Me.lblAnzeigeWert = New System.Windows.Forms.Label
        Me.lblBeschriftung = New System.Windows.Forms.Label
        Me.lblUwert2 = New System.Windows.Forms.Label
        Me.lblUwert3 = New System.Windows.Forms.Label
        Me.lblUwert1 = New System.Windows.Forms.Label
        Me.Panel = New System.Windows.Forms.Panel
        Me.ToolTip_intern = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUbeschriftung3
        '
        Me.lblUbeschriftung3.BackColor = System.Drawing.Color.LimeGreen
        Me.lblUbeschriftung3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblUbeschriftung3.ForeColor = System.Drawing.Color.Black
        Me.lblUbeschriftung3.Location = New System.Drawing.Point(95, 17)
        Me.lblUbeschriftung3.Name = "lblUbeschriftung3"
        Me.lblUbeschriftung3.Size = New System.Drawing.Size(46, 24)
        Me.lblUbeschriftung3.TabIndex = 11
        Me.lblUbeschriftung3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUbeschriftung2
        '
        Me.lblUbeschriftung2.BackColor = System.Drawing.Color.LimeGreen
        Me.lblUbeschriftung2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblUbeschriftung2.ForeColor = System.Drawing.Color.Black
        Me.lblUbeschriftung2.Location = New System.Drawing.Point(298, 17)
        Me.lblUbeschriftung2.Name = "lblUbeschriftung2"
        Me.lblUbeschriftung2.Size = New System.Drawing.Size(46, 24)
        Me.lblUbeschriftung2.TabIndex = 10
        Me.lblUbeschriftung2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUbeschriftung1
        '
        Me.lblUbeschriftung1.BackColor = System.Drawing.Color.LimeGreen
        Me.lblUbeschriftung1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.lblUbeschriftung1.ForeColor = System.Drawing.Color.Black
        Me.lblUbeschriftung1.Location = New System.Drawing.Point(423, 17)
        Me.lblUbeschriftung1.Name = "lblUbeschriftung1"
        Me.lblUbeschriftung1.Size = New System.Drawing.Size(46, 24)
        Me.lblUbeschriftung1.TabIndex = 9
        Me.lblUbeschriftung1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnzeigeWert
        '
        Me.lblAnzeigeWert.BackColor = System.Drawing.Color.Green
        Me.lblAnzeigeWert.Font = New System.Drawing.Font("Arial", 20.0!, System.Drawing.FontStyle.Bold)
        Me.lblAnzeigeWert.ForeColor = System.Drawing.Color.White
        Me.lblAnzeigeWert.Location = New System.Drawing.Point(17, 17)
        Me.lblAnzeigeWert.Name = "lblAnzeigeWert"
        Me.lblAnzeigeWert.Size = New System.Drawing.Size(224, 40)
        Me.lblAnzeigeWert.TabIndex = 5
        Me.lblAnzeigeWert.Text = "---"
        Me.lblAnzeigeWert.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBeschriftung
        '
        Me.lblBeschriftung.BackColor = System.Drawing.Color.LimeGreen
        Me.lblBeschriftung.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblBeschriftung.ForeColor = System.Drawing.Color.Black
        Me.lblBeschriftung.Location = New System.Drawing.Point(0, 17)
        Me.lblBeschriftung.Name = "lblBeschriftung"
        Me.lblBeschriftung.Size = New System.Drawing.Size(230, 24)
        Me.lblBeschriftung.TabIndex = 4
        '
        'lblUwert2
        '
        Me.lblUwert2.BackColor = System.Drawing.Color.Green
        Me.lblUwert2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblUwert2.ForeColor = System.Drawing.Color.White
        Me.lblUwert2.Location = New System.Drawing.Point(548, 17)
        Me.lblUwert2.Name = "lblUwert2"
        Me.lblUwert2.Size = New System.Drawing.Size(64, 24)
        Me.lblUwert2.TabIndex = 7
        Me.lblUwert2.Text = "---"
        Me.lblUwert2.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblUwert3
        '
        Me.lblUwert3.BackColor = System.Drawing.Color.Green
        Me.lblUwert3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblUwert3.ForeColor = System.Drawing.Color.White
        Me.lblUwert3.Location = New System.Drawing.Point(634, 17)
        Me.lblUwert3.Name = "lblUwert3"
        Me.lblUwert3.Size = New System.Drawing.Size(64, 24)
        Me.lblUwert3.TabIndex = 8
        Me.lblUwert3.Text = "---"
        Me.lblUwert3.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblUwert1
        '
        Me.lblUwert1.BackColor = System.Drawing.Color.Green
        Me.lblUwert1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblUwert1.ForeColor = System.Drawing.Color.White
        Me.lblUwert1.Location = New System.Drawing.Point(1, 17)
        Me.lblUwert1.Name = "lblUwert1"
        Me.lblUwert1.Size = New System.Drawing.Size(64, 24)
        Me.lblUwert1.TabIndex = 6
        Me.lblUwert1.Text = "---"
        Me.lblUwert1.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'Panel
        '
        Me.Panel.BackColor = System.Drawing.Color.Green
        Me.Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel.Controls.Add(Me.lblUbeschriftung3)
        Me.Panel.Controls.Add(Me.lblUbeschriftung2)
        Me.Panel.Controls.Add(Me.lblUbeschriftung1)
        Me.Panel.Controls.Add(Me.lblAnzeigeWert)
        Me.Panel.Controls.Add(Me.lblBeschriftung)
        Me.Panel.Controls.Add(Me.lblUwert2)
        Me.Panel.Controls.Add(Me.lblUwert3)
        Me.Panel.Controls.Add(Me.lblUwert1)
        Me.Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel.Location = New System.Drawing.Point(0, 0)
        Me.Panel.Name = "Panel"
        Me.Panel.Size = New System.Drawing.Size(200, 100)
        Me.Panel.TabIndex = 57
        '
        'ToolTip_intern
        '
        Me.ToolTip_intern.AutoPopDelay = 5000
        Me.ToolTip_intern.InitialDelay = 100
        Me.ToolTip_intern.ReshowDelay = 100
        '
        'messwertanzeige
        '
        Me.Controls.Add(Me.Panel)
        Me.Name = "messwertanzeige"
        Me.Size = New System.Drawing.Size(200, 100)
        Me.Panel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
