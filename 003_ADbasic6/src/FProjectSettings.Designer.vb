<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FProjectSettings
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.BAbbruch = New System.Windows.Forms.Button
		Me.BOK = New System.Windows.Forms.Button
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.BOKSave = New System.Windows.Forms.Button
		Me.TC = New System.Windows.Forms.TabControl
		Me.TPGeneral = New System.Windows.Forms.TabPage
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.LText1 = New System.Windows.Forms.Label
		Me.CBStackTest = New System.Windows.Forms.CheckBox
		Me.CBTimingAnalyzer = New System.Windows.Forms.CheckBox
		Me.LMenuDebug = New System.Windows.Forms.Label
		Me.CBADwinSystem = New System.Windows.Forms.CheckBox
		Me.CBModulAdress = New System.Windows.Forms.CheckBox
		Me.CBDebugMode = New System.Windows.Forms.CheckBox
		Me.CBTiCoProcessor = New System.Windows.Forms.CheckBox
		Me.CBDeviceNo = New System.Windows.Forms.CheckBox
		Me.TPDescription = New System.Windows.Forms.TabPage
		Me.TBDescription = New System.Windows.Forms.TextBox
		Me.TPPrebuild = New System.Windows.Forms.TabPage
		Me.TBPreBuild = New System.Windows.Forms.TextBox
		Me.TPPostbuild = New System.Windows.Forms.TabPage
		Me.TBPostBuild = New System.Windows.Forms.TextBox
		Me.GBADsim = New System.Windows.Forms.GroupBox
		Me.CBADsimImportBlockCaptions = New System.Windows.Forms.CheckBox
		Me.Panel1.SuspendLayout()
		Me.TC.SuspendLayout()
		Me.TPGeneral.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.TPDescription.SuspendLayout()
		Me.TPPrebuild.SuspendLayout()
		Me.TPPostbuild.SuspendLayout()
		Me.GBADsim.SuspendLayout()
		Me.SuspendLayout()
		'
		'BAbbruch
		'
		Me.BAbbruch.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.BAbbruch.CausesValidation = False
		Me.BAbbruch.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BAbbruch.Location = New System.Drawing.Point(560, 11)
		Me.BAbbruch.Name = "BAbbruch"
		Me.BAbbruch.Size = New System.Drawing.Size(75, 23)
		Me.BAbbruch.TabIndex = 11
		Me.BAbbruch.Text = "&Cancel"
		Me.BAbbruch.UseVisualStyleBackColor = True
		'
		'BOK
		'
		Me.BOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.BOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.BOK.Location = New System.Drawing.Point(254, 11)
		Me.BOK.Name = "BOK"
		Me.BOK.Size = New System.Drawing.Size(75, 23)
		Me.BOK.TabIndex = 10
		Me.BOK.Text = "&OK"
		Me.BOK.UseVisualStyleBackColor = True
		Me.BOK.Visible = False
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.BAbbruch)
		Me.Panel1.Controls.Add(Me.BOKSave)
		Me.Panel1.Controls.Add(Me.BOK)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 245)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(647, 46)
		Me.Panel1.TabIndex = 12
		'
		'BOKSave
		'
		Me.BOKSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.BOKSave.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.BOKSave.Location = New System.Drawing.Point(459, 11)
		Me.BOKSave.Name = "BOKSave"
		Me.BOKSave.Size = New System.Drawing.Size(95, 23)
		Me.BOKSave.TabIndex = 10
		Me.BOKSave.Text = "OK && &Save"
		Me.BOKSave.UseVisualStyleBackColor = True
		'
		'TC
		'
		Me.TC.Controls.Add(Me.TPGeneral)
		Me.TC.Controls.Add(Me.TPDescription)
		Me.TC.Controls.Add(Me.TPPrebuild)
		Me.TC.Controls.Add(Me.TPPostbuild)
		Me.TC.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TC.Location = New System.Drawing.Point(0, 0)
		Me.TC.Name = "TC"
		Me.TC.SelectedIndex = 0
		Me.TC.Size = New System.Drawing.Size(647, 245)
		Me.TC.TabIndex = 13
		'
		'TPGeneral
		'
		Me.TPGeneral.Controls.Add(Me.GBADsim)
		Me.TPGeneral.Controls.Add(Me.GroupBox1)
		Me.TPGeneral.Location = New System.Drawing.Point(4, 22)
		Me.TPGeneral.Name = "TPGeneral"
		Me.TPGeneral.Padding = New System.Windows.Forms.Padding(3)
		Me.TPGeneral.Size = New System.Drawing.Size(639, 219)
		Me.TPGeneral.TabIndex = 0
		Me.TPGeneral.Text = "General"
		Me.TPGeneral.UseVisualStyleBackColor = True
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.LText1)
		Me.GroupBox1.Controls.Add(Me.CBStackTest)
		Me.GroupBox1.Controls.Add(Me.CBTimingAnalyzer)
		Me.GroupBox1.Controls.Add(Me.LMenuDebug)
		Me.GroupBox1.Controls.Add(Me.CBADwinSystem)
		Me.GroupBox1.Controls.Add(Me.CBModulAdress)
		Me.GroupBox1.Controls.Add(Me.CBDebugMode)
		Me.GroupBox1.Controls.Add(Me.CBTiCoProcessor)
		Me.GroupBox1.Controls.Add(Me.CBDeviceNo)
		Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Left
		Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(265, 213)
		Me.GroupBox1.TabIndex = 3
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Settings are stored in the Project File"
		'
		'LText1
		'
		Me.LText1.AutoSize = True
		Me.LText1.Location = New System.Drawing.Point(19, 27)
		Me.LText1.Name = "LText1"
		Me.LText1.Size = New System.Drawing.Size(86, 13)
		Me.LText1.TabIndex = 1
		Me.LText1.Text = "Compiler Options"
		'
		'CBStackTest
		'
		Me.CBStackTest.AutoSize = True
		Me.CBStackTest.Location = New System.Drawing.Point(34, 156)
		Me.CBStackTest.Name = "CBStackTest"
		Me.CBStackTest.Size = New System.Drawing.Size(134, 17)
		Me.CBStackTest.TabIndex = 2
		Me.CBStackTest.Text = "Stack Test ( only T12 )"
		Me.CBStackTest.UseVisualStyleBackColor = True
		'
		'CBTimingAnalyzer
		'
		Me.CBTimingAnalyzer.AutoSize = True
		Me.CBTimingAnalyzer.Location = New System.Drawing.Point(34, 133)
		Me.CBTimingAnalyzer.Name = "CBTimingAnalyzer"
		Me.CBTimingAnalyzer.Size = New System.Drawing.Size(100, 17)
		Me.CBTimingAnalyzer.TabIndex = 0
		Me.CBTimingAnalyzer.Text = "Timing Analyzer"
		Me.CBTimingAnalyzer.UseVisualStyleBackColor = True
		'
		'LMenuDebug
		'
		Me.LMenuDebug.AutoSize = True
		Me.LMenuDebug.Location = New System.Drawing.Point(19, 91)
		Me.LMenuDebug.Name = "LMenuDebug"
		Me.LMenuDebug.Size = New System.Drawing.Size(69, 13)
		Me.LMenuDebug.TabIndex = 1
		Me.LMenuDebug.Text = "Menu Debug"
		'
		'CBADwinSystem
		'
		Me.CBADwinSystem.AutoSize = True
		Me.CBADwinSystem.Location = New System.Drawing.Point(34, 46)
		Me.CBADwinSystem.Name = "CBADwinSystem"
		Me.CBADwinSystem.Size = New System.Drawing.Size(165, 17)
		Me.CBADwinSystem.TabIndex = 0
		Me.CBADwinSystem.Text = "AlreVia System and Processor"
		Me.CBADwinSystem.UseVisualStyleBackColor = True
		'
		'CBModulAdress
		'
		Me.CBModulAdress.AutoSize = True
		Me.CBModulAdress.Location = New System.Drawing.Point(153, 115)
		Me.CBModulAdress.Name = "CBModulAdress"
		Me.CBModulAdress.Size = New System.Drawing.Size(102, 17)
		Me.CBModulAdress.TabIndex = 0
		Me.CBModulAdress.Text = "Module Address"
		Me.CBModulAdress.UseVisualStyleBackColor = True
		'
		'CBDebugMode
		'
		Me.CBDebugMode.AutoSize = True
		Me.CBDebugMode.Location = New System.Drawing.Point(34, 110)
		Me.CBDebugMode.Name = "CBDebugMode"
		Me.CBDebugMode.Size = New System.Drawing.Size(88, 17)
		Me.CBDebugMode.TabIndex = 0
		Me.CBDebugMode.Text = "Debug Mode"
		Me.CBDebugMode.UseVisualStyleBackColor = True
		'
		'CBTiCoProcessor
		'
		Me.CBTiCoProcessor.AutoSize = True
		Me.CBTiCoProcessor.Location = New System.Drawing.Point(153, 92)
		Me.CBTiCoProcessor.Name = "CBTiCoProcessor"
		Me.CBTiCoProcessor.Size = New System.Drawing.Size(73, 17)
		Me.CBTiCoProcessor.TabIndex = 0
		Me.CBTiCoProcessor.Text = "Processor"
		Me.CBTiCoProcessor.UseVisualStyleBackColor = True
		'
		'CBDeviceNo
		'
		Me.CBDeviceNo.AutoSize = True
		Me.CBDeviceNo.Location = New System.Drawing.Point(34, 69)
		Me.CBDeviceNo.Name = "CBDeviceNo"
		Me.CBDeviceNo.Size = New System.Drawing.Size(80, 17)
		Me.CBDeviceNo.TabIndex = 0
		Me.CBDeviceNo.Text = "Device No."
		Me.CBDeviceNo.UseVisualStyleBackColor = True
		'
		'TPDescription
		'
		Me.TPDescription.Controls.Add(Me.TBDescription)
		Me.TPDescription.Location = New System.Drawing.Point(4, 22)
		Me.TPDescription.Name = "TPDescription"
		Me.TPDescription.Padding = New System.Windows.Forms.Padding(3)
		Me.TPDescription.Size = New System.Drawing.Size(639, 219)
		Me.TPDescription.TabIndex = 1
		Me.TPDescription.Text = "Description"
		Me.TPDescription.UseVisualStyleBackColor = True
		'
		'TBDescription
		'
		Me.TBDescription.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TBDescription.Location = New System.Drawing.Point(3, 3)
		Me.TBDescription.Multiline = True
		Me.TBDescription.Name = "TBDescription"
		Me.TBDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.TBDescription.Size = New System.Drawing.Size(633, 213)
		Me.TBDescription.TabIndex = 0
		'
		'TPPrebuild
		'
		Me.TPPrebuild.Controls.Add(Me.TBPreBuild)
		Me.TPPrebuild.Location = New System.Drawing.Point(4, 22)
		Me.TPPrebuild.Name = "TPPrebuild"
		Me.TPPrebuild.Padding = New System.Windows.Forms.Padding(3)
		Me.TPPrebuild.Size = New System.Drawing.Size(639, 219)
		Me.TPPrebuild.TabIndex = 2
		Me.TPPrebuild.Text = "Prebuild"
		Me.TPPrebuild.UseVisualStyleBackColor = True
		'
		'TBPreBuild
		'
		Me.TBPreBuild.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TBPreBuild.Location = New System.Drawing.Point(3, 3)
		Me.TBPreBuild.Multiline = True
		Me.TBPreBuild.Name = "TBPreBuild"
		Me.TBPreBuild.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.TBPreBuild.Size = New System.Drawing.Size(633, 213)
		Me.TBPreBuild.TabIndex = 0
		Me.TBPreBuild.WordWrap = False
		'
		'TPPostbuild
		'
		Me.TPPostbuild.Controls.Add(Me.TBPostBuild)
		Me.TPPostbuild.Location = New System.Drawing.Point(4, 22)
		Me.TPPostbuild.Name = "TPPostbuild"
		Me.TPPostbuild.Padding = New System.Windows.Forms.Padding(3)
		Me.TPPostbuild.Size = New System.Drawing.Size(639, 219)
		Me.TPPostbuild.TabIndex = 3
		Me.TPPostbuild.Text = "Postbuild"
		Me.TPPostbuild.UseVisualStyleBackColor = True
		'
		'TBPostBuild
		'
		Me.TBPostBuild.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TBPostBuild.Location = New System.Drawing.Point(3, 3)
		Me.TBPostBuild.Multiline = True
		Me.TBPostBuild.Name = "TBPostBuild"
		Me.TBPostBuild.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.TBPostBuild.Size = New System.Drawing.Size(633, 213)
		Me.TBPostBuild.TabIndex = 1
		Me.TBPostBuild.WordWrap = False
		'
		'GBADsim
		'
		Me.GBADsim.Controls.Add(Me.CBADsimImportBlockCaptions)
		Me.GBADsim.Location = New System.Drawing.Point(274, 3)
		Me.GBADsim.Name = "GBADsim"
		Me.GBADsim.Size = New System.Drawing.Size(223, 52)
		Me.GBADsim.TabIndex = 4
		Me.GBADsim.TabStop = False
		Me.GBADsim.Text = "ADsim Options"
		'
		'CBADsimImportBlockCaptions
		'
		Me.CBADsimImportBlockCaptions.AutoSize = True
		Me.CBADsimImportBlockCaptions.Location = New System.Drawing.Point(15, 19)
		Me.CBADsimImportBlockCaptions.Name = "CBADsimImportBlockCaptions"
		Me.CBADsimImportBlockCaptions.Size = New System.Drawing.Size(127, 17)
		Me.CBADsimImportBlockCaptions.TabIndex = 0
		Me.CBADsimImportBlockCaptions.Text = "Import block captions"
		Me.CBADsimImportBlockCaptions.UseVisualStyleBackColor = True
		'
		'FProjectSettings
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(647, 291)
		Me.Controls.Add(Me.TC)
		Me.Controls.Add(Me.Panel1)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FProjectSettings"
		Me.ShowIcon = False
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Project Settings"
		Me.Panel1.ResumeLayout(False)
		Me.TC.ResumeLayout(False)
		Me.TPGeneral.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.TPDescription.ResumeLayout(False)
		Me.TPDescription.PerformLayout()
		Me.TPPrebuild.ResumeLayout(False)
		Me.TPPrebuild.PerformLayout()
		Me.TPPostbuild.ResumeLayout(False)
		Me.TPPostbuild.PerformLayout()
		Me.GBADsim.ResumeLayout(False)
		Me.GBADsim.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
    Friend WithEvents BAbbruch As System.Windows.Forms.Button
    Friend WithEvents BOK As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TC As System.Windows.Forms.TabControl
    Friend WithEvents TPGeneral As System.Windows.Forms.TabPage
    Friend WithEvents TPDescription As System.Windows.Forms.TabPage
    Friend WithEvents CBTimingAnalyzer As System.Windows.Forms.CheckBox
    Friend WithEvents CBDebugMode As System.Windows.Forms.CheckBox
    Friend WithEvents CBADwinSystem As System.Windows.Forms.CheckBox
    Friend WithEvents CBDeviceNo As System.Windows.Forms.CheckBox
    Friend WithEvents TBDescription As System.Windows.Forms.TextBox
    Friend WithEvents CBModulAdress As System.Windows.Forms.CheckBox
    Friend WithEvents CBTiCoProcessor As System.Windows.Forms.CheckBox
    Friend WithEvents LMenuDebug As System.Windows.Forms.Label
    Friend WithEvents LText1 As System.Windows.Forms.Label
    Friend WithEvents CBStackTest As System.Windows.Forms.CheckBox
    Friend WithEvents TPPrebuild As System.Windows.Forms.TabPage
    Friend WithEvents TPPostbuild As System.Windows.Forms.TabPage
    Friend WithEvents TBPreBuild As System.Windows.Forms.TextBox
    Friend WithEvents TBPostBuild As System.Windows.Forms.TextBox
    Friend WithEvents BOKSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GBADsim As System.Windows.Forms.GroupBox
    Friend WithEvents CBADsimImportBlockCaptions As System.Windows.Forms.CheckBox
End Class
