' Holds settings for an about dialog (language, beta flag, link, version history lines and how
' many version parts to show) and, on ShowDialog, builds the nested J_AboutBox form to display
' them. The nested form gets most settings through Execute, but it reads the language labels and
' the beta flag directly from the outer class's Shared fields. Execute sizes the form according to
' whether there is version history, then shows it modally. The Load handler then reads assembly
' attributes of the caller's main form into a list box. Each list entry is "label : #value", and
' the owner-draw handler splits it at "#" into two columns.
#Region "Imports"

Imports System.ComponentModel

#End Region

<Drawing.ToolboxBitmap(GetType(J_InfoBox), "J_InfoBox.bmp")> _
Partial Public Class J_InfoBox
    Inherits System.ComponentModel.Component

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Properties  "

#Region "Sprache"

    ''' <summary>
    ''' These labels are Shared, while the language flag is per instance, so setting Englisch on any
    ''' instance changes the text for every J_InfoBox. J_AboutBox_Load reads them, so Englisch must
    ''' be set before ShowDialog.
    ''' </summary>
    Private Shared strFirma As String = "Firma"
    Private Shared strProduktname As String = "Produktname"
    Private Shared strMarke As String = "Marke"
    Private Shared strInfoUeber As String = "Info über "
    Private Shared strgrbVersionsverwaltung As String = "Versionsverwaltung"
    Private blnSpracheIsEnglisch As Boolean = False

    <Category("Jaeger"), DefaultValue(False), Description("Setzt die Sprache der Form auf Englisch. Sonst Deutsch.")> _
    Public Property Englisch() As Boolean
        Get
            Return blnSpracheIsEnglisch
        End Get
        Set(ByVal Value As Boolean)
            blnSpracheIsEnglisch = Value
            ' Both branches assign all five labels, so switching back to False restores the German
            ' text rather than leaving a mix.
            If blnSpracheIsEnglisch = True Then
                strFirma = "Company"
                strProduktname = "Product name"
                strMarke = "Trademark"
                strInfoUeber = "Infomation about "
                strgrbVersionsverwaltung = "Version managenment"
            Else
                strFirma = "Firma"
                strProduktname = "Produktname"
                strMarke = "Marke"
                strInfoUeber = "Info über "
                strgrbVersionsverwaltung = "Versionsverwaltung"
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Shared so the nested form's Load handler can read it directly; it is not passed through
    ''' Execute.
    ''' </summary>
    Private Shared blnVersionIsBeta As Boolean = False

    <Category("Jaeger"), DefaultValue(False), Description("Erweitert die Versionsnummer um den Zusatz Beta.")> _
    Public Property Beta() As Boolean
        Get
            Return blnVersionIsBeta
        End Get
        Set(ByVal Value As Boolean)
            blnVersionIsBeta = Value
        End Set
    End Property

    Private strLink As String = "www.firma.example"
    <Category("Jaeger"), DefaultValue("www.firma.example"), Description("Einstellung für den Link, der in der Infobox angezeigt wird.")> _
    Public Property Link() As String
        Get
            Return strLink
        End Get
        Set(ByVal Value As String)
            strLink = Value
        End Set
    End Property

    ''' <summary>
    ''' Lines for the version history text box; Nothing or an empty array makes Execute hide that
    ''' group box and shrink the form.
    ''' </summary>
    Private strVersionsverwaltung() As String
    <Category("Jaeger"), DefaultValue(""), Description("Text über die Änderungen in den verschiedenen Versionen.")> _
    Public Property Versionsverwaltung() As String()
        Get
            Return strVersionsverwaltung
        End Get
        Set(ByVal Value As String())
            strVersionsverwaltung = Value
        End Set
    End Property

    Private intVersionsstellen As Integer = 3
    <Category("Jaeger"), DefaultValue(3), Description("Anzahl der Stellen mit der die Versionsnummer angezeigt wird.")> _
    Public Property Versionsstellen() As Integer
        Get
            Return intVersionsstellen
        End Get
        Set(ByVal Value As Integer)
            ' Values outside 1 to 4 are ignored without error, so setting 0 or 5 keeps the
            ' previous value, 3 by default.
            If Value >= 1 And Value <= 4 Then
                intVersionsstellen = Value
            End If
        End Set
    End Property

#End Region

    Private strErweiterung As String = ""

    ''' <summary>
    ''' FMain is used only so Load can find the main form's assembly. Execute blocks until the modal
    ''' form closes, and the form is then disposed. The result is OK however the dialog was closed.
    ''' </summary>
    Public Function ShowDialog(ByRef FMain As Form) As DialogResult
        ' Initialisierung des Dialoges.
        Dim infoBox As New J_AboutBox
        infoBox.Execute(FMain, strVersionsverwaltung, intVersionsstellen, strLink, strErweiterung)
        infoBox.Dispose()

        Return Windows.Forms.DialogResult.OK
    End Function

    Partial Private Class J_AboutBox
        Inherits J_Form

        ''' <summary>
        ''' The nested form's own copy of the part count, set by Execute before the form loads.
        ''' </summary>
        Private intVersionsstellen As Integer = 3

        Public Sub New()
            MyBase.New()

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()
        End Sub

        Private FMain As Form

