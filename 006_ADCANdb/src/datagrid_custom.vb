Public Class datagrid_custom
    Inherits DataGrid

    Public Overrides Function PreProcessMessage(ByRef msg As System.Windows.Forms.Message) As Boolean
        ' Masking with Keys.KeyCode drops the modifier bits.
        Dim keyCode As System.Windows.Forms.Keys = msg.WParam.ToInt32 And Keys.KeyCode

        ' Delete is blocked on every grid except the one bound to "CANdb". Returning True marks
        ' the key as handled, so rows cannot be deleted by keyboard there.
        If Me.DataMember <> "CANdb" Then
            ' If the key message is a Delete keystroke, then exit.
            If (msg.Msg = &H100) And (keyCode = Keys.Delete) Then
                ' do not do the delete-key but end the function
                Return True
            End If
        End If
        Return MyBase.PreProcessMessage(msg)

    End Function
End Class

''' <summary>
''' Spaltenstil der Auswahl-Häkchen im CANdb-Grid (AddColumn).
''' </summary>
Public Class DataGridBoolColumnInherit
    Inherits DataGridBoolColumn
End Class
