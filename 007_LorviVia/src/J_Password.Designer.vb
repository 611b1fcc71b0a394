Partial Class J_Password

#Region " Windows Form Designer generated code "

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not components Is Nothing Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  Friend WithEvents Password_ein As J_TextBox
    Friend WithEvents Password_neu As J_TextBox
    Friend WithEvents Password_best As J_TextBox

  Friend WithEvents BCancel As System.Windows.Forms.Button
  Friend WithEvents BOK As System.Windows.Forms.Button
  Friend WithEvents lblPasswort As System.Windows.Forms.Label
  Friend WithEvents lblPasswordNeu As System.Windows.Forms.Label
  Friend WithEvents lblPasswordWiederholung As System.Windows.Forms.Label

  'Method required by the Windows Form Designer
  'Modify using the Windows Form Designer.  
  'Do not modify using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.Password_ein = New J_TextBox
    Me.Password_neu = New J_TextBox
    Me.Password_best = New J_TextBox
    Me.BCancel = New System.Windows.Forms.Button
    Me.BOK = New System.Windows.Forms.Button
    Me.lblPasswort = New System.Windows.Forms.Label
    Me.lblPasswordNeu = New System.Windows.Forms.Label
    Me.lblPasswordWiederholung = New System.Windows.Forms.Label
    Me.SuspendLayout()
    '
    'Password_ein
    '
    Me.Password_ein.Location = New System.Drawing.Point(8, 32)
    Me.Password_ein.Name = "Password_ein"
    Me.Password_ein.Size = New System.Drawing.Size(200, 20)
    Me.Password_ein.TabIndex = 0
    Me.Password_ein.Text = "JcmTextBox1"
    '
    'Password_neu
    '
    Me.Password_neu.Location = New System.Drawing.Point(8, 80)
    Me.Password_neu.Name = "Password_neu"
    Me.Password_neu.Size = New System.Drawing.Size(200, 20)
    Me.Password_neu.TabIndex = 1
    Me.Password_neu.Text = "JcmTextBox2"
    Me.Password_neu.Visible = False
    '
    'Password_best
    '
    Me.Password_best.Location = New System.Drawing.Point(8, 128)
    Me.Password_best.Name = "Password_best"
    Me.Password_best.Size = New System.Drawing.Size(200, 20)
    Me.Password_best.TabIndex = 2
    Me.Password_best.Text = "JcmTextBox3"
    Me.Password_best.Visible = False
    '
    'BCancel
    '
    Me.BCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.BCancel.Location = New System.Drawing.Point(112, 160)
    Me.BCancel.Name = "BCancel"
    Me.BCancel.Size = New System.Drawing.Size(96, 23)
    Me.BCancel.TabIndex = 3
    Me.BCancel.Text = "Abbrechen"
    '
    'BOK
    '
    Me.BOK.Location = New System.Drawing.Point(8, 160)
    Me.BOK.Name = "BOK"
    Me.BOK.Size = New System.Drawing.Size(96, 23)
    Me.BOK.TabIndex = 4
    Me.BOK.Text = "OK"
    '
    'lblPasswort
    '
    Me.lblPasswort.Location = New System.Drawing.Point(8, 8)
    Me.lblPasswort.Name = "lblPasswort"
    Me.lblPasswort.Size = New System.Drawing.Size(200, 23)
    Me.lblPasswort.TabIndex = 5
    Me.lblPasswort.Text = "Passwort eingeben"
    '
    'lblPasswordNeu
    '
    Me.lblPasswordNeu.Location = New System.Drawing.Point(8, 56)
    Me.lblPasswordNeu.Name = "lblPasswordNeu"
    Me.lblPasswordNeu.Size = New System.Drawing.Size(200, 23)
    Me.lblPasswordNeu.TabIndex = 6
    Me.lblPasswordNeu.Text = "Neues Passwort eingeben"
    Me.lblPasswordNeu.Visible = False
    '
    'lblPasswordWiederholung
    '
    Me.lblPasswordWiederholung.Location = New System.Drawing.Point(8, 104)
    Me.lblPasswordWiederholung.Name = "lblPasswordWiederholung"
    Me.lblPasswordWiederholung.Size = New System.Drawing.Size(200, 23)
    Me.lblPasswordWiederholung.TabIndex = 7
    Me.lblPasswordWiederholung.Text = "Neues Passwort bestätigen"
    Me.lblPasswordWiederholung.Visible = False
    '
    'J_Password
    '
    Me.AcceptButton = Me.BOK
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.BCancel
    Me.ClientSize = New System.Drawing.Size(216, 195)
    Me.ControlBox = False
    Me.Controls.Add(Me.lblPasswordWiederholung)
    Me.Controls.Add(Me.lblPasswordNeu)
    Me.Controls.Add(Me.lblPasswort)
    Me.Controls.Add(Me.BOK)
    Me.Controls.Add(Me.BCancel)
    Me.Controls.Add(Me.Password_best)
    Me.Controls.Add(Me.Password_neu)
    Me.Controls.Add(Me.Password_ein)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Name = "J_Password"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Passwort"
    Me.TopMost = True
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

#End Region

End Class
