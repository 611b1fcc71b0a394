Imports System.Runtime.InteropServices
Imports System.Text

Namespace Driver

  ''' <summary>
  ''' Managed wrapper of the device's native driver alrevia32.dll. Every call goes to the device
  ''' number the owner holds at that moment; the driver's error code is read right after the call.
  ''' </summary>
  Friend Class NativeMethods

    Private ReadOnly _Owner As AlreViaSystem

    Friend Sub New(ByVal owner As AlreViaSystem)
      _Owner = owner
    End Sub

    Private ReadOnly Property DeviceNo() As Short
      Get
        Return CShort(_Owner.DeviceNumber)
      End Get
    End Property

    Private Declare Function ADGetErrorCode Lib "alrevia32.dll" () As Integer
    Private Declare Function ADGetErrorText Lib "alrevia32.dll" (ByVal ErrorCode As Integer, ByVal text As StringBuilder, ByVal length As Integer) As Integer
    Private Declare Function ADboot Lib "alrevia32.dll" (ByVal filename As String, ByVal DeviceNo As Short, ByVal iboardsize As Integer, ByVal msg As Short) As Integer
    Private Declare Function ADTest_Version Lib "alrevia32.dll" (ByVal DeviceNo As Short, ByVal msg As Short) As Short
    Private Declare Function ADProzessorTyp Lib "alrevia32.dll" (ByVal DeviceNo As Short) As Short
    Private Declare Function AD_Workload Lib "alrevia32.dll" (ByVal Priority As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function AD_Memory Lib "alrevia32.dll" (ByVal DeviceNo As Short) As Integer
    Private Declare Function AD_Memory_all Lib "alrevia32.dll" (ByVal typ As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function Get_ADBPar Lib "alrevia32.dll" (ByVal np As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function Set_ADBPar Lib "alrevia32.dll" (ByVal np As Short, ByVal value As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Known_Deviceno Lib "alrevia32.dll" (<[In], Out> ByVal adressen() As Short, ByRef Anzahl As Integer) As UShort
    Private Declare Function Get_Processor_Info Lib "alrevia32.dll" (ByRef maxMem As Integer, ByRef processorId As Integer, ByVal DeviceNo As Short) As Integer
    Private Declare Function Get_Memory_DSP Lib "alrevia32.dll" (ByVal address As Integer, ByVal count As Integer, ByRef arr As Integer, ByVal DeviceNo As Short) As Short
    ''' <summary>
    ''' DllImport rather than Declare: path may be Nothing, which Declare's string passing refuses under Mono.
    ''' </summary>
    <DllImport("alrevia32.dll", CharSet:=CharSet.Ansi)> _
    Private Shared Function DebugMode_On(ByVal path As String, ByVal maxSize As Integer) As Integer
    End Function
    Private Declare Sub DebugMode_Off Lib "alrevia32.dll" ()
    Private Declare Function Get_Reference_Count Lib "alrevia32.dll" () As Integer

    Friend Function GetProcessorType(ByRef err As Integer) As Integer
      GetProcessorType = ADProzessorTyp(DeviceNo)
      err = ADGetErrorCode()
    End Function

    Friend Function GetWorkload(ByVal priority As Integer, ByRef err As Integer) As Integer
      GetWorkload = AD_Workload(CShort(priority), DeviceNo)
      err = ADGetErrorCode()
    End Function

    ''' <summary>
    ''' The driver is told not to show its own error messages (msg 0); errors come back in err.
    ''' </summary>
    Friend Function Boot(ByVal fileName As String, ByVal size As Integer, ByRef err As Integer) As Integer
      Boot = ADboot(fileName, DeviceNo, size, 0)
      err = ADGetErrorCode()
    End Function

    Friend Sub GetProcessorInfo(ByRef ret As Integer, ByRef maxMem As Integer, ByRef processorId As Integer, ByRef err As Integer)
      ret = Get_Processor_Info(maxMem, processorId, DeviceNo)
      err = ADGetErrorCode()
    End Sub

    Friend Function GetFreeMemory(ByRef err As Integer) As Integer
      GetFreeMemory = AD_Memory(DeviceNo)
      err = ADGetErrorCode()
    End Function

    Friend Function GetFreeMemoryAll(ByVal memoryType As MemoryTypes.Type, ByRef err As Integer) As Integer
      GetFreeMemoryAll = AD_Memory_all(CShort(memoryType), DeviceNo)
      err = ADGetErrorCode()
    End Function

    Friend Function TestVersion(ByRef errorWhich As Integer) As Integer
      TestVersion = ADTest_Version(DeviceNo, 0)
      errorWhich = ADGetErrorCode()
    End Function

    ''' <summary>
    ''' The driver fills count elements of pcArray starting at index.
    ''' </summary>
    Friend Sub GetMemoryDSP(ByVal address As Integer, ByVal count As Integer, ByVal pcArray() As Integer, ByVal index As Integer, ByRef err As Integer)
      Dim buffer(Math.Max(count, 1) - 1) As Integer
      Get_Memory_DSP(address, count, buffer(0), DeviceNo)
      err = ADGetErrorCode()
      If err = 0 Then Array.Copy(buffer, 0, pcArray, index, count)
    End Sub

    Friend Function GetPar(ByVal index As Integer, ByRef err As Integer) As Integer
      GetPar = Get_ADBPar(CShort(index), DeviceNo)
      err = ADGetErrorCode()
    End Function

    Friend Sub SetPar(ByVal index As Integer, ByVal value As Integer, ByRef err As Integer)
      Set_ADBPar(CShort(index), value, DeviceNo)
      err = ADGetErrorCode()
    End Sub

    ''' <summary>
    ''' With nums Nothing only the number of devices comes back in count; otherwise nums is filled
    ''' with up to count device numbers.
    ''' </summary>
    Friend Shared Sub GetKnownDeviceno(ByVal nums() As Short, ByRef count As Integer)
      Get_Known_Deviceno(nums, count)
    End Sub

    Friend Shared Function DebugModeOn(ByVal path As String, ByVal maxSize As Integer) As Integer
      Return DebugMode_On(path, maxSize)
    End Function

    Friend Shared Sub DebugModeOff()
      DebugMode_Off()
    End Sub

    Friend Shared Function GetReferenceCount() As Integer
      Return Get_Reference_Count()
    End Function

    ''' <summary>
    ''' The driver's text for an error code.
    ''' </summary>
    Friend Shared Function GetErrorText(ByVal errorCode As Integer) As String
      Dim text As New StringBuilder(256)
      ADGetErrorText(errorCode, text, text.Capacity)
      Return text.ToString()
    End Function

  End Class

End Namespace
