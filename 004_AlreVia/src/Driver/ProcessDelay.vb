Namespace Driver
''' <summary>
''' Represents a time span.
''' </summary>
Public Class TimeSpan
    Private _TimerTicksPerSecond As Integer
    Private _TimerTicks As Integer
    ''' <summary>
    ''' The default of one tick at one tick per second gives a span of exactly one second.
    ''' </summary>
    Friend Sub New()
        _TimerTicks = 1
        _TimerTicksPerSecond = 1
    End Sub
    Friend Sub New(ByVal timerTicks As Integer, ByVal timerTicksPerSecond As Integer)
        _TimerTicks = timerTicks
        _TimerTicksPerSecond = timerTicksPerSecond
    End Sub

    Public ReadOnly Property TimeSpan() As System.TimeSpan
        Get
            ' "/" divides as Double and CLng rounds to whole 100 ns ticks. For example, 3 timer
            ' ticks at 40,000,000 per second give 0.75, stored as 1 tick (100 ns). A zero
            ' ticks-per-second value yields infinity, and CLng then throws OverflowException.
            Return New System.TimeSpan(CLng(System.TimeSpan.TicksPerSecond * _TimerTicks / _TimerTicksPerSecond))
        End Get
    End Property
    ''' <summary>
    ''' Formats the time span to a textual representation.
    ''' </summary>
    ''' <param name="delayFormat">Format as specified in <see cref="TimeSpan.PrefixFormat"/> enumeration.</param>
    ''' <param name="stringFormat">C# format of the number part (two digits after the decimal point before the 
    ''' prefix: "f2", recommended English format: "0.00"; no thousands separators; decimal format: "G".</param>
    ''' <returns>Human readable form of the time span</returns>
    Public Overloads Function ToString(ByVal delayFormat As PrefixFormat, ByVal stringFormat As String) As String
        ' For example, 1 tick at 40,000,000 ticks per second is 25 ns, which Auto prints as "25
        ' ns" with "G".
        Dim delayInNanoseconds As Double = 1000000000.0 * _TimerTicks / _TimerTicksPerSecond
        Select Case delayFormat
            ' The thresholds are exclusive upper bounds, so exactly 1000 ns prints as "1 µs". Each
            ' branch recurses with a fixed unit, so Auto never re-enters itself.
            Case PrefixFormat.Auto
                If delayInNanoseconds < 1000 Then
                    Return ToString(PrefixFormat.Nanoseconds, stringFormat)
                ElseIf delayInNanoseconds < 1000000 Then
                    Return ToString(PrefixFormat.Microseconds, stringFormat)
                ElseIf delayInNanoseconds < 1000000000 Then
                    Return ToString(PrefixFormat.Milliseconds, stringFormat)
                Else
                    Return ToString(PrefixFormat.Seconds, stringFormat)
                End If
            Case PrefixFormat.Microseconds
                Return NumberToString(delayInNanoseconds / 1000, stringFormat) & " µs"
            Case PrefixFormat.Milliseconds
                Return NumberToString(delayInNanoseconds / 1000000, stringFormat) & " ms"
            Case PrefixFormat.Nanoseconds
                Return NumberToString(delayInNanoseconds, stringFormat) & " ns"
            Case PrefixFormat.Seconds
                Return NumberToString(delayInNanoseconds / 1000000000.0, stringFormat) & " s"
            ' Tick counts are printed without a unit, and any undefined format value falls back to
            ' the same output.
            Case PrefixFormat.TimerTicks
                Return NumberToString(_TimerTicks, stringFormat)
            Case Else
                Return NumberToString(_TimerTicks, stringFormat)
        End Select
    End Function
    ''' <summary>
    ''' Formats the time span to a textual representation. [Please specify number format.]
    ''' </summary>
    ''' <remarks>It is recommended to use the same decimal and thousands separators as the resulting number 
    ''' will be parsable in any other programming languages.</remarks>
    Public Overloads Function ToString(ByVal delayFormat As PrefixFormat) As String
        ' "G" is passed on to NumberToString, which formats with the current culture, so the
        ' decimal separator depends on the user's locale.
        Return ToString(delayFormat, "G")
    End Function
    ''' <summary>
    ''' ProcessDelayFormat is converted to this enum by numeric value, so the member order here must
    ''' stay in step with it.
    ''' </summary>
    Enum PrefixFormat
        Auto
        Seconds
        Milliseconds
        Microseconds
        Nanoseconds
        TimerTicks
    End Enum
End Class
''' <summary>
''' Represents a process delay for an AlreVia process.
''' </summary>
<System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)> _
<System.ComponentModel.Browsable(False)> _
Public Class ProcessDelay
    Inherits TimeSpan

    Private _TimerTicksPerSecond As Integer
    Private _TimerTicks As Integer

    ReadOnly Property TimerTicks() As Integer
        Get
            Return _TimerTicks
        End Get
    End Property
    Public ReadOnly Overloads Property TimeSpan() As System.TimeSpan
        Get
            Return MyBase.TimeSpan
        End Get
    End Property

    ''' <summary>
    ''' Only the tick count is stored here; the ticks-per-second value goes only to the base
    ''' constructor.
    ''' </summary>
    Friend Sub New(ByVal timerTicks As Integer, ByVal timerTicksPerSecond As Integer)
        MyBase.New(timerTicks, timerTicksPerSecond)
        _TimerTicks = timerTicks
    End Sub
    <Obsolete("Please use ToString(TimeSpan.Format) instead.")> _
    Public Overloads Function ToString(ByVal format As ProcessDelayFormat) As String
        ' The cast maps by number and is correct only while both enums list Auto through
        ' TimerTicks in the same order.
        Return MyBase.ToString(CType(format, TimeSpan.PrefixFormat))
    End Function
    ''' <summary>
    ''' Formats the delay to a textual representation.
    ''' </summary>
    ''' <param name="format">Format as specified in <see cref="TimeSpan.PrefixFormat"/> enumeration.</param>
    ''' <returns>Human readable form of the delay</returns>
    Public Overloads Function ToString(ByVal format As TimeSpan.PrefixFormat) As String
        Return MyBase.ToString(format)
    End Function

    ''' <summary>
    ''' Without arguments the unit is chosen automatically, as in "25 ns".
    ''' </summary>
    Public Overloads Overrides Function ToString() As String
        Return ToString(PrefixFormat.Auto)
    End Function


End Class
''' <summary>
''' Represents a timer tick length for an AlreVia-processor.
''' </summary>
<System.ComponentModel.EditorBrowsable(ComponentModel.EditorBrowsableState.Advanced)> _
<System.ComponentModel.Browsable(False)> _
Public Class ProcessorTickLength
    Inherits TimeSpan
    Friend Sub New(ByVal timerTicksPerSecond As Integer)
        ' This is a span of exactly one timer tick; 40,000,000 ticks per second gives 25 ns.
        MyBase.New(1, timerTicksPerSecond)
    End Sub
    Public Overloads Function ToString(ByVal format As TimeSpan.PrefixFormat) As String
        Return MyBase.ToString(format)
    End Function
    Public Overloads Overrides Function ToString() As String
        Return ToString(PrefixFormat.Auto)
    End Function

End Class

End Namespace
