Option Strict On

Partial Class J_Directoryselect

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    Friend WithEvents BtnBrowse As System.Windows.Forms.Button
    Friend WithEvents PicIcon As System.Windows.Forms.PictureBox
    Friend WithEvents TxtPathname As System.Windows.Forms.TextBox
    Friend WithEvents TtpTextbox As System.Windows.Forms.ToolTip
    Friend WithEvents FbdBrowse As System.Windows.Forms.FolderBrowserDialog
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(J_Directoryselect))
        Me.BtnBrowse = New System.Windows.Forms.Button
        Me.TxtPathname = New System.Windows.Forms.TextBox
        Me.PicIcon = New System.Windows.Forms.PictureBox
        Me.TtpTextbox = New System.Windows.Forms.ToolTip(Me.components)
        Me.FbdBrowse = New System.Windows.Forms.FolderBrowserDialog
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BtnBrowse
        '
        Me.BtnBrowse.Image = CType(resources.GetObject("BtnBrowse.Image"), System.Drawing.Image)
        Me.BtnBrowse.Location = New System.Drawing.Point(511, 17)
        Me.BtnBrowse.Name = "BtnBrowse"
        Me.BtnBrowse.Size = New System.Drawing.Size(25, 16)
        Me.BtnBrowse.TabIndex = 0
        '
        'TxtPathname
        '
        Me.TxtPathname.Location = New System.Drawing.Point(208, 17)
        Me.TxtPathname.Name = "TxtPathname"
        Me.TxtPathname.ReadOnly = True
        Me.TxtPathname.Size = New System.Drawing.Size(100, 20)
        Me.TxtPathname.TabIndex = 0
        '
        'PicIcon
        '
        Me.PicIcon.Image = CType(resources.GetObject("PicIcon.Image"), System.Drawing.Image)
        Me.PicIcon.Location = New System.Drawing.Point(424, 17)
        Me.PicIcon.Name = "PicIcon"
        Me.PicIcon.Size = New System.Drawing.Size(100, 50)
        Me.PicIcon.TabIndex = 0
        Me.PicIcon.TabStop = False
        '
        'J_Directoryselect
        '
        Me.Controls.Add(Me.TxtPathname)
        Me.Controls.Add(Me.BtnBrowse)
        Me.TabStop = False
        CType(Me.PicIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
