' Shows one calibration row as a control, with an optional number label, text boxes for a quantity
' and its unit, and numeric fields for gain, offset and an optional tare, and uses these fields to
' convert between raw digits from 0 to 65535 and scaled values. The conversion functions read the
' numeric fields on every call, so a value the user types takes effect at once. Whenever the
' bounds, Tarierung or Nummerierung change, Anordnen computes one shared field width and lays out
' the controls from left to right.
Partial Friend Class Kalibrierung

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie alle Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private intNummer As Integer
    Private blnNummerierung As Boolean = True
    Private blnTarierung As Boolean
    Private strGroesse, strEinheit As String
    Private intHeight, intWidth As Integer
    Private intAbstand As Integer = 4
    Private intAnzeigen, intBreite As Integer
    Private strFormat As String
    ''' <summary>
    ''' Half of the digit span 0..65535, so a digit's distance from intOffset divided by this lies
    ''' between about -1.0000153 and 0.9999847.
    ''' </summary>
    Private Const dblBereich As Double = 32767.5
    ''' <summary>
    ''' The digit that maps to zero before offset and tare are subtracted.
    ''' </summary>
    Private Const intOffset As Integer = 32768

    Protected Overrides Sub SetBoundsCore(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, _
                      ByVal boundsSpecified As System.Windows.Forms.BoundsSpecified)
        ' The text box may keep a height other than the one requested, so its height is read back
        ' and that height is used for every control in the row.
        J_TxtGroesse.Height = height
        intHeight = J_TxtGroesse.Height
        intWidth = width
        ' The layout uses the new width before the base call applies the bounds.
        Call Anordnen()
        MyBase.SetBoundsCore(x, y, width, height, boundsSpecified)
    End Sub
    ''' <summary>
    ''' Width of each field from the last Anordnen; it is 0 until the bounds are first set.
    ''' </summary>
    Public ReadOnly Property Breite() As Integer
        Get
            Return intBreite
        End Get
    End Property
    Public Property Einheit() As String
        Get
            Return strEinheit
        End Get
        Set(ByVal Value As String)
            strEinheit = Value
            J_TxtEinheit.Text = strEinheit
        End Set
    End Property
    Public Property Tara() As Double
        Get
            Return J_NmcTara.DoubleWert
        End Get
        Set(ByVal Wert As Double)
            J_NmcTara.DoubleWert = Wert
        End Set
    End Property
    Public Property Groesse() As String
        Get
            Return strGroesse
        End Get
        Set(ByVal Value As String)
            strGroesse = Value
            J_TxtGroesse.Text = strGroesse
        End Set
    End Property
    Public Property Nummer() As Integer
        Get
            Return intNummer
        End Get
        Set(ByVal Value As Integer)
            intNummer = Value
            J_LblNummer.Text = Value
        End Set
    End Property
    Public Property Tarierung() As Boolean
        Get
            Return blnTarierung
        End Get
        Set(ByVal Value As Boolean)
            blnTarierung = Value
            ' The tare is reset to 0 when it is turned off, so the conversions stop subtracting an
            ' old tare that is now hidden.
            If Not blnTarierung Then J_NmcTara.DoubleWert = 0.0#
            Call Anordnen()
        End Set
    End Property

    Public Property Verstaerkung() As Double
        Get
            Return J_NmcVerstaerkung.DoubleWert
        End Get
        Set(ByVal Value As Double)
            J_NmcVerstaerkung.DoubleWert = Value
        End Set
    End Property
    Public Property Offset() As Double
        Get
            Return J_NmcOffset.DoubleWert
        End Get
        Set(ByVal Value As Double)
            J_NmcOffset.DoubleWert = Value
        End Set
    End Property
    Public Property Nummerierung() As Boolean
        Get
            Return blnNummerierung
        End Get
        Set(ByVal Value As Boolean)
            blnNummerierung = Value
            Call Anordnen()
        End Set
    End Property
    Public Property Format() As String
        Get
            Return strFormat
        End Get
        Set(ByVal Wert As String)
            strFormat = Wert
            ' Only the three numeric fields take the format; the text boxes are not changed.
            J_NmcVerstaerkung.Format = Wert
            J_NmcOffset.Format = Wert
            J_NmcTara.Format = Wert
        End Set
    End Property
    Private Sub Groesse_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles J_TxtGroesse.TextChanged
        ' Keeps the field in step with typing; setting Groesse also raises this event, which
        ' stores the same text again.
        strGroesse = J_TxtGroesse.Text
    End Sub
    Private Sub einheit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles J_TxtEinheit.TextChanged
        strEinheit = J_TxtEinheit.Text
    End Sub
    Public Function DigitNachWert(ByVal Digit As Integer) As Double
        ' Centres the digit at 32768, scales it by 32767.5 and the gain, then subtracts offset and
        ' tare. With gain 10, offset 1 and tare 0, digit 49152 gives 16384 / 32767.5 * 10 - 1 ≈
        ' 4.00008.
        Return (Digit - intOffset) / dblBereich * J_NmcVerstaerkung.DoubleWert - J_NmcOffset.DoubleWert - J_NmcTara.DoubleWert
    End Function
    Public Function DigitNachWert(ByVal Digit As Double) As Double
        ' Same mapping for a digit given as a Double, so a fractional digit is not rounded.
        Return (Digit - intOffset) / dblBereich * J_NmcVerstaerkung.DoubleWert - J_NmcOffset.DoubleWert - J_NmcTara.DoubleWert
    End Function
    Public Function WertNachDigit(ByVal wert As Double) As Integer
        ' This is the inverse of DigitNachWert. CInt rounds halves to even. The result is first
        ' limited to +-65535, so that a gain of 0 or a value far outside the range reaches the
        ' clamp below instead of overflowing CInt (only 0 / 0, no number at all, still throws).
        Dim intWert As Integer = CInt(Math.Max(Math.Min((wert + J_NmcOffset.DoubleWert + J_NmcTara.DoubleWert) / J_NmcVerstaerkung.DoubleWert * dblBereich, &HFFFF), -&HFFFF)) + intOffset
        If intWert > &HFFFF Then intWert = &HFFFF
        If intWert < 0 Then intWert = 0
        Return intWert
    End Function
    Public Function WertNachDigit(ByVal wert As Integer) As Integer
        ' Same steps as the Double overload, with the Integer value widened first. With gain 10,
        ' offset 1 and tare 0, value 4 gives 5 / 10 * 32767.5 = 16383.75, which rounds to 16384,
        ' and adding 32768 gives 49152.
        Dim intWert As Integer = CInt(Math.Max(Math.Min((wert + J_NmcOffset.DoubleWert + J_NmcTara.DoubleWert) / J_NmcVerstaerkung.DoubleWert * dblBereich, &HFFFF), -&HFFFF)) + intOffset
        If intWert > &HFFFF Then intWert = &HFFFF
        If intWert < 0 Then intWert = 0
        Return intWert
    End Function
    Public Function AmplitudeNachDigit(ByVal wert As Double) As Integer
        ' Converts a span rather than a level, so there is no centre digit, offset, tare or clamp;
        ' the Double result is rounded to Integer on return. With gain 10, amplitude 5 gives
        ' 16383.75, which is returned as 16384.
        Return wert / J_NmcVerstaerkung.DoubleWert * dblBereich
    End Function
    Public Function AmplitudeNachDigit(ByVal wert As Integer) As Integer
        Return wert / J_NmcVerstaerkung.DoubleWert * dblBereich
    End Function
    Public Function DigitNachAmplitude(ByVal Digit As Integer) As Double
        ' Reverses AmplitudeNachDigit, also without centre, offset or tare; with gain 10, digit
        ' 16384 gives about 5.00008.
        Return Digit / dblBereich * J_NmcVerstaerkung.DoubleWert
    End Function
    Public Function DigitNachAmplitude(ByVal Digit As Double) As Double
        Return Digit / dblBereich * J_NmcVerstaerkung.DoubleWert
    End Function
    Private Sub Anordnen()
        ' Five fields share the width (quantity, unit, gain, offset and tare), or four when tare
        ' is off.
        intAnzeigen = 5
        If Not blnTarierung Then intAnzeigen -= 1
        intBreite = intWidth - 2 * intAbstand
        If blnNummerierung Then intBreite -= J_LblNummer.Width
        intBreite -= (intAnzeigen - 1) * intAbstand
        ' The division yields a Double that is rounded back into the Integer. With width 400, a
        ' label 30 wide and tare on: 400 - 8 - 30 - 16 = 346, and 346 / 5 = 69.2, which is stored
        ' as 69.
        intBreite /= intAnzeigen
        J_LblNummer.Height = intHeight
        J_TxtGroesse.Height = intHeight
        J_TxtEinheit.Height = intHeight
        J_NmcVerstaerkung.Height = intHeight
        J_NmcOffset.Height = intHeight
        J_NmcTara.Height = intHeight
        J_TxtGroesse.Width = intBreite
        J_TxtEinheit.Width = intBreite
        J_NmcVerstaerkung.Width = intBreite
        J_NmcOffset.Width = intBreite
        J_NmcTara.Width = intBreite
        If blnNummerierung Then
            J_LblNummer.Visible = True
            J_LblNummer.Left = intAbstand
            J_TxtGroesse.Left = J_LblNummer.Width + intAbstand
        Else
            J_LblNummer.Visible = False
            J_TxtGroesse.Left = intAbstand
        End If
        ' Each field starts one gap after the right edge of the one before it, so a change of
        ' width shifts every field to its right.
        J_TxtEinheit.Left = J_TxtGroesse.Left + J_TxtGroesse.Width + intAbstand
        J_NmcVerstaerkung.Left = J_TxtEinheit.Left + J_TxtEinheit.Width + intAbstand
        J_NmcOffset.Left = J_NmcVerstaerkung.Left + J_NmcVerstaerkung.Width + intAbstand
        If blnTarierung Then
            J_NmcTara.Visible = True
            J_NmcTara.Left = J_NmcOffset.Left + J_NmcOffset.Width + intAbstand
        Else
            ' A hidden tare field keeps its last Left; only its visibility changes.
            J_NmcTara.Visible = False
        End If
    End Sub
End Class
