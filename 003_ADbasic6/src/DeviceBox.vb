''' <summary>
''' Auswahl der Device No. unter den eingerichteten Geräten (hexadezimal); dieselbe Liste wie
''' AlreVia.ADtools.DeviceComboBox unter den Namen, die ADbasic6 ruft.
''' </summary>
Public Class DeviceBox
    Inherits AlreVia.ADtools.DeviceComboBox

    Public Sub Devices_lesen()
        ReadDevices()
    End Sub

    ''' <summary>
    ''' Wählt das Gerät Nr; ist es nicht eingerichtet, das erste der Liste.
    ''' </summary>
    Public Sub DeviceNo_Setzen(ByVal Nr As Short)
        SetDeviceNumber(Nr)
        If SelectedIndex < 0 AndAlso Items.Count > 0 Then SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Die gewählte Device No.; 0, solange die Liste leer ist.
    ''' </summary>
    Public ReadOnly Property DeviceNo As Integer
        Get
            If Text = "" Then Return 0
            Return DeviceNumber
        End Get
    End Property

    ''' <summary>
    ''' Die Liste ist OwnerDrawFixed (Zeilenhöhe nach DPI): jede Zeile zeigt die Nummer.
    ''' </summary>
    Protected Overrides Sub OnDrawItem(ByVal e As DrawItemEventArgs)
        e.DrawBackground()
        If e.Index >= 0 Then
            TextRenderer.DrawText(e.Graphics, Items(e.Index).ToString, e.Font, e.Bounds, e.ForeColor,
                                  TextFormatFlags.Left Or TextFormatFlags.VerticalCenter)
        End If
        e.DrawFocusRectangle()
        MyBase.OnDrawItem(e)
    End Sub
End Class