#Region "Execute"

        ''' <summary>
        ''' FMain and the part count must be stored before ShowDialog at the end, because the Load
        ''' event fires inside ShowDialog and reads both.
        ''' </summary>
        Public Sub Execute(ByRef MainForm As Form, ByRef Versionsverwaltung() As String, ByVal Versionsstellen As Integer, ByVal Link As String, ByVal Erweiterung As String)
            Dim blnGefuellt As Boolean = True

            FMain = MainForm
            intVersionsstellen = Versionsstellen

            If Versionsverwaltung IsNot Nothing Then Me.rtbVersionsverwaltung.Lines = Versionsverwaltung

            ' Nothing and a zero-length array both count as no history.
            If Versionsverwaltung Is Nothing Then
                blnGefuellt = False
            ElseIf Versionsverwaltung.GetLength(0) = 0 Then
                blnGefuellt = False
            End If

            If blnGefuellt Then
                grbVersionsverwaltung.Visible = True
                ' 440 leaves room for the visible history group box, and 222 collapses the form to
                ' the info area only.
                Me.Height = 440
            Else
                grbVersionsverwaltung.Visible = False
                Me.Height = 222
            End If

            lblLink.Text = Link

            ' Anzeige des Dialoges.

            Me.StartPosition = FormStartPosition.CenterParent
            Me.ShowDialog()
        End Sub

