Imports Microsoft.Win32
Imports AlreVia.Driver

''' <summary>
''' Example of the AlreVia library: lists the configured devices, boots the first one with the boot
''' file of a processor type from the BTL folder, writes a parameter and reads both back.
''' Arguments: BTL folder, processor type (e.g. T11), parameter number, value.
''' </summary>
Module Program

  Sub Main(ByVal args As String())
    ' Registers the BTL folder, as the installation does.
    Registry.CurrentUser.CreateSubKey("Software\Pelrolin Meßtechnik GmbH\AlreVia\Directory").SetValue("BTL", args(0))

    Dim devices = AlreViaSystem.ConfiguredDevices
    Console.WriteLine("Configured devices (hex): " & String.Join(", ", devices.Select(Function(d) Hex(d))))

    Dim system As New AlreViaSystem(devices(0))
    system.Boot(CType([Enum].Parse(GetType(ProcessorType), args(1)), ProcessorType))
    Console.WriteLine("Device " & Hex(system.DeviceNumber) & " booted, processor type " & system.ProcessorType.ToString())

    system.PokePar(CInt(args(2)), CInt(args(3)))
    Console.WriteLine("Par_" & args(2) & " = " & system.PeekPar(CInt(args(2))))
  End Sub

End Module
