' Exposes a device number as an integer property on a hidden, non-browsable control, reading it
' from DeviceBox1 and passing writes to DeviceBox1.SetDeviceNumber.
Namespace ADtools
<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
<System.ComponentModel.Browsable(False)> _
Friend Class DeviceNoEditorControl
    Public Property DeviceNo() As Integer
        Get
            Return DeviceBox1.DeviceNumber
        End Get
        Set(ByVal value As Integer)
            DeviceBox1.SetDeviceNumber(value)
        End Set
    End Property

End Class
End Namespace
