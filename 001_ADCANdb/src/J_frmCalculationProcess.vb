''' <summary>
''' On load, fills an empty text box from another form's name field.
''' </summary>
Public Class J_frmCalculationProcess

    Private Sub J_frmCalculationProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any text already in the box is kept.
        If J_TbxTiCoExtention.Text = "" Then J_TbxTiCoExtention.Text = main.frmAlreVia.J_TbxName.Text
    End Sub
End Class
