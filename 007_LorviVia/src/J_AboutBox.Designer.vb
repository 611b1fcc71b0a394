Partial Class J_InfoBox

    Partial Class J_AboutBox

        Friend WithEvents LBInfo As System.Windows.Forms.ListBox
        Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
        Friend WithEvents lblDescription As System.Windows.Forms.Label
        Friend WithEvents lblTitle As System.Windows.Forms.Label
        Friend WithEvents pcbIcon As System.Windows.Forms.PictureBox
        Friend WithEvents grbVersionsverwaltung As System.Windows.Forms.GroupBox
        Friend WithEvents rtbVersionsverwaltung As System.Windows.Forms.RichTextBox
        Friend WithEvents lblLink As System.Windows.Forms.LinkLabel

        Private Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(J_AboutBox))
            Me.pcbIcon = New System.Windows.Forms.PictureBox()
            Me.LBInfo = New System.Windows.Forms.ListBox()
            Me.GroupBox1 = New System.Windows.Forms.GroupBox()
            Me.lblDescription = New System.Windows.Forms.Label()
            Me.lblTitle = New System.Windows.Forms.Label()
            Me.grbVersionsverwaltung = New System.Windows.Forms.GroupBox()
            Me.rtbVersionsverwaltung = New System.Windows.Forms.RichTextBox()
            Me.lblLink = New System.Windows.Forms.LinkLabel()
            Me.grbVersionsverwaltung.SuspendLayout()
            Me.SuspendLayout()
            '
            'pcbIcon
            '
            Me.pcbIcon.Location = New System.Drawing.Point(3, 8)
            Me.pcbIcon.Name = "pcbIcon"
            Me.pcbIcon.Size = New System.Drawing.Size(40, 40)
            Me.pcbIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
            Me.pcbIcon.TabIndex = 2
            Me.pcbIcon.TabStop = False
            '
            'LBInfo
            '
            Me.LBInfo.BackColor = System.Drawing.SystemColors.Control
            Me.LBInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.LBInfo.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
            Me.LBInfo.ItemHeight = 18
            Me.LBInfo.Items.AddRange(New Object() {"ukrz7uk", "zrukrzuk"})
            Me.LBInfo.Location = New System.Drawing.Point(3, 64)
            Me.LBInfo.Name = "LBInfo"
            Me.LBInfo.SelectionMode = System.Windows.Forms.SelectionMode.None
            Me.LBInfo.Size = New System.Drawing.Size(358, 90)
            Me.LBInfo.TabIndex = 19
            '
            'GroupBox1
            '
            Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.GroupBox1.Location = New System.Drawing.Point(3, 56)
            Me.GroupBox1.Name = "GroupBox1"
            Me.GroupBox1.Size = New System.Drawing.Size(363, 2)
            Me.GroupBox1.TabIndex = 18
            Me.GroupBox1.TabStop = False
            '
            'lblDescription
            '
            Me.lblDescription.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblDescription.Location = New System.Drawing.Point(82, 32)
            Me.lblDescription.Name = "lblDescription"
            Me.lblDescription.Size = New System.Drawing.Size(304, 24)
            Me.lblDescription.AutoSize = False
            Me.lblDescription.TabIndex = 17
            Me.lblDescription.Text = "Application Description"
            '
            'lblTitle
            '
            Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
            Me.lblTitle.Location = New System.Drawing.Point(82, 8)
            Me.lblTitle.Name = "lblTitle"
            Me.lblTitle.Size = New System.Drawing.Size(304, 16)
            Me.lblTitle.TabIndex = 16
            Me.lblTitle.Text = "Application Title"
            '
            'grbVersionsverwaltung
            '
            Me.grbVersionsverwaltung.Controls.Add(Me.rtbVersionsverwaltung)
            Me.grbVersionsverwaltung.Location = New System.Drawing.Point(3, 168)
            Me.grbVersionsverwaltung.Name = "grbVersionsverwaltung"
            Me.grbVersionsverwaltung.Size = New System.Drawing.Size(360, 208)
            Me.grbVersionsverwaltung.TabIndex = 20
            Me.grbVersionsverwaltung.TabStop = False
            Me.grbVersionsverwaltung.Text = "Versionsverwaltung"
            '
            'rtbVersionsverwaltung
            '
            Me.rtbVersionsverwaltung.Dock = System.Windows.Forms.DockStyle.Fill
            Me.rtbVersionsverwaltung.Location = New System.Drawing.Point(3, 16)
            Me.rtbVersionsverwaltung.Name = "rtbVersionsverwaltung"
            Me.rtbVersionsverwaltung.Size = New System.Drawing.Size(352, 189)
            Me.rtbVersionsverwaltung.TabIndex = 0
            Me.rtbVersionsverwaltung.Text = ""
            '
            'lblLink
            '
            Me.lblLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.lblLink.Location = New System.Drawing.Point(3, 380)
            Me.lblLink.Name = "lblLink"
            Me.lblLink.TabIndex = 21
            Me.lblLink.TabStop = True
            Me.lblLink.Text = "LinkLabel1"
            Me.lblLink.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            Me.lblLink.Size = New System.Drawing.Size(200, 23)
            '
            'J_AboutBox
            '
            Me.AbbrechenVisible = False
            Me.ButtonAbstandRechts = 4
            Me.ButtonAbstandUnten = 4
            Me.AcceptButton = Nothing
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.CancelButton = Nothing
            Me.ClientSize = New System.Drawing.Size(367, 407)
            Me.Controls.Add(Me.lblLink)
            Me.Controls.Add(Me.grbVersionsverwaltung)
            Me.Controls.Add(Me.LBInfo)
            Me.Controls.Add(Me.GroupBox1)
            Me.Controls.Add(Me.lblDescription)
            Me.Controls.Add(Me.lblTitle)
            Me.Controls.Add(Me.pcbIcon)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "J_AboutBox"
            Me.Sicherheitsabfrage = True
            Me.Text = "Info"
            Me.Controls.SetChildIndex(Me.pcbIcon, 0)
            Me.Controls.SetChildIndex(Me.lblTitle, 0)
            Me.Controls.SetChildIndex(Me.lblDescription, 0)
            Me.Controls.SetChildIndex(Me.GroupBox1, 0)
            Me.Controls.SetChildIndex(Me.LBInfo, 0)
            Me.Controls.SetChildIndex(Me.grbVersionsverwaltung, 0)
            Me.Controls.SetChildIndex(Me.lblLink, 0)
            Me.grbVersionsverwaltung.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

    End Class

End Class