#End Region

        Private Sub J_AboutBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

            ' Provisional caption, replaced once the assembly title has been read.
            Text = strInfoUeber & " " & Application.ProductName
            grbVersionsverwaltung.Text = strgrbVersionsverwaltung

            Me.pcbIcon.Image = Me.Icon.ToBitmap

            Me.lblTitle.Text = Application.ProductName

            Dim moTypeForm As Type

            Try
                ' The runtime type of the main form leads to the application's own assembly, not
                ' this library's, so its attributes are the ones listed. Any exception in this
                ' block goes to Fehler_ausgeben, and the remaining entries are not added.
                moTypeForm = FMain.GetType

                LBInfo.Items.Clear()

                'Alle Informationen über die Desktop Anwedung abfragen
                Dim d As System.Type = moTypeForm

                Dim daTitleAttribute() As Object = _
                    d.Assembly.GetCustomAttributes _
                        (GetType(System.Reflection.AssemblyTitleAttribute), False)
                ' Only the first title attribute is used, and a blank title falls back to the
                ' product name.
                If daTitleAttribute.Length > 0 Then Me.lblTitle.Text = CType(daTitleAttribute(0), _
                    System.Reflection.AssemblyTitleAttribute).Title

                If Trim(Me.lblTitle.Text) = "" Then
                    Me.lblTitle.Text = Application.ProductName
                End If

                Text = strInfoUeber & " " & lblTitle.Text
                'Product information

                Dim daDescriptionAttribute() As Object = _
                    d.Assembly.GetCustomAttributes _
                        (GetType(System.Reflection.AssemblyDescriptionAttribute), False)
                If daDescriptionAttribute.Length > 0 Then Me.lblDescription.Text = CType(daDescriptionAttribute(0), _
                    System.Reflection.AssemblyDescriptionAttribute).Description

                Dim intStelle As Integer
                Dim strTempVersion As String
                If intVersionsstellen < 4 Then
                    Try
                        Dim strarrVersionsnummer() As String = Application.ProductVersion.Split("."c)

                        ' The "#" marks where DrawItem splits the label from the value.
                        strTempVersion = "Version : " & "#"

                        For intStelle = 1 To intVersionsstellen
                            strTempVersion &= strarrVersionsnummer(intStelle - 1)
                            If intStelle < intVersionsstellen Then strTempVersion &= "."
                        Next

                        If blnVersionIsBeta Then strTempVersion &= " Beta"

                        LBInfo.Items.Add(strTempVersion)
                    Catch ex As Exception

                    End Try
                Else
                    ' With 4 parts, ProductVersion is shown exactly as it is.
                    If blnVersionIsBeta Then
                        LBInfo.Items.Add("Version : " & "#" & Application.ProductVersion & " Beta")
                    Else
                        LBInfo.Items.Add("Version : " & "#" & Application.ProductVersion)
                    End If
                End If

                Dim daCopyrightAttribute() As Object = d.Assembly.GetCustomAttributes _
                    (GetType(System.Reflection.AssemblyCopyrightAttribute), False)
                Dim strCopyright As String = ""
                If daCopyrightAttribute.Length > 0 Then strCopyright = CType(daCopyrightAttribute(0), _
                    System.Reflection.AssemblyCopyrightAttribute).Copyright
                If Not Trim(strCopyright) = "" Then
                    LBInfo.Items.Add("Copyright : " & "#" & strCopyright)
                End If

                If Not Trim(Application.CompanyName) = "" Then
                    LBInfo.Items.Add(strFirma & " : " & "#" & Application.CompanyName)
                End If
                If Not Trim(Application.ProductName) = "" Then
                    LBInfo.Items.Add(strProduktname & " : " & "#" & Application.ProductName)
                End If

                Dim daTrademarkAttribute() As Object = d.Assembly.GetCustomAttributes _
                    (GetType(System.Reflection.AssemblyTrademarkAttribute), False)
                Dim strTrademark As String = ""
                If daTrademarkAttribute.Length > 0 Then strTrademark = CType(daTrademarkAttribute(0), _
                    System.Reflection.AssemblyTrademarkAttribute).Trademark
                strTrademark = strTrademark.ToString
                If Not Trim(strTrademark) = "" Then
                    LBInfo.Items.Add(strMarke & " : " & "#" & strTrademark)
                End If
            Catch ex As Exception
                GlobaleFunktionen.Fehler_ausgeben(ex)
            End Try

        End Sub

        Private Sub LBInfo_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles LBInfo.DrawItem
            Dim strTextZeile As String
            Dim strTextSplit() As String

            ' Split with a count of 2 cuts only at the first "#", so a value that contains "#"
            ' stays whole. An item without "#" returns before anything is painted.
            strTextZeile = CStr(LBInfo.Items.Item(e.Index))
            strTextSplit = strTextZeile.Split("#".ToCharArray, 2)

            If strTextSplit.GetLength(0) = 1 Then
                Return
            End If

            ' Using disposes both brushes after drawing. The row is cleared to the list's back
            ' colour, then the label is drawn at the left edge and the value 80 pixels to the
            ' right, both 2 pixels down.
            Using hintergrund As New SolidBrush(LBInfo.BackColor), schrift As New SolidBrush(Me.ForeColor)
                e.Graphics.FillRectangle(hintergrund, _
                    e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)

                e.Graphics.DrawString(strTextSplit(0), Me.Font, _
                    schrift, e.Bounds.Left + 0, e.Bounds.Top + 2)
                e.Graphics.DrawString(strTextSplit(1), Me.Font, _
                    schrift, e.Bounds.Left + 80, e.Bounds.Top + 2)
            End Using

        End Sub

        Private Sub lblLink_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblLink.LinkClicked
            ' A blank link does nothing; otherwise the label text is handed to Process.Start,
            ' which opens it with whatever the system associates with it.
            If Not Trim(Me.lblLink.Text) = "" Then
                System.Diagnostics.Process.Start(Me.lblLink.Text)
            End If
        End Sub

    End Class

End Class
