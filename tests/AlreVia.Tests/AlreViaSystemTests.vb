Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports AlreVia.ADtools
Imports AlreVia.Driver

''' <summary>
''' The jobs of AlreViaSystem and Tools on the device stand-in (stubs/libalrevia32.so) with devices
''' 1, 2 and &amp;H150; device 2 is never booted. Registry values are set in the user's (file)
''' registry for one test and put back afterwards.
''' </summary>
Public Class AlreViaSystemTests
  Implements IDisposable

  ''' <summary>
  ''' Holds empty boot files. Each test points the registry's BTL directory at this folder, with a
  ''' trailing backslash.
  ''' </summary>
  Private Shared ReadOnly BtlFolder As String = Path.Combine(Path.GetTempPath(), "alrevia-tests-btl")
  ''' <summary>
  ''' Undo actions recorded by SetUserValue and run in Dispose, in the order they were added.
  ''' </summary>
  Private ReadOnly _Restore As New List(Of Action)

  Shared Sub New()
    ' Given unsorted, so the sorting test sees the driver sort the list.
    Environment.SetEnvironmentVariable("ALREVIA_DEVICES", "0x150,2,1")
    Directory.CreateDirectory(BtlFolder)
    For Each name In {"alrevia10.btl", "alrevia11.btl", "adwins9.btl"}
      File.WriteAllText(Path.Combine(BtlFolder, name), "")
    Next
  End Sub

  Public Sub New()
    SetUserValue("Software\Pelrolin Meßtechnik GmbH\AlreVia\Directory", "BTL", BtlFolder & "\")
  End Sub

  Private Sub SetUserValue(ByVal keyPath As String, ByVal name As String, ByVal value As String)
    Dim key = Registry.CurrentUser.CreateSubKey(keyPath)
    ' Keeps the previous value. Restoring deletes the value if there was none before, otherwise
    ' writes the old value back, and then closes the key.
    Dim old = key.GetValue(name)
    key.SetValue(name, value)
    _Restore.Add(Sub()
                   If old Is Nothing Then key.DeleteValue(name, False) Else key.SetValue(name, old)
                   key.Close()
                 End Sub)
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    _Restore.ForEach(Sub(restore) restore())
  End Sub

  <Fact>
  Public Sub ConfiguredDevicesAreSortedAndTheComboBoxListsThemInHex()
    Assert.Equal({1, 2, &H150}, AlreViaSystem.ConfiguredDevices)
    Using box As New DeviceComboBox()
      ' The combo box lists the sorted devices in hex without a prefix, so &H150 shows as "150".
      Assert.Equal({"1", "2", "150"}, box.Items.Cast(Of String)())
      box.SetDeviceNumber(&H150)
      Assert.Equal(&H150, box.DeviceNumber)
    End Using
  End Sub

  <Fact>
  Public Sub BootTakesTheBootFileFromTheBtlFolderAndCallsFollowTheDeviceNumber()
    Dim system As New AlreViaSystem(1)
    system.Boot(ProcessorType.T11)
    Assert.Equal(ProcessorType.T11, system.ProcessorType)
    ' Booting by file name also sets the processor type. Switching to device 2, which is never
    ' booted, makes the next query fail: calls always go to the current device number.
    system.Boot("adwins9.btl")
    Assert.Equal(ProcessorType.T9, system.ProcessorType)
    system.DeviceNumber = 2
    Assert.Contains("not booted", Assert.Throws(Of AlreViaSystemException)(Function() system.ProcessorType).Message)
  End Sub

  <Fact>
  Public Sub DeviceNumberAndBootErrors()
    Assert.Throws(Of ArgumentOutOfRangeException)(Function() New AlreViaSystem(0))
    ' Both 0 and Short.MaxValue + 1 (32768) are refused at construction.
    Assert.Throws(Of ArgumentOutOfRangeException)(Function() New AlreViaSystem(Short.MaxValue + 1))
    Dim system As New AlreViaSystem(1)
    Assert.Throws(Of FileNotFoundException)(Sub() system.Boot("alrevia99.btl"))
    Assert.Throws(Of InvalidProcessorException)(Sub() system.Boot(CType(99, ProcessorType)))
  End Sub

  <Fact>
  Public Sub TestCommunicationAndWorkloadReportTheDeviceState()
    Dim system As New AlreViaSystem(&H150)
    system.Boot(ProcessorType.T11)
    Assert.Equal(CommunicationState.Ok, system.TestCommunication())
    Assert.Equal(0, system.Workload)
    system.DeviceNumber = 2
    ' Device 2 is configured but not booted and reports a communication error. Device 7 is not
    ' configured and reports a link timeout.
    Assert.Equal(CommunicationState.CommunicationError, system.TestCommunication())
    Assert.Contains("not booted", Assert.Throws(Of AlreViaSystemException)(Function() system.Workload).Message)
    system.DeviceNumber = 7
    Assert.Equal(CommunicationState.TimeoutToLink, system.TestCommunication())
  End Sub

  <Fact>
  Public Sub FreeMemoryIsScaledToBytesForTheMemoryTypesOfTheProcessor()
    Dim system As New AlreViaSystem(1)
    system.Boot(ProcessorType.T10)
    Assert.Equal(1048572, system.GetFreeMemory(MemoryTypes.Type.PM))
    Assert.Equal(1048576, system.GetFreeMemory(MemoryTypes.Type.DM))
    ' Memory types the booted T10 does not have are refused with AlreViaSystemException. An
    ' undefined enum value is refused separately with InvalidEnumArgumentException.
    Assert.Throws(Of AlreViaSystemException)(Function() system.GetFreeMemory(MemoryTypes.Type.CM))
    Assert.Throws(Of AlreViaSystemException)(Function() system.GetFreeMemory(MemoryTypes.Type.TransputerMemory))
    Assert.Throws(Of InvalidEnumArgumentException)(Function() system.GetFreeMemory(CType(99, MemoryTypes.Type)))
  End Sub

  <Fact>
  Public Sub PokeParIsReadByPeekParAndPeekChecksTheArray()
    Dim system As New AlreViaSystem(1)
    system.Boot(ProcessorType.T11)
    system.PokePar(7, 4711)
    Assert.Equal(4711, system.PeekPar(7))
    ' Parameter 81 is outside the accepted range, and the error message says so.
    Assert.Contains("parameter number", Assert.Throws(Of AlreViaSystemException)(Sub() system.PokePar(81, 1)).Message)
    Dim memory() As Integer = {-1, -1, -1, -1}
    ' The first two entries keep -1 and the last two are overwritten with 0. The same call with 3
    ' instead of 2 is refused before touching the array.
    system.Peek(0, 2, memory, 2)
    Assert.Equal({-1, -1, 0, 0}, memory)
    Assert.Throws(Of AlreViaSystemException)(Sub() system.Peek(0, 3, memory, 2))
  End Sub

  <Fact>
  Public Sub TickLengthFollowsTheProcessorType()
    Dim system As New AlreViaSystem(1)
    system.Boot(ProcessorType.T11)
    Assert.Equal("3.33 ns", system.ProcessorInfo.TickLength.ToString(Driver.TimeSpan.PrefixFormat.Auto, "0.00"))
    system.Boot(ProcessorType.T10)
    Assert.Equal("25 ns", system.ProcessorInfo.TickLength.ToString())
  End Sub

  <Fact>
  Public Sub ProcessDelayIsReadFromTheDelayParameterOfItsProcess()
    Dim system As New AlreViaSystem(&H150)
    system.Boot(ProcessorType.T11)
    ' -90 + 3 is the delay parameter of process 3. 30000 ticks at the T11 tick length of 3.33 ns
    ' give 100 µs.
    system.PokePar(-90 + 3, 30000)
    Assert.Equal("100 µs", system.Processes(3).Delay.ToString())
    Assert.Equal(30000, system.Processes(3).Delay.TimerTicks)
  End Sub

  <Fact>
  Public Sub DllDebugModeIsEnabledOnceUntilDisabled()
    ' 999 is refused and 1000 accepted. A second enable while debug mode is on throws. Finally
    ' switches it off so no later test starts in debug mode.
    Assert.Throws(Of ArgumentOutOfRangeException)(Sub() DllDebugModeEnable(Path.GetTempFileName(), 999))
    Try
      DllDebugModeEnable(Path.GetTempFileName(), 1000)
      Assert.True(isDllDebugModeEnabled())
      Assert.Throws(Of InvalidOperationException)(Sub() DllDebugModeEnable("", 1000))
    Finally
      DllDebugModeDisable()
    End Try
    Assert.False(isDllDebugModeEnabled())
    ' The driver library is still referenced after debug mode is disabled.
    Assert.True(GetDllReferenceCount() > 0)
  End Sub

  <Fact>
  Public Sub RestrictedModeFollowsTheRegistryValue()
    Assert.False(isRestrictedMode())
    ' The value is set under both the plain and the WOW6432Node path, so the test does not show
    ' which of the two is read.
    SetUserValue("Software\WOW6432Node\Mirabel", "Word", "on")
    SetUserValue("Software\Mirabel", "Word", "on")
    Assert.True(isRestrictedMode())
  End Sub

End Class
