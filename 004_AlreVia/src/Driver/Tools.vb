Imports System.Globalization
Imports System.IO
Imports Microsoft.Win32

Namespace Driver
''' <summary>
''' Provides static utility methods.
''' </summary>
Public Module Tools
    ''' <summary>
    ''' Lines are separated by vbCr alone. As a public Const, its text is compiled into calling
    ''' assemblies, which must be rebuilt to see a change.
    ''' </summary>
    Public Const RestrictedModeErrorMessage As String = "This program has no access to AlreVia-systems," & vbCr & _
            "because the AlreVia RESTRICTED MODE is enabled." & vbCr & _
            "For full access to the AlreVia developer software" & vbCr & _
            "please contact the responsible person/company for this" & vbCr & _
            "AlreVia installation or your system administrator."
    ''' <summary>
    ''' This flag is module-wide and shared by every caller in the process. When True, the Check
    ''' functions below skip or widen their range limits.
    ''' </summary>
    Private _UseExtendedValues As Boolean

    ''' <summary>
    ''' Returns the exception instead of throwing it, so the caller decides when to throw; Nothing
    ''' means the value is defined.
    ''' </summary>
    Friend Function CheckEnum(ByVal enumType As Type, ByVal value As Object, ByVal argumentName As String) As Exception
        If Not [Enum].IsDefined(enumType, value) Then
            Return New ComponentModel.InvalidEnumArgumentException(argumentName, CInt(value), enumType)
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Uses the current culture, so the decimal separator varies with the user's locale, e.g.
    ''' "0,75" instead of "0.75".
    ''' </summary>
    Friend Function NumberToString(ByVal d As Double, ByVal Format As String) As String
        Return d.ToString(Format, CultureInfo.CurrentCulture)
    End Function
    Friend Function NumberToString(ByVal d As Double) As String
        Return d.ToString(CultureInfo.CurrentCulture)
    End Function
    ''' <summary>
    ''' The ByRef argument is written only when the file exists; otherwise it keeps its previous
    ''' value.
    ''' </summary>
    Friend Function TestFile(ByVal filename As String, ByRef filenameIfFileExists As String) As Boolean
        If Not File.Exists(filename) Then
            Return False
        End If
        filenameIfFileExists = filename
        Return True
    End Function
    ''' <summary>
    ''' Valid when pcArrayIndex + count is at most length. For example, index 2 with count 4 fits a
    ''' length of 6, but count 5 does not.
    ''' </summary>
    Friend Function CheckArrayParameters(ByVal pcArrayIndex As Integer, ByVal count As Integer, ByVal length As Integer) As Exception
        If (pcArrayIndex < 0) Then
            Return New ArgumentOutOfRangeException("pcArrayIndex", "PcArrayIndex must not be negative.")
        End If
        If (count < 0) Then
            Return New ArgumentOutOfRangeException("count", "Count must not be negative.")
        End If
        If pcArrayIndex + count > length Then
            Return New AlreViaSystemException("Length of pcArray is less than pcArrayIndex + count.")
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' In extended mode every index passes; otherwise the range is 1 through Parameter.MaxIndex
    ''' inclusive.
    ''' </summary>
    Friend Function CheckParameterNumber(ByVal index As Integer) As Exception
        If _UseExtendedValues Then Return Nothing
        If (index < 1 Or index > Parameter.MaxIndex) Then
            Return New ArgumentOutOfRangeException("index", String.Format(CultureInfo.CurrentCulture, "Argument number must be between 1 and {0}.", Parameter.MaxIndex))
        End If
        Return Nothing
    End Function
    Friend Function CheckParameterLimit(ByVal startParameter As Integer, ByVal count As Integer) As Exception
        If _UseExtendedValues Then Return Nothing
        If (startParameter < 1 Or startParameter > Parameter.MaxIndex) Then
            Return New ArgumentOutOfRangeException("startParameter", String.Format(CultureInfo.CurrentCulture, "Argument must be between 1 and {0}.", Parameter.MaxIndex))
        End If
        If count < 1 Then
            Return New ArgumentOutOfRangeException("count", "Argument must be positive.")
        End If
        ' The last parameter touched is startParameter + count - 1, which must not pass MaxIndex.
        ' So startParameter = MaxIndex with count = 1 is the furthest range allowed.
        If startParameter + count > Parameter.MaxIndex + 1 Then
            Return New ArgumentOutOfRangeException("count", String.Format(CultureInfo.CurrentCulture, "The expression ""startParameter + count"" must be less than or equal to {0}.", Parameter.MaxIndex))
        End If
        Return Nothing
    End Function
    Friend Function CheckDataNumber(ByVal dataNumber As Integer) As Exception
        ' Extended mode only raises the upper bound; zero and negative numbers are rejected in
        ' both modes.
        If _UseExtendedValues Then
            If (dataNumber < 1 Or dataNumber > Data.MaxIndexExtended) Then
                Return New ArgumentOutOfRangeException("dataNumber", String.Format(CultureInfo.CurrentCulture, "Index number must be between 1 and {0}.", Data.MaxIndexExtended))
            End If
        Else
            If (dataNumber < 1 Or dataNumber > Data.MaxIndex) Then
                Return New ArgumentOutOfRangeException("dataNumber", String.Format(CultureInfo.CurrentCulture, "Index number must be between 1 and {0}.", Data.MaxIndex))
            End If
        End If
        Return Nothing
    End Function
    Friend Function CheckProcessNumber(ByVal processNumber As Integer) As Exception
        If _UseExtendedValues Then
            ' Extended mode accepts every number from 1 to 16.
            If (processNumber < 1 Or processNumber > Process.MaxIndex) Then
                Return New ArgumentOutOfRangeException("processNumber", String.Format(CultureInfo.CurrentCulture, "Index must be between 1 and {0}.", Process.MaxIndex))
            End If
        Else
            ' Normal mode allows 1 to 10 plus 15; 11 to 14 and 16 are rejected.
            Select Case processNumber
                Case 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 15 'allowed values
                Case Else
                    Return New ArgumentOutOfRangeException("processNumber", "Index must be between 1 and 10 or number 15.")
            End Select
        End If
        Return Nothing
    End Function
    Friend Function ProcessFilenameToProcessNumber(ByVal fileName As String) As Integer
        ' The name must have at least three characters, but only the last one is read.
        If fileName.Length < 3 Then Throw New AlreViaSystemException("The file name format is invalid.")
        Dim extensionCharacter As Char = Char.ToUpperInvariant(fileName.Chars(fileName.Length - 1))
        Dim number As Integer
        ' The last character must be a hex digit: "1" to "9" map to 1 to 9, "0" maps to 10, and
        ' "A" to "F" map to 11 to 16. For example, a name ending in "A" gives process 11. Any
        ' other character throws.
        If Integer.TryParse(extensionCharacter, NumberStyles.HexNumber, CultureInfo.InvariantCulture, number) Then
            ' After the shift, the number is at least 11, so it can never be caught by the zero
            ' test below and the results stay unique.
            If number >= 10 Then
                number += 1
            End If
            If number = 0 Then
                number = 10
            End If
            Return number
        Else
            Throw New AlreViaSystemException("The file name extension is not valid for an adbasic process file.")
        End If
    End Function
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")> _
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)> _
    <System.ComponentModel.Description("Only for internal use")> _
    <ComponentModel.DefaultValue("")> _
    Public Sub SetExtendedDebugPattern(ByVal value As String)
        ' The flag is cleared first, so any call that does not match, including one with the wrong
        ' length, switches extended mode off. A Nothing value throws NullReferenceException after
        ' the reset.
        _UseExtendedValues = False
        If value.Length <> 9 Then Return
        Dim characterSum As Integer = 0 'sum of all characters
        Dim weightedSum As Integer = 0 'sum of all uppercase characters * weight 1,3,5,...
        Dim weight As Integer = 1 'weight, increased by 2 at each loop
        Dim character As Char
        For Each character In value
            characterSum += Asc(character)
            ' The plain sum uses the characters as given, while the weighted sum uses their
            ' uppercase form; the nine characters get weights 1 through 17.
            weightedSum += Asc(Char.ToUpper(character, CultureInfo.CurrentCulture)) * weight
            weight += 2
        Next
        ' Both sums must match for extended mode to be enabled.
        _UseExtendedValues = (characterSum = 811) And (weightedSum = 6239)
    End Sub
    ''' <summary>
    ''' Reads from HKEY_CURRENT_USER and returns Nothing when the key or the value is missing.
    ''' Non-string values are returned through ToString.
    ''' </summary>
    Private Function TryGetRegistryValue(ByVal Path As String, ByVal name As String) As String
        Dim key As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(Path)
        If key Is Nothing Then
            Return Nothing
        End If
        Dim result As Object = key.GetValue(name)
        If result Is Nothing Then
            key.Close()
            Return Nothing
        End If
        key.Close()
        Return result.ToString
    End Function
    Friend Function GetRegistryValue(ByVal Path As String, ByVal name As String) As String
        Dim result As String = TryGetRegistryValue(Path, name)
        If result Is Nothing Then
            ' Throws a plain Exception whose message names both the value and the path.
            Throw New Exception("The key """ & name & """ was not found in the registry path """ & Path & """" & ControlChars.NewLine & "Please check your AlreVia installation.")
        End If
        Return result
    End Function

    ''' <exclude/>
    ''' <summary>
    ''' Will enable Driver Library Debug Mode. This means, all AlreVia driver calls are 
    ''' logged to the file at the specified path. [At the moment, this is valid for devices whose
    ''' access is based on AlreVia.Net.dll, which includes serial USB devices and network devices.]
    ''' The mode is saved in the registry and is persistent,
    ''' so it stays enabled even after closing and restarting the program. If the path is empty or no valid
    ''' path exists, no debug log file is created.
    ''' [Note: this method must be called before calling any method/function of the AlreVia driver.]
    ''' </summary>
    ''' <param name="path">The absolute path of the the debug log file</param>
    ''' <param name="maxSize">The maximum file size, when the path of "maxsize exeeded" entry is disabled (in character)</param>
    ''' <exclude/>
    <System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)> _
    <System.ComponentModel.Description("Permanently enable DLL debug mode")> _
    Public Sub DllDebugModeEnable(ByVal path As String, ByVal maxSize As Integer)
        ' The size is checked before the native call; code -4 reports the same limit if the native
        ' side rejects it.
        If maxSize < 1000 Then Throw New ArgumentOutOfRangeException("maxSize", "Parameter maxSize must be at least 1000.")
        Dim returnValue As Integer = NativeMethods.DebugModeOn(path, maxSize)
        Select Case returnValue
            Case 0 'success
            Case -1
                Throw New ArgumentOutOfRangeException("path", "Path too long (max 255 characters allowed)")
            ' Once debug mode is enabled, path and maxSize cannot be changed without disabling it
            ' first.
            Case -2
                Throw New InvalidOperationException("Debug mode was already enabled. Disable debug mode and re-enable it to set a new path or maxSize.")
            Case -3
                Throw New Security.SecurityException("Permission denied when writing to registry.")
            Case -4
                Throw New ArgumentOutOfRangeException("maxSize", "Parameter maxSize must be at least 1000.")
        End Select
    End Sub
    ''' <exclude/>
    ''' <summary>
    ''' Returns whether Driver Library Debug Mode is enabled.
    ''' </summary>
    Public Function isDllDebugModeEnabled() As Boolean
        ' Probes by trying to enable with no path and size 0. Only -2 means debug mode is already
        ' on; every other result is reported as off.
        Dim returnValue As Integer = NativeMethods.DebugModeOn(Nothing, 0)
        If returnValue = -2 Then Return True Else Return False
    End Function
    ''' <exclude/>
    ''' <summary>
    ''' Will disable Driver Library Debug Mode.
    ''' It will delete the "Driver Library Debug Mode" key in the registry, so the settings are 
    ''' changed permanently.
    ''' </summary>
    Public Sub DllDebugModeDisable()
        ' Removes the registry entry, so the change lasts after the program ends.
        NativeMethods.DebugModeOff()
    End Sub
    ''' <exclude/>
    ''' <summary>
    ''' Returns the number of software instances referencing the current AlreVia driver.
    ''' This may be useful to determine possible memory leaks.
    ''' </summary>
    <CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1024:UsePropertiesWhereAppropriate")> _
    Public Function GetDllReferenceCount() As Integer
        Return NativeMethods.GetReferenceCount()
    End Function

    Public Function isRestrictedMode() As Boolean
        Dim path As String
        ' IntPtr.Size is 8 only in a 64-bit process, which reads below WOW6432Node; a 32-bit
        ' process reads the plain path.
        If IntPtr.Size = 8 Then
            path = "Software\WOW6432Node\Mirabel"
        Else
            path = "Software\Mirabel"
        End If
        Dim mode As String = TryGetRegistryValue(path, "Word")
        ' Any non-empty value means restricted mode; a missing or empty value means it is off.
        If mode IsNot Nothing AndAlso mode.Length > 0 Then
            Return True
        Else
            Return False
        End If
    End Function


End Module
End Namespace
