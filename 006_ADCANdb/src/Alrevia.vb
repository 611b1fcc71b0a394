''' <summary>
''' Wraps the functions of alrevia32.dll in one module, so callers can boot the device, load, start
''' and stop processes, and move parameters, data arrays, fifos, strings and digital or analog
''' values without passing a device number. Every wrapper passes the public DeviceNo, so one
''' assignment selects the target device for all later calls. After most driver calls,
''' Get_Last_Error2 polls ADGetErrorCode and keeps the latest nonzero code in err. Get_Last_Error
''' returns that code and clears it, so errors collect until they are read instead of being returned
''' by each call. Array transfers pass a single element by reference, and the driver reads or writes
''' a run of consecutive elements starting at that element.
''' </summary>
Module AlreVia
    Private Const TimeOut As Short = 200S
    Private Const append As Short = 1    ' für SaveFast/Datei anhängen
    Private Const overwrite As Short = 0 ' oder überschreiben
    ''' <summary>
    ''' Holds the inverse of the low bit last given to Show_Errors or Err_Message. Calls that take a
    ''' msg argument pass message Xor 1, so with the default 0 they pass 1, and after Show_Errors(0)
    ''' they pass 0.
    ''' </summary>
    Private message As Short
    '----------------------------------------------------------------------------------------
    ' öffentliche Variable
    Public DeviceNo As Short = 336S
    Public Prozessor As Short = 9S
    ''' <summary>
    ''' Error store that Get_Last_Error2 writes only with nonzero driver codes. The most recent
    ''' failure therefore survives later successful calls until Get_Last_Error reads and clears it,
    ''' or Boot resets it.
    ''' </summary>
    Private err As Integer = 0
