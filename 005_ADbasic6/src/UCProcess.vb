''' <summary>
''' Shows one numbered process as a toolstrip row and reports user actions to the owner through
''' events that carry the process number. Start and Stop clicks raise StartPressed and StopPressed,
''' and a delay typed into the textbox is parsed and raised as SetProcessDelay on Enter or when the
''' box is validated. The owner calls Icons_Anzeigen to set the status icons and the lost-event
''' count. The Reset menu item greys that count until it changes. The control starts disabled, so
''' the owner must enable it.
''' </summary>
Public Class UCProcess
    Public Event SetProcessDelay(ByVal ProcessNo As Integer, ByVal value As Integer)
    Public Event StartPressed(ByVal ProcessNo As Integer)
    Public Event StopPressed(ByVal ProcessNo As Integer)

    Public Function ActiveLostEvents() As Boolean
        ' True only when the lost-event counter is nonzero and has not been greyed by a reset that
        ' still matches the current count.
        Return TSLEventLost.Visible And TSLEventLost.Enabled
    End Function
    Public Property ProzessNr() As Integer
        Get
            Return intProzessnr
        End Get
        Set(ByVal value As Integer)
            intProzessnr = value
            ' The label shows the number followed by a colon, for example 3 becomes "3:".
            ToolStripLabelNr.Text = value.ToString & ":"
        End Set
    End Property
    Private intProzessnr As Integer
    '''<summary>
    ''' Passt die Groessen bei Hochskalierungen an. Bei Hochauflösenden Displays sieht alles sonst kleiner aus.
    ''' </summary>
    Public Sub Groessen_an_DPIFaktor_anpassen()
        For Each TSI As ToolStripItem In ToolStrip1.Items
            ' This converts the items' current sizes, so a second call would convert values that
            ' were already converted.
            TSI.Width = Mit_DPIFaktor_umrechnen(TSI.Width)
            TSI.Height = Mit_DPIFaktor_umrechnen(TSI.Height)
        Next
    End Sub

    Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        Groessen_an_DPIFaktor_anpassen()
        ToolStrip1.Renderer = New ClassRendererProcessStrip
        Me.Enabled = False
    End Sub
    Private Sub tstbDelay_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstbDelay.Enter
        tstbDelay.BackColor = Color.Yellow
    End Sub

    Private Sub tstbDelay_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstbDelay.Leave
        tstbDelay.BackColor = SystemColors.Window
    End Sub

    Private Sub tstbDelay_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tstbDelay.EnabledChanged
        ' Damit bei Run die Hintergrundfarben richtig sind.
        If tstbDelay.Enabled = True Then
            tstbDelay.BackColor = SystemColors.Window
        Else
            tstbDelay.BackColor = SystemColors.Control
        End If
    End Sub

    Private Sub tstbDelay_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tstbDelay.KeyDown
        If e.KeyValue = Keys.Enter Then
            Delay_Pruefen_und_Setzen()
            ' Selecting the text lets the next typed value replace it.
            tstbDelay.SelectAll()
        End If
    End Sub
    Public Sub Delay_Pruefen_und_Setzen()
        Dim Wert As Integer
        ' Only text that parses raises SetProcessDelay. For invalid text, the edit is undone and
        ' nothing is sent.
        If IsProcessDelayValid(ProzessNr, Wert) Then
            RaiseEvent SetProcessDelay(ProzessNr, Wert)
        End If
    End Sub
    Public Function IsProcessDelayValid(ByVal ProcessNo As Integer, ByRef Wert As Integer) As Boolean
        ' Prüft ob der Wert aus der Textbox gültig ist und übernimmt ihn dann.
        Try
            ' Parse throws on empty or non-numeric text and on values outside Int32, for example
            ' "3000000000". Wert is set only when parsing succeeds.
            Wert = Integer.Parse(tstbDelay.Text)
            Return True
        Catch ex As Exception
            tstbDelay.Undo()
            Return False
        End Try
    End Function

    Private Sub tstbDelay_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles tstbDelay.Validating
        ' After Escape, leaving the box sends nothing.
        If tstbDelay.ESC_Gedrueckt = True Then Exit Sub
        ' Pressing Enter and then leaving the box sends the same valid value twice, once from
        ' KeyDown and once from here.
        Delay_Pruefen_und_Setzen()
    End Sub


    Private Sub ToolStripButtonStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonStart.Click
        RaiseEvent StartPressed(ProzessNr)
    End Sub

    Private Sub ToolStripButtonStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonStop.Click
        RaiseEvent StopPressed(ProzessNr)
    End Sub

    Private Sub ToolStrip1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseEnter
    End Sub
    Public Sub IconStackTest(ByVal An As Boolean)
    End Sub
    Public Function Icons_Anzeigen(ByVal DebugGruen As Boolean, ByVal DebugRot As Boolean, ByVal Timing As Boolean, ByVal Stacktest As Boolean, ByVal Eventcounter As Integer, Optional ByVal Fehlertext As String = "") As Integer
        TSLDebugGruen.Visible = DebugGruen
        TSLDebugRot.Visible = DebugRot
        TSLTimingInformation.Visible = Timing
        TSLStackTest.Visible = Stacktest
        ' The lost-event icon and its counter appear only for a nonzero count.
        TSLEventLost.Visible = Eventcounter <> 0
        TSLLostEventsCounter.Visible = Eventcounter <> 0
        TSLLostEventsCounter.Text = Eventcounter.ToString
        Last_Eventcount = Eventcounter
        ' After a reset, the icon stays greyed while the count equals the count at reset time. For
        ' example, after a reset at 5, calls with 5 stay grey, and a call with 7 re-enables the
        ' icon and ends the reset.
        If Reset_Eventcount = True Then
            If Old_Eventcount = Eventcounter Then
                TSLEventLost.Enabled = False
            Else
                TSLEventLost.Enabled = True
                Reset_Eventcount = False
            End If
        End If
        TSLLostEventsCounter.Enabled = TSLEventLost.Enabled
        ' The red icon's tooltip is the green icon's tooltip plus a carriage return and the error
        ' text.
        If Fehlertext <> "" Then TSLDebugRot.ToolTipText = TSLDebugGruen.ToolTipText & Chr(13) & "Debug Error: " & Fehlertext
        Dim w As Integer
        ' The result is a width weight: 1 for each small icon and 6 for the lost-event icon with
        ' its counter. For example, green plus lost events gives 7.
        If TSLStackTest.Visible Then w += 1
        If TSLDebugGruen.Visible Then w += 1
        If TSLDebugRot.Visible Then w += 1
        If TSLTimingInformation.Visible Then w += 1
        If TSLEventLost.Visible Then w += 6
        Return w
    End Function
    Private Reset_Eventcount As Boolean = False
    Private Old_Eventcount As Integer = 0
    Private Last_Eventcount As Integer
    Private Sub ToolStripMenuItemReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItemReset.Click
        Reset_Eventcount = True
        ' This uses the count from the latest Icons_Anzeigen call, or 0 if there has been none.
        Old_Eventcount = Last_Eventcount
    End Sub

    Private Sub TSLEventLost_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSLEventLost.MouseUp
        ' Opens the context menu 8 pixels inside the label's top-left corner, in toolstrip
        ' coordinates.
        CM.Show(ToolStrip1, TSLEventLost.Bounds.X + 8, TSLEventLost.Bounds.Y + 8)
    End Sub
End Class
