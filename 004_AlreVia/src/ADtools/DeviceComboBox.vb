Imports System.Globalization
Imports System.Windows.Forms
Imports AlreVia.Driver

Namespace ADtools

  ''' <summary>
  ''' Combo box listing the configured AlreVia devices by their numbers in hex; a number can also be
  ''' typed in hex.
  ''' </summary>
  Public Class DeviceComboBox
    Inherits ComboBox

    Public Sub New()
      ReadDevices()
    End Sub

    ''' <summary>
    ''' (Re)reads the configured devices into the list.
    ''' </summary>
    Public Sub ReadDevices()
      Items.Clear()
      For Each deviceNumber As Integer In AlreViaSystem.ConfiguredDevices
        Items.Add(Hex(deviceNumber))
      Next
    End Sub

    ''' <summary>
    ''' The device number shown, read as hex.
    ''' </summary>
    Public ReadOnly Property DeviceNumber() As Integer
      Get
        Return Integer.Parse(Text, NumberStyles.HexNumber, CultureInfo.InvariantCulture)
      End Get
    End Property

    Public Sub SetDeviceNumber(ByVal deviceNumber As Integer)
      Text = Hex(deviceNumber)
    End Sub

  End Class

End Namespace