#Region "DLL DECLARATIONS"
    '----------------------------------------------------------------------------------------

    ' Implementation der Funktionen
    Private Declare Function Get_Data96I Lib "alrevia32.dll" Alias "Get_Data" (ByRef arr As Integer, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Data96F Lib "alrevia32.dll" Alias "Get_Data" (ByRef arr As Single, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Data96D Lib "alrevia32.dll" Alias "Get_Data" (ByRef arr As Double, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_Data96I Lib "alrevia32.dll" Alias "Set_Data" (ByRef arr As Integer, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_Data96F Lib "alrevia32.dll" Alias "Set_Data" (ByRef arr As Single, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_Data96D Lib "alrevia32.dll" Alias "Set_Data" (ByRef arr As Double, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    ''' <summary>
    ''' The fifo declarations take a Count but no Start index, unlike the Get_Data and Set_Data
    ''' declarations above.
    ''' </summary>
    Private Declare Function Get_Fifo96I Lib "alrevia32.dll" Alias "Get_Fifo" (ByRef arr As Integer, ByVal typ As Short, ByVal nr As Short, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Fifo96F Lib "alrevia32.dll" Alias "Get_Fifo" (ByRef arr As Single, ByVal typ As Short, ByVal nr As Short, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Fifo96D Lib "alrevia32.dll" Alias "Get_Fifo" (ByRef arr As Double, ByVal typ As Short, ByVal nr As Short, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Fifo96S Lib "alrevia32.dll" Alias "Get_Fifo" (ByRef arr As Short, ByVal typ As Short, ByVal nr As Short, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_Fifo96I Lib "alrevia32.dll" Alias "Set_Fifo" (ByRef arr As Integer, ByVal typ As Short, ByVal nr As Short, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_Fifo96F Lib "alrevia32.dll" Alias "Set_Fifo" (ByRef arr As Single, ByVal typ As Short, ByVal nr As Short, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_Fifo96D Lib "alrevia32.dll" Alias "Set_Fifo" (ByRef arr As Double, ByVal typ As Short, ByVal nr As Short, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Data_packedI Lib "alrevia32.dll" Alias "Get_Data_packedI" (ByRef arr As Integer, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Data_packedF Lib "alrevia32.dll" Alias "Get_Data_packedF" (ByRef arr As Single, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Data_packedD Lib "alrevia32.dll" Alias "Get_Data_packedD" (ByRef arr As Double, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Data_packedS Lib "alrevia32.dll" Alias "Get_Data_packedS" (ByRef arr As Short, ByVal typ As Short, ByVal nr As Short, ByVal Start As Integer, ByVal Count As Integer, ByVal DeviceNo As Short) As Short
    ''' <summary>
    ''' The buffer string is passed ByVal, so GetData_String sizes it before the call and uses the
    ''' return value as the number of characters filled.
    ''' </summary>
    Private Declare Function Get_Data_String Lib "alrevia32.dll" (ByVal arr As String, ByVal Count As Integer, ByVal nr As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_Data_String Lib "alrevia32.dll" (ByRef arr As String, ByVal nr As Integer, ByVal DeviceNo As Short) As Short
    ''' <summary>
    ''' The driver is given the address of arr(1) and copies the parameter values into arr from
    ''' there.
    ''' </summary>
    Private Declare Function Get_ADBPar_All Lib "alrevia32.dll" (ByVal Start As Short, ByVal Count As Short, ByRef arr As Integer, ByVal DeviceNo As Short) As Short
    ''' <summary>
    ''' The driver is given the address of arr(1) and copies the parameter values into arr from
    ''' there.
    ''' </summary>
    Private Declare Function Get_ADBFPar_All Lib "alrevia32.dll" (ByVal Start As Short, ByVal Count As Short, ByRef arr As Single, ByVal DeviceNo As Short) As Short
    Private Declare Function ADGetErrorCode Lib "alrevia32.dll" () As Integer
    ''' <summary>
    ''' Get_Last_Error_Text passes a space-filled buffer with its capacity in length and treats the
    ''' return value, minus one, as the text length.
    ''' </summary>
    Private Declare Function ADGetErrorText Lib "alrevia32.dll" (ByVal ErrorCode As Integer, ByRef text As String, ByVal length As Integer) As Integer
    Private Declare Function Get_ADBPar Lib "alrevia32.dll" (ByVal np As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function ADSetLanguage Lib "alrevia32.dll" (ByVal Language As Integer) As Integer
    Private Declare Function ADboot Lib "alrevia32.dll" (ByVal filename As String, ByVal DeviceNo As Short, ByVal iboardsize As Integer, ByVal msg As Short) As Integer
    Private Declare Function ADBload96 Lib "alrevia32.dll" Alias "ADBload" (ByVal filename As String, ByVal DeviceNo As Short, ByVal msg As Short) As Short
    Private Declare Function ADTest_Version Lib "alrevia32.dll" (ByVal DeviceNo As Short, ByVal msg As Short) As Short
    Private Declare Function ADProzessorTyp Lib "alrevia32.dll" (ByVal DeviceNo As Short) As Short
    Private Declare Function AD_Auslastung Lib "alrevia32.dll" (ByVal DeviceNo As Short) As Short
    Private Declare Function AD_Workload Lib "alrevia32.dll" (ByVal Priority As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function AD_Memory Lib "alrevia32.dll" (ByVal DeviceNo As Short) As Integer
    Private Declare Function AD_Memory_all Lib "alrevia32.dll" (ByVal typ As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function AD_Memory_all_byte Lib "alrevia32.dll" (ByVal typ As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function Get_ADC Lib "alrevia32.dll" (ByVal NADC As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function Set_DAC96 Lib "alrevia32.dll" Alias "Set_DAC" (ByVal ndac As Short, ByVal value As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_Digout_ Lib "alrevia32.dll" Alias "Set_Digout" (ByVal value As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_DigoutX Lib "alrevia32.dll" (ByVal iw As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_Digout_ Lib "alrevia32.dll" Alias "Get_Digout" (ByVal DeviceNo As Short) As Integer
    Private Declare Function Get_DigoutX Lib "alrevia32.dll" (ByVal DeviceNo As Short) As Integer
    Private Declare Function Get_Digin_ Lib "alrevia32.dll" Alias "Get_Digin" (ByVal DeviceNo As Short) As Integer
    Private Declare Function Get_DiginX Lib "alrevia32.dll" (ByVal DeviceNo As Short) As Integer
    Private Declare Function ADB_Start Lib "alrevia32.dll" (ByVal np As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function ADB_Stop Lib "alrevia32.dll" (ByVal np As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function Clear_process_ Lib "alrevia32.dll" Alias "Clear_Process" (ByVal np As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_ADBPar Lib "alrevia32.dll" (ByVal np As Short, ByVal value As Integer, ByVal DeviceNo As Short) As Short
    Private Declare Function Set_ADBFPar Lib "alrevia32.dll" (ByVal np As Short, ByVal value As Single, ByVal DeviceNo As Short) As Short
    Private Declare Function Get_ADBFPar Lib "alrevia32.dll" (ByVal np As Short, ByVal DeviceNo As Short) As Single
    Private Declare Function Get_Data_String_Length Lib "alrevia32.dll" (ByVal nr As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function Get_Data_Length Lib "alrevia32.dll" (ByVal nr As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function get_fifo_count96 Lib "alrevia32.dll" Alias "Get_Fifo_Count" (ByVal np As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function get_fifo_empty96 Lib "alrevia32.dll" Alias "Get_Fifo_Empty" (ByVal np As Short, ByVal DeviceNo As Short) As Integer
    Private Declare Function clear_fifo96 Lib "alrevia32.dll" Alias "Clear_Fifo" (ByVal np As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function SaveFast Lib "alrevia32.dll" (ByRef DateiName As String, ByVal datanr As Short, ByVal startind As Integer, ByVal Count As Integer, ByVal Mode As Short, ByVal DeviceNo As Short) As Short
    Private Declare Function AD_Net_Connect Lib "alrevia32.dll" (ByRef prot As String, ByRef addr As String, ByRef EPoint As String, ByRef Password As String, ByVal msg As Short) As Short
    Private Declare Function AD_Net_Disconnect Lib "alrevia32.dll" () As Short
    Private Declare Function Get_Btl_Directory Lib "alrevia32.dll" (ByRef path As String, ByRef laenge As Integer) As Short
    Private Declare Function AD_Get_Device_Port Lib "alrevia32.dll" (ByRef value As Integer, ByRef text As String, ByRef laenge As Integer, ByVal adr As Integer) As Integer
    ''' <summary>
    ''' adressen receives the first element of a Short array, and Anzahl carries the capacity in and
    ''' the count out, which is how ScanDevice uses it in two calls.
    ''' </summary>
    Private Declare Function Get_Known_Deviceno Lib "alrevia32.dll" (ByRef adressen As Short, ByRef Anzahl As Integer) As UShort
#End Region

    ''' <summary>
    ''' The driver's return value is discarded here and in Start_Process. A failure shows only
    ''' through err, by way of Get_Last_Error2.
    ''' </summary>
    Sub Stop_Process(ByVal ProcessNo As Short)
        ADB_Stop(ProcessNo, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub Start_Process(ByVal ProcessNo As Short)
        ADB_Start(ProcessNo, DeviceNo)
        Get_Last_Error2()
    End Sub
    ''' <summary>
    ''' Returns the ADBload result directly. The msg argument follows the same message Xor 1
    ''' convention as Boot, Net_Connect and Test_Version.
    ''' </summary>
    Function Load_Process(ByVal filename As String) As Short
        Load_Process = ADBload96(filename, DeviceNo, message Xor 1)
        Get_Last_Error2()
    End Function
    Function Boot(ByVal filename As String, ByVal memsize As Integer) As Integer
        ' Clears err before booting, so Get_Last_Error afterwards reports only failures from this
        ' boot or later calls, not earlier ones.
        err = 0
        Dim boot_err As Integer
        ' memsize is passed through as the driver's board size argument. The boot result is
        ' returned to the caller separately from the stored error code.
        boot_err = ADboot(filename, DeviceNo, memsize, message Xor 1)
        Get_Last_Error2()
        Return boot_err
    End Function
    '------------------------------------------------------------------------
    ' Parameter
    '------------------------------------------------------------------------
    Function Get_Par_All(ByVal arr() As Integer) As Short
        ' Always fetches parameters 1 to 80. The driver writes them from arr(1) on, so arr needs
        ' an upper bound of at least 80, and arr(0) is left untouched.
        Get_Par_All = Get_ADBPar_All(1, 80, arr(1), DeviceNo)
        Get_Last_Error2()
    End Function
    Function Get_Fpar_All(ByVal arr() As Single) As Short
        Get_Fpar_All = Get_ADBFPar_All(1, 80, arr(1), DeviceNo)
        Get_Last_Error2()
    End Function
    Public Function Get_Fpar_All_Double(ByVal arr() As Double) As Short
        ' The driver fills a Single buffer with the same 1-based layout, and then each of the 80
        ' values is widened into arr, which must also reach index 80.
        Dim a(80) As Single
        Get_Fpar_All_Double = Get_ADBFPar_All(1, 80, a(1), DeviceNo)
        Get_Last_Error2()
        For Pos As Integer = 1 To 80
            arr(Pos) = a(Pos)
        Next
    End Function
    Public Function Get_Par_Block(ByVal arr() As Integer, ByVal StartIndex As Integer, ByVal Count As Integer) As Short
        ' The destination is always arr(1), whatever StartIndex is, so the block lands at the
        ' front of arr. For example, StartIndex 10 and Count 5 fill arr(1) to arr(5).
        Get_Par_Block = Get_ADBPar_All(StartIndex, Count, arr(1), DeviceNo)
        Get_Last_Error2()
    End Function
    Public Function Get_Fpar_Block(ByVal arr() As Single, ByVal StartIndex As Integer, ByVal Count As Integer) As Short
        ' Uses the same placement as Get_Par_Block, for Single parameters.
        Get_Fpar_Block = Get_ADBFPar_All(StartIndex, Count, arr(1), DeviceNo)
        Get_Last_Error2()
    End Function
    Public Function Get_Fpar_Block_Double(ByVal arr() As Double, ByVal StartIndex As Integer, ByVal Count As Integer) As Short
        Dim i As Integer
        ' The local buffer has indices 0 to 80, so Count must not exceed 80 for both the driver's
        ' writes and the copy loop to stay inside it.
        Dim a(80) As Single
        Get_Fpar_Block_Double = Get_ADBFPar_All(StartIndex, Count, a(1), DeviceNo)
        ' Copies a(1..Count) into arr(1..Count) before the error poll. StartIndex does not shift
        ' the destination.
        For i = 1 To Count
            arr(i) = a(i)
        Next
        Get_Last_Error2()
    End Function
    '---------------------------------------------------------------------------------------
    Private Sub Get_Last_Error2()
        Dim fehler As Integer
        ' Polls the driver right after the preceding call. A zero result is ignored, so an earlier
        ' nonzero code in err is kept rather than overwritten.
        fehler = ADGetErrorCode()
        If fehler <> 0 Then
            err = fehler
        End If
    End Sub
    Public Function Get_Last_Error() As Integer
        ' Returns the stored code and resets it to 0, so a second call with no new failure in
        ' between returns 0.
        Dim err2 As Integer = err
        err = 0
        Return err2
    End Function
    Public Function Get_BTL_PATH() As String
        Dim lrc As Short
        Dim llen As Integer
        Dim path As String
        ' llen goes in as the buffer capacity of 255 and is read back as the driver's length.
        ' Substring then keeps llen - 1 characters of the space-filled buffer.
        llen = 255
        path = New String(" "c, llen)
        lrc = Get_Btl_Directory(path, llen)
        path = path.Substring(0, llen - 1)
        Return path
    End Function
    Public Function Get_Last_Error_Text(ByVal Last_Error As Integer) As String
        Dim llen, lrc As Integer
        Dim txt As String
        llen = 255
        txt = New String(" "c, llen)
        lrc = ADGetErrorText(Last_Error, txt, llen)
        ' The driver's return value is taken as the length. For example, a return of 12 keeps the
        ' first 11 characters.
        txt = txt.Substring(0, lrc - 1)
        Return txt
    End Function
    Function ADC(ByVal can_no As Short) As Integer
        ADC = Get_ADC(can_no, DeviceNo)
        Get_Last_Error2()
    End Function
    Function Data_Length(ByVal DataNo As Short) As Integer
        Data_Length = Get_Data_Length(DataNo, DeviceNo)
        Get_Last_Error2()
    End Function
    Function String_Length(ByVal DataNo As Short) As Integer
        String_Length = Get_Data_String_Length(DataNo, DeviceNo)
        Get_Last_Error2()
    End Function
    Function Activate_PC(ByVal ProcessNo As Short) As Integer
        Dim rc, State As Integer
        Dim pr As Short
        ' pr equals ProcessNo - 70. For ProcessNo 3 it is -67, a negative parameter index that is
        ' read and written through the ordinary Get_ADBPar and Set_Par path.
        pr = 0 - (70 - ProcessNo)
        State = Get_ADBPar(pr, DeviceNo)
        Get_Last_Error2()
        rc = State
        ' Only a state of exactly 1 is reset to 0, and the value from before the reset is
        ' returned. The caller therefore sees 1 once and 0 on later calls, until the parameter
        ' becomes 1 again.
        If (State = 1) Then
            Set_Par(pr, 0)
        End If
        ' Set_Par already polls for its own error, so this repeat only polls once more.
        Get_Last_Error2()
        Return rc
    End Function
    Function Auslast() As Short
        Auslast = AD_Auslastung(DeviceNo)
        Get_Last_Error2()
    End Function
    Function Workload(ByVal Priority As Integer) As Short
        ' Priority is an Integer here and is narrowed to Short when it is passed to AD_Workload.
        Workload = AD_Workload(Priority, DeviceNo)
        Get_Last_Error2()
    End Function
    Sub Clear_fifo(ByVal FNo As Short)
        Dim lrc As Short
        ' Fifo_Clear below makes the same clear_fifo96 call with the same arguments.
        lrc = clear_fifo96(FNo, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub Fifo_Clear(ByVal FifoNo As Short)
        clear_fifo96(FifoNo, DeviceNo)
        Get_Last_Error2()
    End Sub
    Function Dig_In() As Integer
        ' Dig_In and Get_Digin are interchangeable, and both return the raw Integer from the
        ' driver. Dig_Out and Get_Digout pair up the same way.
        Dig_In = Get_Digin_(DeviceNo)
        Get_Last_Error2()
    End Function
    Function Get_Digin() As Integer
        Get_Digin = Get_Digin_(DeviceNo)
        Get_Last_Error2()
    End Function
    Function Dig_Out() As Integer
        Dig_Out = Get_Digout_(DeviceNo)
        Get_Last_Error2()
    End Function
    Function Get_Digout() As Integer
        Get_Digout = Get_Digout_(DeviceNo)
        Get_Last_Error2()
    End Function
    Function Free_Mem(ByVal Mem_Spec As Integer) As Integer
        ' Mem_Spec 0 asks AD_Memory, and 1 to 4 pass Mem_Spec as the type to AD_Memory_all_byte.
        ' Any other value skips the driver and returns the Integer default of 0, although
        ' Get_Last_Error2 still polls.
        Select Case Mem_Spec
            Case 0
                Free_Mem = AD_Memory(DeviceNo)
            Case 1
                Free_Mem = AD_Memory_all_byte(Mem_Spec, DeviceNo)
            Case 2
                Free_Mem = AD_Memory_all_byte(Mem_Spec, DeviceNo)
            Case 3, 4
                Free_Mem = AD_Memory_all_byte(Mem_Spec, DeviceNo)
        End Select
        Get_Last_Error2()
    End Function
    Sub Show_Errors(ByVal OnOff As Short)
        ' Stores the inverted low bit of OnOff. For example, OnOff 3 gives (3 And 1) Xor 1 = 0,
        ' and the msg-taking calls then pass 0 Xor 1 = 1. Err_Message below does the same.
        message = (OnOff And 1) Xor 1
    End Sub
    Sub Err_Message(ByVal OnOff As Short)
        message = (OnOff And 1) Xor 1
    End Sub
    Sub GetData_Integer(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal destination_data() As Integer, Optional ByVal destination_data_index As Integer = 1)
        ' The driver writes Count values starting at destination_data(destination_data_index),
        ' which defaults to 1. The array must therefore hold every index up to
        ' destination_data_index + Count - 1.
        Get_Data96I(destination_data(destination_data_index), 2, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub GetData_Float(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal destination_data() As Single, Optional ByVal destination_data_index As Integer = 1)
        Get_Data96F(destination_data(destination_data_index), 5, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Function GetData_String(ByVal DataNo As Short, ByVal MaxCount As Integer, ByRef data As String) As Integer
        ' Reserves MaxCount + 1 characters, one more than the caller asked for, and passes that
        ' size as Count.
        data = New String(" "c, MaxCount + 1)         ' reserve space
        GetData_String = Get_Data_String(data, MaxCount + 1, DataNo, DeviceNo)
        ' A nonnegative return is the number of characters Left keeps; MaxCount 10 with a return
        ' of 4 keeps the first 4. A negative return empties data and is passed back unchanged. No
        ' Get_Last_Error2 poll follows, so err is not updated by this call.
        If (GetData_String >= 0) Then
            data = Left(data, GetData_String)
        Else
            data = ""
        End If
    End Function
    Sub SetData_String(ByVal DataNo As Short, ByVal data As String)
        Set_Data_String(data, DataNo, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub GetData_Double(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal destination_data() As Double, Optional ByVal destination_data_index As Integer = 1)
        Get_Data96D(destination_data(destination_data_index), 6, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub GetFifo_integer(ByVal FifoNo As Short, ByVal Count As Integer, ByVal destination_data() As Integer, Optional ByVal destination_data_index As Integer = 1)
        ' Uses the same element placement as GetData_Integer, but reads Count values from fifo
        ' FifoNo, with no start index.
        Get_Fifo96I(destination_data(destination_data_index), 2, FifoNo, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub GetFifo_Float(ByVal FifoNo As Short, ByVal Count As Integer, ByVal destination_data() As Single, Optional ByVal destination_data_index As Integer = 1)
        Get_Fifo96F(destination_data(destination_data_index), 5, FifoNo, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub GetFifo_Double(ByVal FifoNo As Short, ByVal Count As Integer, ByVal destination_data() As Double, Optional ByVal destination_data_index As Integer = 1)
        Get_Fifo96D(destination_data(destination_data_index), 6, FifoNo, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub Get_Fifo(ByVal FifoNo As Short, ByVal Count As Integer, ByVal destination_data As Short(), Optional ByVal destination_data_index As Integer = 1)
        ' Short elements use type code 1, as GetData_Packed_Short does.
        Get_Fifo96S(destination_data(destination_data_index), 1, FifoNo, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Function Fifo_Full(ByVal FifoNo As Short) As Integer
        ' Returns the Integer from Get_Fifo_Count unchanged, not a True or False flag.
        Fifo_Full = get_fifo_count96(FifoNo, DeviceNo)
        Get_Last_Error2()
    End Function
    Function Fifo_Empty(ByVal FifoNo As Short) As Integer
        Fifo_Empty = get_fifo_empty96(FifoNo, DeviceNo)
        Get_Last_Error2()
    End Function
    Function Get_Fpar(ByVal Index As Short) As Single
        Get_Fpar = Get_ADBFPar(Index, DeviceNo)
        Get_Last_Error2()
    End Function
    Function Get_Par(ByVal Index As Short) As Integer
        Get_Par = Get_ADBPar(Index, DeviceNo)
        Get_Last_Error2()
    End Function
    Function Data2File(ByVal filename As String, ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal Mode As Short) As Short
        ' Mode goes straight to SaveFast. The module's append (1) and overwrite (0) constants are
        ' the values documented for it.
        Data2File = SaveFast(filename, DataNo, StartIndex, Count, Mode, DeviceNo)
        Get_Last_Error2()
    End Function
    Function Net_Connect(ByVal Protocol As String, ByVal Address As String, ByVal Endpoint As String, ByVal Password As String) As Short
        ' The four strings go ByRef, and msg is message Xor 1, as in Boot.
        Net_Connect = AD_Net_Connect(Protocol, Address, Endpoint, Password, message Xor 1)
        Get_Last_Error2()
    End Function
    Function Net_Disconnect() As Short
        ' No Get_Last_Error2 poll follows the disconnect, so err keeps its previous value.
        Net_Disconnect = AD_Net_Disconnect()
    End Function
    Sub Set_Dac(ByVal ndac As Short, ByVal iw As Integer)
        Dim lrc As Short
        ' Set_Dac and DAC make the same Set_DAC96 call and pass the value unchanged.
        lrc = Set_DAC96(ndac, iw, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub DAC(ByVal can_no As Short, ByVal value As Integer)
        Set_DAC96(can_no, value, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub SetData_Float(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal source_data() As Single, Optional ByVal source_data_index As Integer = 1)
        ' The reverse of GetData_Float: the driver reads Count Single values starting at
        ' source_data(source_data_index), so those indices must exist.
        Set_Data96F(source_data(source_data_index), 5, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub SetData_Double(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal source_data() As Double, Optional ByVal source_data_index As Integer = 1)
        Set_Data96D(source_data(source_data_index), 6, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub SetData_Integer(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal source_data() As Integer, Optional ByVal source_data_index As Integer = 1)
        Set_Data96I(source_data(source_data_index), 2, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub Set_dig_out(ByVal iw As Integer)
        Dim lrc As Short
        ' Set_dig_out and Set_Digout send the same value to the driver's Set_Digout.
        lrc = Set_Digout_(iw, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub Set_Digout(ByVal value As Integer)
        Set_Digout_(value, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub SetFifo_Integer(ByVal FifoNo As Short, ByVal Count As Integer, ByVal source_data() As Integer, Optional ByVal source_data_index As Integer = 1)
        Set_Fifo96I(source_data(source_data_index), 2, FifoNo, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub SetFifo_Float(ByVal FifoNo As Short, ByVal Count As Integer, ByVal source_data() As Single, Optional ByVal source_data_index As Integer = 1)
        Set_Fifo96F(source_data(source_data_index), 5, FifoNo, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub SetFifo_Double(ByVal FifoNo As Short, ByVal Count As Integer, ByVal source_data() As Double, Optional ByVal source_data_index As Integer = 1)
        Set_Fifo96D(source_data(source_data_index), 6, FifoNo, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Sub Set_Fpar(ByVal Index As Short, ByVal value As Single)
        Set_ADBFPar(Index, value, DeviceNo)
        Get_Last_Error2()
    End Sub
    ''' <summary>
    ''' Index may be negative. Activate_PC, Set_Globaldelay and Process_Status all address values
    ''' through this path with offsets from ProcessNo.
    ''' </summary>
    Sub Set_Par(ByVal Index As Short, ByVal value As Integer)
        Set_ADBPar(Index, value, DeviceNo)
        Get_Last_Error2()
    End Sub
    Public Function Test_Version() As Short
        Test_Version = ADTest_Version(DeviceNo, message Xor 1)
        Get_Last_Error2()
    End Function
    ''' <summary>
    ''' ProcessNo arrives as an Integer and is narrowed to Short for the driver.
    ''' </summary>
    Function Clear_Process(ByVal ProcessNo As Integer) As Integer
        Clear_Process = Clear_process_(ProcessNo, DeviceNo)
        Get_Last_Error2()
    End Function
    Function Process_Status(ByVal ProcessNo As Short) As Short
        ' Reads parameter ProcessNo - 100, for example -98 for process 2, and narrows the Integer
        ' result to Short. Get_Par already polls for errors, so the following poll adds nothing
        ' new.
        Process_Status = Get_Par(-100 + ProcessNo)
        Get_Last_Error2()
    End Function
    Public Function Processor_Type() As Short
        Dim product As Short
        Dim rc As Short
        product = ADProzessorTyp(DeviceNo)
        rc = product
        ' Only the four listed product codes are remapped; 1000, for example, becomes 9. Any other
        ' code is returned as the driver reported it.
        If (product = 146) Then        ' GD-DMX
            rc = 5
        End If
        If (product = 1000) Then        ' TCP/IP - Alrevia
            rc = 9
        End If
        If (product = 1010) Then        ' HDAD
            rc = 10
        End If
        If (product = 1011) Then        ' ExCounter
            rc = 11
        End If
        Get_Last_Error2()
        Return rc
    End Function
    Public Sub Set_Globaldelay(ByVal ProcessNo As Short, ByVal globaldelay As Integer)
        ' A process's global delay is held in parameter ProcessNo - 90, for example -87 for
        ' process 3. Get_Globaldelay reads the same slot.
        Set_Par(-90 + ProcessNo, globaldelay)
        Get_Last_Error2()
    End Sub
    Public Function Get_Globaldelay(ByVal ProcessNo As Short) As Integer
        Get_Globaldelay = Get_Par(-90 + ProcessNo)
        Get_Last_Error2()
    End Function
    Public Function Set_Language(ByVal Language As Short) As Short
        ' No Get_Last_Error2 poll follows, unlike most wrappers in this module.
        Set_Language = ADSetLanguage(Language)
    End Function
    Public Sub GetData_Packed_Short(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal destination_data() As Short, Optional ByVal destination_data_index As Integer = 1)
        ' The packed reads use a separate entry point per type but the same placement rule: Count
        ' values are written from destination_data(destination_data_index) onward.
        Get_Data_packedS(destination_data(destination_data_index), 1, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Public Sub GetData_Packed_Integer(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal destination_data() As Integer, Optional ByVal destination_data_index As Integer = 1)
        Get_Data_packedI(destination_data(destination_data_index), 2, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Public Sub GetData_Packed_Float(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal destination_data() As Single, Optional ByVal destination_data_index As Integer = 1)
        Get_Data_packedF(destination_data(destination_data_index), 5, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub
    Public Sub GetData_Packed_Double(ByVal DataNo As Short, ByVal StartIndex As Integer, ByVal Count As Integer, ByVal destination_data() As Double, Optional ByVal destination_data_index As Integer = 1)
        Get_Data_packedD(destination_data(destination_data_index), 6, DataNo, StartIndex, Count, DeviceNo)
        Get_Last_Error2()
    End Sub

    Public Function Get_DevicePort(ByRef USBNUMMER As Integer, ByRef IPNummer As String) As Integer
        Dim laenge As Integer = 20
        ' The preset 24-character text serves as the buffer, while laenge passes 20 as its
        ' capacity. The driver may rewrite both.
        IPNummer = "Nothing                 "
        Get_DevicePort = AD_Get_Device_Port(USBNUMMER, IPNummer, laenge, DeviceNo)
        ' A positive laenge keeps laenge - 1 characters. Otherwise IPNummer stays as the driver
        ' left it, untrimmed.
        If laenge > 0 Then
            IPNummer = Left(IPNummer, laenge - 1)
        End If
    End Function

#Region "Geräteerkennung - Scanning"
    ''' <summary>
    ''' This function returns a list of available devices
    ''' at first call, the destination_array should be a zero-size array
    ''' Later it is synchronized to the actual available devices
    ''' </summary>
    Public Function ScanDevice(ByRef destination_array As Short()) As Integer
        Dim rc As Integer
        Dim number As Integer = 1
        ' The first call takes the address of element 0, so destination_array gets one element
        ' first. number goes in as the capacity, 1, and comes back as the device
        ' count.
        ReDim destination_array(0)
        Dim ret As UShort = Get_Known_Deviceno(destination_array(0), number)
        ' Zero devices, or a negative error value, ends the scan here with a one-element array and
        ' returns number unchanged.
        If number < 1 Then
            ReDim destination_array(0)
            rc = number
            Return rc
        End If

        ' The second call uses an array sized exactly to the reported count, so the driver has
        ' room for every entry.
        ReDim destination_array(number - 1)
        ret = Get_Known_Deviceno(destination_array(0), number)
        rc = number
        If (number >= 0) Then        'bei negativer Zahl ist ein Fehler aufgetreten
            ' Sorts the first number entries in ascending order, in place.
            mfSort(destination_array, 0, number)
        End If
        Return rc
    End Function
    Private Sub mfSort(ByRef daten_array() As Short, ByVal Start As Integer, ByVal Anzahl As Integer)
        ' Any exception inside the loops is caught and discarded, which leaves the array in
        ' whatever partly sorted state it had reached.
        Try

            ' A bubble sort: each pass i walks k from the end down to i and swaps neighbours that
            ' are out of order, so the smallest remaining value settles at position i - 1. For
            ' example, 5,3,4 becomes 3,5,4 after pass 1 and 3,4,5 after pass 2. With Anzahl 0 or
            ' 1, no pass runs.
            For i As Integer = 1 To Anzahl - 1
                For k As Integer = Anzahl - 1 To i Step -1
                    If daten_array(k - 1 + Start) > daten_array(k + Start) Then
                        Dim h As Short = daten_array(k - 1 + Start)
                        daten_array(k - 1 + Start) = daten_array(k + Start)
                        daten_array(k + Start) = h
                    End If
                Next
            Next
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Module
