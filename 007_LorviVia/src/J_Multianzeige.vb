' Implements a Windows Forms user control that shows one main number under a caption, with up to
' three smaller sub-values in a strip along the bottom and optional headings over them. Each value
' setter stores the number and at once rewrites its label, using the shared format string, or
' "---" while the matching validity flag is off. anpassen computes all label positions, sizes and
' fonts from the control height and panel width, then invalidates the panel so Panel_Paint draws
' the separator lines. farben_einstellen applies the active or inactive color pair to the main
' label and to the three sub-value labels. blnIsInitialized keeps anpassen idle until the
' constructor has finished InitializeComponent.
Option Strict On

#Region "Imports"

Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

#End Region

<ToolboxBitmap(GetType(J_Multianzeige), "J_Multianzeige.bmp")> _
Public Class J_Multianzeige

#Region " Belegung Eigenschaften"

    ''' <summary>
    ''' The main value and the three sub-values are kept here even while a validity flag hides them
    ''' behind "---", so they show again once the flag returns to True.
    ''' </summary>
    Private dblWert As Double = 0
    Private dblUwert1 As Double = 0
    Private dblUwert2 As Double = 0
    Private dblUwert3 As Double = 0
    ''' <summary>
    ''' Number of sub-value cells, capped at 3 by the AnzahlUnterAnzeigen setter; at 0 no sub-value
    ''' labels are visible and Panel_Paint draws no separators.
    ''' </summary>
    Private intAnzahlUnterAnzeigen As Integer
    Private blnUbeschriftung_aktiv As Boolean
    ''' <summary>
    ''' Groesse and Einheit start as Nothing, which the "&lt;&gt; """ tests in their setters treat
    ''' as an empty string, so the caption falls back to the Groesse text alone.
    ''' </summary>
    Private strGroesse As String
    Private strEinheit As String
    ''' <summary>
    ''' .NET custom numeric format shared by all four value labels; with "#0.00", 3.14159 shows as
    ''' "3.14" and 0.5 as "0.50".
    ''' </summary>
    Private strFormat As String = "#0.00"
    Private colHauptfarbe_wert_aktiv As Color = System.Drawing.Color.White
    Private colHauptfarbe_wert_inaktiv As Color = System.Drawing.Color.LightGray
    Private colHauptfarbe_back_aktiv As Color = System.Drawing.Color.Green
    Private colHauptfarbe_back_inaktiv As Color = System.Drawing.Color.DarkGreen
    Private colUnterfarbe_wert_aktiv As Color = System.Drawing.Color.LightGray
    Private colUnterfarbe_wert_inaktiv As Color = System.Drawing.Color.Gray
    Private colUnterfarbe_back_aktiv As Color = System.Drawing.Color.Green
    Private colUnterfarbe_back_inaktiv As Color = System.Drawing.Color.DarkGreen
    ''' <summary>
    ''' Only these two flags choose between the aktiv and inaktiv color fields; they never change
    ''' the displayed text.
    ''' </summary>
    Private blnAktiv As Boolean = True
    Private blnUnteraktiv As Boolean = True
    ''' <summary>
    ''' Set in the constructor after InitializeComponent; until then anpassen returns at once, so a
    ''' Panel resize raised while the controls are still being built cannot lay out labels that do
    ''' not exist yet.
    ''' </summary>
    Private blnIsInitialized As Boolean = False
    Private blnHauptIsGueltig As Boolean = True
    Private blnUnterIsGueltig As Boolean = True

#End Region

#Region " Windows-Formular-Designer-Generierter Code "

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows-Formular-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie lInitialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        blnIsInitialized = True
        ' The field defaults never pass through the property setters, so the labels get their
        ' first formatted text here.
        lblAnzeigeWert.Text = dblWert.ToString(strFormat)
        lblUwert1.Text = dblUwert1.ToString(strFormat)
        lblUwert2.Text = dblUwert2.ToString(strFormat)
        lblUwert3.Text = dblUwert3.ToString(strFormat)
        ' Runs after blnIsInitialized is True, so this first layout pass is not skipped by the
        ' guard in anpassen.
        anpassen()

    End Sub

#End Region

#Region "J_Multianzeige Eigenschaften"
    ''' <summary>
    ''' Every color setter reapplies all colors at once, so changing an inaktiv color while the
    ''' display is active is stored but shows no change until HauptAktiv or UnterAktiv is switched.
    ''' </summary>
    <Category("Jaeger"), _
        Description("Farbe der Schrift der Hauptanzeige, wenn diese aktiv ist.")> _
    Public Property HauptfarbeWertAktiv() As Color
        Get
            Return colHauptfarbe_wert_aktiv
        End Get
        Set(ByVal Value As Color)
            colHauptfarbe_wert_aktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Farbe der Schrift der Hauptanzeige, wenn diese inaktiv ist.")> _
    Public Property HauptfarbeWertInaktiv() As Color
        Get
            Return colHauptfarbe_wert_inaktiv
        End Get
        Set(ByVal Value As Color)
            colHauptfarbe_wert_inaktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Farbe des Hintergrunds der Hauptanzeige, wenn diese aktiv ist.")> _
   Public Property HauptfarbeBackAktiv() As Color
        Get
            Return colHauptfarbe_back_aktiv
        End Get
        Set(ByVal Value As Color)
            colHauptfarbe_back_aktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Farbe des Hintergrunds der Hauptanzeige, wenn diese inaktiv ist.")> _
Public Property HauptfarbeBackInaktiv() As Color
        Get
            Return colHauptfarbe_back_inaktiv
        End Get
        Set(ByVal Value As Color)
            colHauptfarbe_back_inaktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Farbe der Schrift der Unteranzeige, wenn diese aktiv ist.")> _
    Public Property UnterfarbeWertAktiv() As Color
        Get
            Return colUnterfarbe_wert_aktiv
        End Get
        Set(ByVal Value As Color)
            colUnterfarbe_wert_aktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Farbe der Schrift der Unteranzeige, wenn diese inaktiv ist.")> _
     Public Property UnterfarbeWertInaktiv() As Color
        Get
            Return colUnterfarbe_wert_inaktiv
        End Get
        Set(ByVal Value As Color)
            colUnterfarbe_wert_inaktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
       Description("Farbe des Hintergrunds der Unteranzeige, wenn diese aktiv ist.")> _
Public Property UnterfarbeBackAktiv() As Color
        Get
            Return colUnterfarbe_back_aktiv
        End Get
        Set(ByVal Value As Color)
            colUnterfarbe_back_aktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Farbe des Hintergrunds der Unteranzeige, wenn diese inaktiv ist.")> _
    Public Property UnterfarbeBackInaktiv() As Color
        Get
            Return colUnterfarbe_back_inaktiv
        End Get
        Set(ByVal Value As Color)
            colUnterfarbe_back_inaktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Setzt die Unterwerte gültig oder ungültig. Wenn der Wert ungültig ist erscheint in der Anzeige ""---""."), _
        DefaultValue(True)> _
    Public Property UnterIsGueltig() As Boolean
        Get
            Return blnUnterIsGueltig
        End Get
        Set(ByVal Value As Boolean)
            ' One flag covers all three sub-values together; when set back to True the labels show
            ' the stored numbers in the current format.
            blnUnterIsGueltig = Value
            If blnUnterIsGueltig = True Then
                lblUwert1.Text = dblUwert1.ToString(strFormat)
                lblUwert2.Text = dblUwert2.ToString(strFormat)
                lblUwert3.Text = dblUwert3.ToString(strFormat)
            Else
                lblUwert1.Text = "---"
                lblUwert2.Text = "---"
                lblUwert3.Text = "---"
            End If
        End Set
    End Property
    <Category("Jaeger"), _
Description("Setzt den Hauptwert gültig oder ungültig. Wenn der Wert ungültig ist erscheint in der Anzeige ""---""."), _
DefaultValue(True)> _
   Public Property HauptIsGueltig() As Boolean
        Get
            Return blnHauptIsGueltig
        End Get
        Set(ByVal Value As Boolean)
            ' Only the label text changes; dblWert is kept, so the real number comes back when the
            ' flag is set to True again.
            blnHauptIsGueltig = Value
            If blnHauptIsGueltig = True Then
                lblAnzeigeWert.Text = dblWert.ToString(strFormat)
            Else
                lblAnzeigeWert.Text = "---"
            End If
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Setzt den Zustand der Hauptanzeige. Diese Einstellung ist die Grundlage für die Farben von Schrift und Hintergrund."), _
        DefaultValue(True)> _
    Public Property HauptAktiv() As Boolean
        Get
            Return blnAktiv
        End Get
        Set(ByVal Value As Boolean)
            ' Swaps the main label between the aktiv and inaktiv color pairs at once.
            blnAktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Setzt den Zustand der Unteranzeige. Diese Einstellung ist die Grundlage für die Farben von Schrift und Hintergrund."), _
        DefaultValue(True)> _
    Public Property UnterAktiv() As Boolean
        Get
            Return blnUnteraktiv
        End Get
        Set(ByVal Value As Boolean)
            blnUnteraktiv = Value
            farben_einstellen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Anzahl der angezeigten Unteranzeigen."), _
        DefaultValue(0)> _
    Public Property AnzahlUnterAnzeigen() As Integer
        Get
            Return intAnzahlUnterAnzeigen
        End Get
        Set(ByVal Value As Integer)
            ' Only the upper bound is clamped, so 5 becomes 3; the new count then drives label
            ' visibility and cell widths through anpassen.
            If Value > 3 Then Value = 3
            intAnzahlUnterAnzeigen = Value
            anpassen()
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Schaltet die Überschriften der Unteranzeigen an oder aus."), _
        DefaultValue(False)> _
    Public Property UnterBeschriftungAktiv() As Boolean
        Get
            Return blnUbeschriftung_aktiv
        End Get
        Set(ByVal Value As Boolean)
            ' Headings are shown only when this flag is on and the cell itself is counted, so
            ' UnterBeschriftung3 stays hidden with fewer than three cells.
            blnUbeschriftung_aktiv = Value
            anpassen()
        End Set
    End Property

    <Category("Jaeger"), _
        Description("Wert, der in der Hauptanzeige angezeigt wird."), _
        DefaultValue(0.0)> _
    Public Property Wert() As Double
        Get
            Return dblWert
        End Get
        Set(ByVal Value As Double)
            ' The number is stored even while the main value is marked invalid, so a later
            ' HauptIsGueltig = True can display it.
            dblWert = Value
            If blnHauptIsGueltig = True Then
                lblAnzeigeWert.Text = dblWert.ToString(strFormat)
            Else
                lblAnzeigeWert.Text = "---"
            End If
        End Set
    End Property
    <Category("Jaeger"), _
       Description("Wert, der in der ersten Unteranzeige angezeigt wird."), _
       DefaultValue(0.0)> _
    Public Property UnterWert1() As Double
        Get
            Return dblUwert1
        End Get
        Set(ByVal Value As Double)
            ' Like Wert, the number is kept while UnterIsGueltig is False and only the label shows
            ' "---".
            dblUwert1 = Value
            If blnUnterIsGueltig = True Then
                lblUwert1.Text = dblUwert1.ToString(strFormat)
            Else
                lblUwert1.Text = "---"
            End If
        End Set
    End Property
    <Category("Jaeger"), _
       Description("Wert, der in der zweiten Unteranzeige angezeigt wird."), _
       DefaultValue(0.0)> _
    Public Property UnterWert2() As Double
        Get
            Return dblUwert2
        End Get
        Set(ByVal Value As Double)
            dblUwert2 = Value
            If blnUnterIsGueltig = True Then
                lblUwert2.Text = dblUwert2.ToString(strFormat)
            Else
                lblUwert2.Text = "---"
            End If
        End Set
    End Property
    <Category("Jaeger"), _
       Description("Wert, der in der dritten Unteranzeige angezeigt wird."), _
       DefaultValue(0.0)> _
    Public Property UnterWert3() As Double
        Get
            Return dblUwert3
        End Get
        Set(ByVal Value As Double)
            dblUwert3 = Value
            If blnUnterIsGueltig = True Then
                lblUwert3.Text = dblUwert3.ToString(strFormat)
            Else
                lblUwert3.Text = "---"
            End If
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Beschriftung der ersten Unteranzeige. Die Beschriftung muss aktiviert sein, um sichtbar zu sein."), _
        DefaultValue("")> _
    Public Property UnterBeschriftung1() As String
        Get
            ' The heading texts have no backing field; the getters and setters read and write the
            ' label Text directly.
            Return lblUbeschriftung1.Text
        End Get
        Set(ByVal Value As String)
            lblUbeschriftung1.Text = Value
        End Set
    End Property
    <Category("Jaeger"), _
       Description("Beschriftung der zweiten Unteranzeige. Die Beschriftung muss aktiviert sein, um sichtbar zu sein."), _
       DefaultValue("")> _
    Public Property UnterBeschriftung2() As String
        Get
            Return lblUbeschriftung2.Text
        End Get
        Set(ByVal Value As String)
            lblUbeschriftung2.Text = Value
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Beschriftung der dritten Unteranzeige. Die Beschriftung muss aktiviert sein, um sichtbar zu sein."), _
        DefaultValue("")> _
    Public Property UnterBeschriftung3() As String
        Get
            Return lblUbeschriftung3.Text
        End Get
        Set(ByVal Value As String)
            lblUbeschriftung3.Text = Value
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Legt das Format fest, in dem der Zahlenwert angezeigt werden soll."), _
        DefaultValue("#0.00")> _
    Public Property Format() As String
        Get
            Return strFormat
        End Get
        Set(ByVal Value As String)
            ' The labels are rewritten from the stored values, except those marked invalid
            ' through HauptIsGueltig or UnterIsGueltig, which keep showing "---".
            strFormat = Value
            If blnHauptIsGueltig = True Then lblAnzeigeWert.Text = dblWert.ToString(strFormat)
            If blnUnterIsGueltig = True Then
                lblUwert1.Text = dblUwert1.ToString(strFormat)
                lblUwert2.Text = dblUwert2.ToString(strFormat)
                lblUwert3.Text = dblUwert3.ToString(strFormat)
            End If
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Groesse, die in der Anzeige dargestellt wird."), _
        DefaultValue("")> _
    Public Property Groesse() As String
        Get
            Return strGroesse
        End Get
        Set(ByVal Value As String)
            strGroesse = Value
            ' The caption combines both strings, so Groesse "Druck" with Einheit "bar" shows
            ' "Druck [bar]", and an empty unit shows just "Druck".
            If strEinheit <> "" Then
                lblBeschriftung.Text = strGroesse & " [" & strEinheit & "]"
            Else
                lblBeschriftung.Text = strGroesse
            End If
        End Set
    End Property
    <Category("Jaeger"), _
        Description("Einheit der Groesse, die in der Anzeige dargestellt wird."), _
        DefaultValue("")> _
    Public Property Einheit() As String
        Get
            Return strEinheit
        End Get
        Set(ByVal Value As String)
            strEinheit = Value
            ' Mirrors the Groesse setter, so the caption is correct whichever of the two
            ' properties is set last.
            If strEinheit <> "" Then
                lblBeschriftung.Text = strGroesse & " [" & strEinheit & "]"
            Else
                lblBeschriftung.Text = strGroesse
            End If
        End Set
    End Property

#End Region

#Region "Private Eigenschaften"

    ''' <summary>
    ''' Draws a 3 px black line at 70% of the panel height and one vertical separator between each
    ''' pair of cells; for a 300 x 100 panel with 3 cells the line is at y 70, each cell is (300 -
    ''' 9) / 3 = 97 wide and the separators fall at x 97 and 197.
    ''' </summary>
    Private Sub Panel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel.Paint

        Dim intWidth_uPanel As Integer
        Dim intHeigth_uPanel As Integer
        Dim i As Integer
        Dim newPen As New Pen(System.Drawing.Color.Black, 3)

        ' Colors are reapplied on every paint as well as in the property setters.
        farben_einstellen()


        intHeigth_uPanel = CInt(Panel.Height * 0.7)
        If intAnzahlUnterAnzeigen > 0 Then
            ' Each cell loses 3 px per counted cell for the separator gaps before the width is
            ' split; CInt rounds halves to the nearest even integer.
            intWidth_uPanel = CInt((Panel.Width - intAnzahlUnterAnzeigen * 3) / intAnzahlUnterAnzeigen)

            e.Graphics.DrawLine(newPen, 0, intHeigth_uPanel, Panel.Width, intHeigth_uPanel)
            ' The loop runs count - 1 times, so a single cell gets the horizontal line but no
            ' vertical separator.
            For i = 1 To intAnzahlUnterAnzeigen - 1
                e.Graphics.DrawLine(newPen, i * intWidth_uPanel + (i - 1) * 3, intHeigth_uPanel, i * intWidth_uPanel + (i - 1) * 3, Panel.Height)
            Next
        End If
        ' The pen is created on each paint and released here so repeated repaints do not pile up
        ' GDI handles.
        newPen.Dispose()

    End Sub

    ''' <summary>
    ''' Any change of panel size triggers a full relayout, which ends by invalidating the panel for
    ''' a repaint.
    ''' </summary>
    Private Sub Panel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel.Resize
        anpassen()
    End Sub

    ''' <summary>
    ''' Positions every label from the control height and panel width; for a control 100 high with a
    ''' 300 wide panel and 3 cells, the sub-value row starts at 73, cells are 97 wide and sit at
    ''' left 0, 100 and 200.
    ''' </summary>
    Private Sub anpassen()

        Dim intWidth_uPanel As Integer
        Dim intHeigth_uPanel As Integer
        Dim fontheigth As Single

        If Not blnIsInitialized Then Exit Sub

        If intAnzahlUnterAnzeigen > 0 Then
            ' With no cells the width stays 0; those labels are hidden further down, so their
            ' negative width has no visible effect.
            intWidth_uPanel = CInt((Panel.Width - intAnzahlUnterAnzeigen * 3) / intAnzahlUnterAnzeigen)
        End If
        ' The strip starts 3 px below the 70% mark, just beneath the horizontal line that
        ' Panel_Paint draws.
        intHeigth_uPanel = CInt(Me.Height * 0.7) + 3


        lblUwert1.Top = intHeigth_uPanel - 1
        lblUwert2.Top = intHeigth_uPanel - 1
        lblUwert3.Top = intHeigth_uPanel - 1
        lblUwert1.Width = intWidth_uPanel - 1
        lblUwert2.Width = intWidth_uPanel - 1
        lblUwert3.Width = intWidth_uPanel - 1
        lblUwert1.Left = 0
        lblUwert2.Left = intWidth_uPanel + 3
        lblUwert3.Left = 2 * intWidth_uPanel + 6
        ' The sub-value labels fill the rest of the height; at height 100 that is 100 - 73 = 27
        ' px, giving a 27 * 0.35 = 9.45 pt font.
        lblUwert1.Height = Me.Height - intHeigth_uPanel
        lblUwert2.Height = Me.Height - intHeigth_uPanel
        lblUwert3.Height = Me.Height - intHeigth_uPanel
        ' A label that a low control squeezes to 0 px is sized as 1 px here and below, because
        ' a font needs a size above 0.
        fontheigth = CSng(Math.Max(lblUwert1.Height, 1) * 0.35)
        ' New Font objects are created on every layout pass, so font size always follows the
        ' current label height.
        lblUwert1.Font = New  _
            Font("Arial", fontheigth, System.Drawing.FontStyle.Bold)
        lblUwert2.Font = New  _
        Font("Arial", fontheigth, System.Drawing.FontStyle.Bold)
        lblUwert3.Font = New  _
        Font("Arial", fontheigth, System.Drawing.FontStyle.Bold)

        ' The count decides visibility cell by cell: 2 shows lblUwert1 and lblUwert2 and hides
        ' lblUwert3.
        If intAnzahlUnterAnzeigen > 0 Then
            lblUwert1.Visible = True
        Else
            lblUwert1.Visible = False
        End If
        If intAnzahlUnterAnzeigen > 1 Then
            lblUwert2.Visible = True
        Else
            lblUwert2.Visible = False
        End If
        If intAnzahlUnterAnzeigen > 2 Then
            lblUwert3.Visible = True
        Else
            lblUwert3.Visible = False
        End If


        ' Headings share the cell top and left of the sub-value labels, so they sit over the upper
        ' part of the same cell.
        lblUbeschriftung1.Top = intHeigth_uPanel - 1
        lblUbeschriftung2.Top = intHeigth_uPanel - 1
        lblUbeschriftung3.Top = intHeigth_uPanel - 1
        lblUbeschriftung1.Width = intWidth_uPanel - 1
        lblUbeschriftung2.Width = intWidth_uPanel - 1
        lblUbeschriftung3.Width = intWidth_uPanel - 1
        lblUbeschriftung1.Left = 0
        lblUbeschriftung2.Left = intWidth_uPanel + 3
        lblUbeschriftung3.Left = 2 * intWidth_uPanel + 6
        ' Headings take half the strip minus 5 px; with a 100 px panel, (100 - 73) / 2 = 13.5
        ' rounds to 14, minus 5 gives 9 px and a 6.3 pt font.
        lblUbeschriftung1.Height = CInt((Panel.Height - intHeigth_uPanel) / 2) - 5
        lblUbeschriftung2.Height = CInt((Panel.Height - intHeigth_uPanel) / 2) - 5
        lblUbeschriftung3.Height = CInt((Panel.Height - intHeigth_uPanel) / 2) - 5
        fontheigth = CSng(Math.Max(lblUbeschriftung1.Height, 1) * 0.7)
        lblUbeschriftung1.Font = New _
            Font("Arial", fontheigth, System.Drawing.FontStyle.Bold)
        lblUbeschriftung2.Font = New _
            Font("Arial", fontheigth, System.Drawing.FontStyle.Bold)
        lblUbeschriftung3.Font = New _
            Font("Arial", fontheigth, System.Drawing.FontStyle.Bold)


        ' Switching headings off hides all three, whatever the count.
        If blnUbeschriftung_aktiv Then
            If intAnzahlUnterAnzeigen > 0 Then
                lblUbeschriftung1.Visible = True
            Else
                lblUbeschriftung1.Visible = False
            End If
            If intAnzahlUnterAnzeigen > 1 Then
                lblUbeschriftung2.Visible = True
            Else
                lblUbeschriftung2.Visible = False
            End If
            If intAnzahlUnterAnzeigen > 2 Then
                lblUbeschriftung3.Visible = True
            Else
                lblUbeschriftung3.Visible = False
            End If
        Else
            lblUbeschriftung1.Visible = False
            lblUbeschriftung2.Visible = False
            lblUbeschriftung3.Visible = False
        End If


        lblBeschriftung.Width = Me.Width
        lblBeschriftung.Top = 0
        ' The caption takes the top fifth of the control; at height 100 it is 20 px high with a 10
        ' pt font.
        lblBeschriftung.Height = CInt(1 * Me.Height / 5)
        fontheigth = CSng(Math.Max(lblBeschriftung.Height, 1) * 0.5)
        lblBeschriftung.Font = New  _
            Font("Arial", fontheigth, System.Drawing.FontStyle.Bold)

        lblAnzeigeWert.Width = Me.Width - 3
        lblAnzeigeWert.Left = 0
        ' The main value sits right under the caption and stops 5 px above the strip; at height
        ' 100 it is 73 - 20 - 5 = 48 px high with a 24 pt font.
        lblAnzeigeWert.Top = lblBeschriftung.Height
        lblAnzeigeWert.Height = intHeigth_uPanel - lblBeschriftung.Height - 5
        fontheigth = CSng(Math.Max(lblAnzeigeWert.Height, 1) * 0.5)
        lblAnzeigeWert.Font = New  _
        Font("Arial", fontheigth, System.Drawing.FontStyle.Bold)

        ' Forces Panel_Paint to redraw the separator lines for the new sizes.
        Panel.Invalidate()

    End Sub

    ''' <summary>
    ''' Main and sub colors are chosen independently; the sub colors go to all three value labels
    ''' even when some are hidden, while headings and caption keep their own colors.
    ''' </summary>
    Private Sub farben_einstellen()
        If blnAktiv = True Then
            lblAnzeigeWert.ForeColor = colHauptfarbe_wert_aktiv
            lblAnzeigeWert.BackColor = colHauptfarbe_back_aktiv
        Else
            lblAnzeigeWert.ForeColor = colHauptfarbe_wert_inaktiv
            lblAnzeigeWert.BackColor = colHauptfarbe_back_inaktiv
        End If

        If blnUnteraktiv Then
            lblUwert1.ForeColor = colUnterfarbe_wert_aktiv
            lblUwert1.BackColor = colUnterfarbe_back_aktiv
            lblUwert2.ForeColor = colUnterfarbe_wert_aktiv
            lblUwert2.BackColor = colUnterfarbe_back_aktiv
            lblUwert3.ForeColor = colUnterfarbe_wert_aktiv
            lblUwert3.BackColor = colUnterfarbe_back_aktiv
        Else
            lblUwert1.ForeColor = colUnterfarbe_wert_inaktiv
            lblUwert1.BackColor = colUnterfarbe_back_inaktiv
            lblUwert2.ForeColor = colUnterfarbe_wert_inaktiv
            lblUwert2.BackColor = colUnterfarbe_back_inaktiv
            lblUwert3.ForeColor = colUnterfarbe_wert_inaktiv
            lblUwert3.BackColor = colUnterfarbe_back_inaktiv
        End If
    End Sub


    ''' <summary>
    ''' A tooltip shows only over the control it is registered on, so the same text is set on the
    ''' control, the panel and every label to cover the whole surface.
    ''' </summary>
    Public Sub SetToolTip(ByVal Tip As String)
        ToolTip_intern.SetToolTip(Me, Tip)
        ToolTip_intern.SetToolTip(Panel, Tip)
        ToolTip_intern.SetToolTip(lblAnzeigeWert, Tip)
        ToolTip_intern.SetToolTip(lblBeschriftung, Tip)
        ToolTip_intern.SetToolTip(lblUbeschriftung1, Tip)
        ToolTip_intern.SetToolTip(lblUbeschriftung2, Tip)
        ToolTip_intern.SetToolTip(lblUbeschriftung3, Tip)
        ToolTip_intern.SetToolTip(lblUwert1, Tip)
        ToolTip_intern.SetToolTip(lblUwert2, Tip)
        ToolTip_intern.SetToolTip(lblUwert3, Tip)
    End Sub


#End Region

End Class
