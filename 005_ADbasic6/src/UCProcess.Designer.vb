<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UCProcess
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CM = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItemReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New ADbasic6.ToolStripEx()
        Me.ToolStripLabelNr = New System.Windows.Forms.ToolStripLabel()
        Me.ToolSTripRunIcon = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLeerIcon = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonStart = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButtonStop = New System.Windows.Forms.ToolStripButton()
        Me.tstbDelay = New ADbasic6.ToolSTripTextBoxEx()
        Me.TSLDebugGruen = New System.Windows.Forms.ToolStripLabel()
        Me.TSLDebugRot = New System.Windows.Forms.ToolStripLabel()
        Me.TSLTimingInformation = New System.Windows.Forms.ToolStripLabel()
        Me.TSLStackTest = New System.Windows.Forms.ToolStripLabel()
        Me.TSLEventLost = New System.Windows.Forms.ToolStripLabel()
        Me.TSLLostEventsCounter = New System.Windows.Forms.ToolStripLabel()
        Me.CM.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CM
        '
        Me.CM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItemReset})
        Me.CM.Name = "ContextMenuStrip1"
        Me.CM.Size = New System.Drawing.Size(103, 26)
        '
        'ToolStripMenuItemReset
        '
        Me.ToolStripMenuItemReset.Name = "ToolStripMenuItemReset"
        Me.ToolStripMenuItemReset.Size = New System.Drawing.Size(102, 22)
        Me.ToolStripMenuItemReset.Text = "Reset"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolStrip1.CanOverflow = False
        Me.ToolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelNr, Me.ToolSTripRunIcon, Me.ToolStripLeerIcon, Me.ToolStripLabel2, Me.ToolStripButtonStart, Me.ToolStripButtonStop, Me.tstbDelay, Me.TSLDebugGruen, Me.TSLDebugRot, Me.TSLTimingInformation, Me.TSLStackTest, Me.TSLEventLost, Me.TSLLostEventsCounter})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip1.Size = New System.Drawing.Size(585, 25)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabelNr
        '
        Me.ToolStripLabelNr.AutoSize = False
        Me.ToolStripLabelNr.Name = "ToolStripLabelNr"
        Me.ToolStripLabelNr.Size = New System.Drawing.Size(25, 22)
        Me.ToolStripLabelNr.Text = "1:"
        '
        'ToolSTripRunIcon
        '
        Me.ToolSTripRunIcon.AutoSize = False
        Me.ToolSTripRunIcon.Image = My.Resources.Resources.Run2
        Me.ToolSTripRunIcon.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolSTripRunIcon.Name = "ToolSTripRunIcon"
        Me.ToolSTripRunIcon.Size = New System.Drawing.Size(16, 16)
        Me.ToolSTripRunIcon.Visible = False
        '
        'ToolStripLeerIcon
        '
        Me.ToolStripLeerIcon.AutoSize = False
        Me.ToolStripLeerIcon.Image = My.Resources.Resources.Leer
        Me.ToolStripLeerIcon.ImageTransparentColor = System.Drawing.Color.White
        Me.ToolStripLeerIcon.Name = "ToolStripLeerIcon"
        Me.ToolStripLeerIcon.Size = New System.Drawing.Size(16, 16)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.AutoSize = False
        Me.ToolStripLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(60, 22)
        Me.ToolStripLabel2.Text = "---"
        '
        'ToolStripButtonStart
        '
        Me.ToolStripButtonStart.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonStart.Image = My.Resources.Resources.Play5
        Me.ToolStripButtonStart.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonStart.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonStart.Name = "ToolStripButtonStart"
        Me.ToolStripButtonStart.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolStripButtonStart.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButtonStart.Text = "ToolStripButton1"
        Me.ToolStripButtonStart.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.ToolStripButtonStart.ToolTipText = "Start Process"
        '
        'ToolStripButtonStop
        '
        Me.ToolStripButtonStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButtonStop.Image = My.Resources.Resources.Stop3
        Me.ToolStripButtonStop.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButtonStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButtonStop.Name = "ToolStripButtonStop"
        Me.ToolStripButtonStop.Size = New System.Drawing.Size(23, 20)
        Me.ToolStripButtonStop.Text = "ToolStripButton2"
        Me.ToolStripButtonStop.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.ToolStripButtonStop.ToolTipText = "Stop Process"
        '
        'tstbDelay
        '
        Me.tstbDelay.AutoSize = False
        Me.tstbDelay.Name = "tstbDelay"
        Me.tstbDelay.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.tstbDelay.Size = New System.Drawing.Size(85, 23)
        Me.tstbDelay.TextBoxTextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TSLDebugGruen
        '
        Me.TSLDebugGruen.AutoSize = False
        Me.TSLDebugGruen.Image = My.Resources.Resources.Debug
        Me.TSLDebugGruen.ImageTransparentColor = System.Drawing.Color.White
        Me.TSLDebugGruen.Name = "TSLDebugGruen"
        Me.TSLDebugGruen.Size = New System.Drawing.Size(18, 16)
        Me.TSLDebugGruen.ToolTipText = "the process is compiled with information for ""Debug Mode"""
        Me.TSLDebugGruen.Visible = False
        '
        'TSLDebugRot
        '
        Me.TSLDebugRot.AutoSize = False
        Me.TSLDebugRot.Image = My.Resources.Resources.DebugRot
        Me.TSLDebugRot.ImageTransparentColor = System.Drawing.Color.White
        Me.TSLDebugRot.Name = "TSLDebugRot"
        Me.TSLDebugRot.Size = New System.Drawing.Size(18, 16)
        Me.TSLDebugRot.ToolTipText = "the process is compiled with information for ""Debug Mode""" & Global.Microsoft.VisualBasic.ChrW(13) & "D" & _
    "ebug Error: devision by zero"
        Me.TSLDebugRot.Visible = False
        '
        'TSLTimingInformation
        '
        Me.TSLTimingInformation.AutoSize = False
        Me.TSLTimingInformation.Image = My.Resources.Resources.Expiration
        Me.TSLTimingInformation.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.TSLTimingInformation.Name = "TSLTimingInformation"
        Me.TSLTimingInformation.Size = New System.Drawing.Size(18, 16)
        Me.TSLTimingInformation.ToolTipText = "the process is compiled with information for ""Timing Analyser"""
        Me.TSLTimingInformation.Visible = False
        '
        'TSLStackTest
        '
        Me.TSLStackTest.AutoSize = False
        Me.TSLStackTest.Image = My.Resources.Resources.Control_StackPanel
        Me.TSLStackTest.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.TSLStackTest.Name = "TSLStackTest"
        Me.TSLStackTest.Size = New System.Drawing.Size(18, 16)
        Me.TSLStackTest.ToolTipText = "the process is compiled with code for ""Stack Test"""
        Me.TSLStackTest.Visible = False
        '
        'TSLEventLost
        '
        Me.TSLEventLost.AutoSize = False
        Me.TSLEventLost.Image = My.Resources.Resources.History
        Me.TSLEventLost.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.TSLEventLost.Name = "TSLEventLost"
        Me.TSLEventLost.Size = New System.Drawing.Size(18, 16)
        Me.TSLEventLost.ToolTipText = "lost Events." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.TSLEventLost.Visible = False
        '
        'TSLLostEventsCounter
        '
        Me.TSLLostEventsCounter.AutoSize = False
        Me.TSLLostEventsCounter.Name = "TSLLostEventsCounter"
        Me.TSLLostEventsCounter.Size = New System.Drawing.Size(90, 15)
        Me.TSLLostEventsCounter.Text = "−2947483648"
        Me.TSLLostEventsCounter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TSLLostEventsCounter.Visible = False
        '
        'UCProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "UCProcess"
        Me.Size = New System.Drawing.Size(585, 25)
        Me.CM.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As ADbasic6.ToolStripEx
    Friend WithEvents ToolStripButtonStart As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButtonStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabelNr As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tstbDelay As ADbasic6.ToolSTripTextBoxEx
    Friend WithEvents ToolSTripRunIcon As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLeerIcon As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSLDebugGruen As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSLDebugRot As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSLTimingInformation As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSLEventLost As System.Windows.Forms.ToolStripLabel
    Friend WithEvents TSLLostEventsCounter As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CM As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItemReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSLStackTest As System.Windows.Forms.ToolStripLabel

End Class
