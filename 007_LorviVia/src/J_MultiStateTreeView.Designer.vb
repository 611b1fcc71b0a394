Partial Class J_MultiStateTreeView
    Inherits System.Windows.Forms.TreeView

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'J_MultiStateTreeView
        '
        Me.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawAll
        Me.HideSelection = False
        Me.LineColor = System.Drawing.Color.Black
        Me.ResumeLayout(False)
        Me.CheckBoxes = False
    End Sub

End Class
