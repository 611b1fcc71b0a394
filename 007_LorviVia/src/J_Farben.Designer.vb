Partial Class J_Farben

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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents PicAnzeige As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(J_Farben))
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.PicAnzeige = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'btnSelect
        '
        Me.btnSelect.Image = CType(resources.GetObject("btnSelect.Image"), System.Drawing.Image)
        Me.btnSelect.Location = New System.Drawing.Point(17, 17)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(25, 16)
        Me.btnSelect.TabIndex = 0
        '
        'PicAnzeige
        '
        Me.PicAnzeige.Image = CType(resources.GetObject("PicAnzeige.Image"), System.Drawing.Image)
        Me.PicAnzeige.Location = New System.Drawing.Point(167, 17)
        Me.PicAnzeige.Name = "PicAnzeige"
        Me.PicAnzeige.TabIndex = 0
        Me.PicAnzeige.TabStop = False
        '
        'J_Farben
        '
        Me.Controls.Add(Me.btnSelect)
        Me.ResumeLayout(False)

    End Sub

End Class
