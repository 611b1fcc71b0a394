Partial Class J_Fileselect
    Inherits System.Windows.Forms.Control

    'Control overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents PicIcon As System.Windows.Forms.PictureBox
    Friend WithEvents TxtFilename As System.Windows.Forms.TextBox
    Friend WithEvents SfdBrowse As System.Windows.Forms.OpenFileDialog
    Friend WithEvents TtpTextbox As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(J_Fileselect))
        Me.BtnBrowse = New System.Windows.Forms.Button()
        Me.TxtFilename = New System.Windows.Forms.TextBox()
        Me.PicIcon = New System.Windows.Forms.PictureBox()
        Me.SfdBrowse = New System.Windows.Forms.OpenFileDialog()
        Me.TtpTextbox = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Image = CType(resources.GetObject("BtnBrowse.Image"), System.Drawing.Image)
        Me.BtnBrowse.Location = New System.Drawing.Point(320, 17)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(25, 16)
        Me.BtnBrowse.TabIndex = 0
        '
        'TxtFilename
        '
        Me.TxtFilename.Location = New System.Drawing.Point(22, 72)
        Me.TxtFilename.Name = "TxtFilename"
        Me.TxtFilename.ReadOnly = True
        Me.TxtFilename.TabIndex = 0
        Me.TxtFilename.Text = ""
        '
        'PicIcon
        '
        Me.PicIcon.Image = CType(resources.GetObject("PicIcon.Image"), System.Drawing.Image)
        Me.PicIcon.Location = New System.Drawing.Point(424, 17)
        Me.PicIcon.Name = "PicIcon"
        Me.PicIcon.TabIndex = 0
        Me.PicIcon.TabStop = False
        '
        'J_Fileselect
        '
        Me.Controls.Add(Me.TxtFilename)
        Me.Controls.Add(Me.BtnBrowse)
        Me.ResumeLayout(False)

    End Sub

End Class
