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
''' Spaltenstil der Auswahl-Häkchen im CANdb-Grid (AddColumn). Ein Häkchen wird nur in die Zeile
''' geschrieben, in der es bearbeitet wurde: Monos DataGridBoolColumn schreibt beim Beenden der
''' Bearbeitung ihren alten Wert sonst in die Zeile, die nach dem Neuaufbau der Tabelle (Setup
''' laden) an derselben Stelle steht.
''' </summary>
Public Class DataGridBoolColumnInherit
    Inherits DataGridBoolColumn

    Private objZeile As Object

    Protected Overrides Sub Edit(ByVal source As CurrencyManager, ByVal rowNum As Integer, ByVal bounds As Rectangle, ByVal [readOnly] As Boolean, ByVal displayText As String, ByVal cellIsVisible As Boolean)
        objZeile = Zeile(source, rowNum)
        MyBase.Edit(source, rowNum, bounds, [readOnly], displayText, cellIsVisible)
    End Sub

    Protected Overrides Function Commit(ByVal dataSource As CurrencyManager, ByVal rowNum As Integer) As Boolean
        If Zeile(dataSource, rowNum) Is objZeile Then Return MyBase.Commit(dataSource, rowNum)
        Abort(rowNum)
        Return True
    End Function

    Private Shared Function Zeile(ByVal source As CurrencyManager, ByVal rowNum As Integer) As Object
        If rowNum < 0 OrElse rowNum >= source.Count Then Return Nothing
        Return CType(source.List(rowNum), DataRowView).Row
    End Function
End Class
