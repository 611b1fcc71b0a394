<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class J_frmCalculationProcess
    Inherits LorviVia.J_Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(J_frmCalculationProcess))
        Me.gbGeneral = New System.Windows.Forms.GroupBox
        Me.J_TbxTiCanExtention = New LorviVia.J_TextBox
        Me.J_TbxCANChannelSource = New LorviVia.J_TextBox
        Me.J_Label9 = New LorviVia.J_Label
        Me.J_Label8 = New LorviVia.J_Label
        Me.J_TbxTiCoExtention = New LorviVia.J_TextBox
        Me.J_Label3 = New LorviVia.J_Label
        Me.J_nmbProcessFrequency = New LorviVia.J_NumericBox
        Me.J_Label1 = New LorviVia.J_Label
        Me.J_nmbProcessNo = New LorviVia.J_NumericBox
        Me.J_Label2 = New LorviVia.J_Label
        Me.J_ChbCreate_Calculation_Process = New LorviVia.J_CheckBox
        Me.gbDatas = New System.Windows.Forms.GroupBox
        Me.J_ChbDeclare_Arrays = New LorviVia.J_CheckBox
        Me.J_nmbResultDataFloatStartIndex = New LorviVia.J_NumericBox
        Me.J_nmbResultDataLongStartIndex = New LorviVia.J_NumericBox
        Me.J_Label6 = New LorviVia.J_Label
        Me.J_Label7 = New LorviVia.J_Label
        Me.J_Label5 = New LorviVia.J_Label
        Me.J_Label4 = New LorviVia.J_Label
        Me.J_nmbResultDataFloatSize = New LorviVia.J_NumericBox
        Me.J_nmbResultDataLongSize = New LorviVia.J_NumericBox
        Me.J_nmbResultDataFloatNo = New LorviVia.J_NumericBox
        Me.J_lblResultDataFloat = New LorviVia.J_Label
        Me.J_nmbResultDataLongNo = New LorviVia.J_NumericBox
        Me.J_lblResultDataLong = New LorviVia.J_Label
        Me.gbGeneral.SuspendLayout()
        Me.gbDatas.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbGeneral
        '
        Me.gbGeneral.Controls.Add(Me.J_TbxTiCanExtention)
        Me.gbGeneral.Controls.Add(Me.J_TbxCANChannelSource)
        Me.gbGeneral.Controls.Add(Me.J_Label9)
        Me.gbGeneral.Controls.Add(Me.J_Label8)
        Me.gbGeneral.Controls.Add(Me.J_TbxTiCoExtention)
        Me.gbGeneral.Controls.Add(Me.J_Label3)
        Me.gbGeneral.Controls.Add(Me.J_nmbProcessFrequency)
        Me.gbGeneral.Controls.Add(Me.J_Label1)
        Me.gbGeneral.Controls.Add(Me.J_nmbProcessNo)
        Me.gbGeneral.Controls.Add(Me.J_Label2)
        Me.gbGeneral.Controls.Add(Me.J_ChbCreate_Calculation_Process)
        Me.gbGeneral.Location = New System.Drawing.Point(9, 9)
        Me.gbGeneral.Name = "gbGeneral"
        Me.gbGeneral.Size = New System.Drawing.Size(568, 192)
        Me.gbGeneral.TabIndex = 6
        Me.gbGeneral.TabStop = False
        Me.gbGeneral.Text = "General"
        '
        'J_TbxTiCanExtention
        '
        Me.J_TbxTiCanExtention.Location = New System.Drawing.Point(290, 159)
        Me.J_TbxTiCanExtention.MaxLength = 100
        Me.J_TbxTiCanExtention.Name = "J_TbxTiCanExtention"
        Me.J_TbxTiCanExtention.Size = New System.Drawing.Size(100, 20)
        Me.J_TbxTiCanExtention.StandardWert = """"""
        Me.J_TbxTiCanExtention.TabIndex = 14
        Me.J_TbxTiCanExtention.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_TbxCANChannelSource
        '
        Me.J_TbxCANChannelSource.Location = New System.Drawing.Point(290, 130)
        Me.J_TbxCANChannelSource.MaxLength = 100
        Me.J_TbxCANChannelSource.Name = "J_TbxCANChannelSource"
        Me.J_TbxCANChannelSource.Size = New System.Drawing.Size(100, 20)
        Me.J_TbxCANChannelSource.StandardWert = """"""
        Me.J_TbxCANChannelSource.TabIndex = 13
        Me.J_TbxCANChannelSource.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_Label9
        '
        Me.J_Label9.AutoSize = True
        Me.J_Label9.Location = New System.Drawing.Point(9, 166)
        Me.J_Label9.Name = "J_Label9"
        Me.J_Label9.Size = New System.Drawing.Size(97, 13)
        Me.J_Label9.Speichern = False
        Me.J_Label9.TabIndex = 12
        Me.J_Label9.Text = "Extention for TiCan"
        '
        'J_Label8
        '
        Me.J_Label8.AutoSize = True
        Me.J_Label8.Location = New System.Drawing.Point(9, 133)
        Me.J_Label8.Name = "J_Label8"
        Me.J_Label8.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.J_Label8.Size = New System.Drawing.Size(105, 13)
        Me.J_Label8.Speichern = False
        Me.J_Label8.TabIndex = 11
        Me.J_Label8.Text = "CAN channel source"
        '
        'J_TbxTiCoExtention
        '
        Me.J_TbxTiCoExtention.Location = New System.Drawing.Point(290, 97)
        Me.J_TbxTiCoExtention.MaxLength = 100
        Me.J_TbxTiCoExtention.Name = "J_TbxTiCoExtention"
        Me.J_TbxTiCoExtention.Size = New System.Drawing.Size(100, 20)
        Me.J_TbxTiCoExtention.StandardWert = """"""
        Me.J_TbxTiCoExtention.TabIndex = 10
        Me.J_TbxTiCoExtention.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_Label3
        '
        Me.J_Label3.AutoSize = True
        Me.J_Label3.Location = New System.Drawing.Point(9, 103)
        Me.J_Label3.Name = "J_Label3"
        Me.J_Label3.Size = New System.Drawing.Size(128, 13)
        Me.J_Label3.Speichern = False
        Me.J_Label3.TabIndex = 9
        Me.J_Label3.Text = "Extention for TiCo access"
        '
        'J_nmbProcessFrequency
        '
        Me.J_nmbProcessFrequency.DoubleWert = 10000
        Me.J_nmbProcessFrequency.Format = "0"
        Me.J_nmbProcessFrequency.Location = New System.Drawing.Point(290, 68)
        Me.J_nmbProcessFrequency.Maximum = 100000
        Me.J_nmbProcessFrequency.Minimum = 1
        Me.J_nmbProcessFrequency.Name = "J_nmbProcessFrequency"
        Me.J_nmbProcessFrequency.PruefeMaximum = True
        Me.J_nmbProcessFrequency.PruefeMinimum = True
        Me.J_nmbProcessFrequency.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbProcessFrequency.StandardWert = 10000
        Me.J_nmbProcessFrequency.TabIndex = 8
        Me.J_nmbProcessFrequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_Label1
        '
        Me.J_Label1.AutoSize = True
        Me.J_Label1.Location = New System.Drawing.Point(9, 73)
        Me.J_Label1.Name = "J_Label1"
        Me.J_Label1.Size = New System.Drawing.Size(117, 13)
        Me.J_Label1.Speichern = False
        Me.J_Label1.TabIndex = 7
        Me.J_Label1.Text = "Process frequency [Hz]"
        '
        'J_nmbProcessNo
        '
        Me.J_nmbProcessNo.DoubleWert = 1
        Me.J_nmbProcessNo.Format = "0"
        Me.J_nmbProcessNo.Location = New System.Drawing.Point(290, 39)
        Me.J_nmbProcessNo.Maximum = 200
        Me.J_nmbProcessNo.Minimum = 1
        Me.J_nmbProcessNo.Name = "J_nmbProcessNo"
        Me.J_nmbProcessNo.PruefeMaximum = True
        Me.J_nmbProcessNo.PruefeMinimum = True
        Me.J_nmbProcessNo.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbProcessNo.StandardWert = 1
        Me.J_nmbProcessNo.TabIndex = 6
        Me.J_nmbProcessNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_Label2
        '
        Me.J_Label2.AutoSize = True
        Me.J_Label2.Location = New System.Drawing.Point(9, 46)
        Me.J_Label2.Name = "J_Label2"
        Me.J_Label2.Size = New System.Drawing.Size(83, 13)
        Me.J_Label2.Speichern = False
        Me.J_Label2.TabIndex = 5
        Me.J_Label2.Text = "Process number"
        '
        'J_ChbCreate_Calculation_Process
        '
        Me.J_ChbCreate_Calculation_Process.Location = New System.Drawing.Point(11, 16)
        Me.J_ChbCreate_Calculation_Process.Name = "J_ChbCreate_Calculation_Process"
        Me.J_ChbCreate_Calculation_Process.Size = New System.Drawing.Size(175, 24)
        Me.J_ChbCreate_Calculation_Process.TabIndex = 0
        Me.J_ChbCreate_Calculation_Process.Text = "Create Calculation Process"
        '
        'gbDatas
        '
        Me.gbDatas.Controls.Add(Me.J_ChbDeclare_Arrays)
        Me.gbDatas.Controls.Add(Me.J_nmbResultDataFloatStartIndex)
        Me.gbDatas.Controls.Add(Me.J_nmbResultDataLongStartIndex)
        Me.gbDatas.Controls.Add(Me.J_Label6)
        Me.gbDatas.Controls.Add(Me.J_Label7)
        Me.gbDatas.Controls.Add(Me.J_Label5)
        Me.gbDatas.Controls.Add(Me.J_Label4)
        Me.gbDatas.Controls.Add(Me.J_nmbResultDataFloatSize)
        Me.gbDatas.Controls.Add(Me.J_nmbResultDataLongSize)
        Me.gbDatas.Controls.Add(Me.J_nmbResultDataFloatNo)
        Me.gbDatas.Controls.Add(Me.J_lblResultDataFloat)
        Me.gbDatas.Controls.Add(Me.J_nmbResultDataLongNo)
        Me.gbDatas.Controls.Add(Me.J_lblResultDataLong)
        Me.gbDatas.Location = New System.Drawing.Point(9, 211)
        Me.gbDatas.Name = "gbDatas"
        Me.gbDatas.Size = New System.Drawing.Size(568, 105)
        Me.gbDatas.TabIndex = 5
        Me.gbDatas.TabStop = False
        Me.gbDatas.Text = "Datas"
        '
        'J_ChbDeclare_Arrays
        '
        Me.J_ChbDeclare_Arrays.Location = New System.Drawing.Point(12, 21)
        Me.J_ChbDeclare_Arrays.Name = "J_ChbDeclare_Arrays"
        Me.J_ChbDeclare_Arrays.Size = New System.Drawing.Size(175, 24)
        Me.J_ChbDeclare_Arrays.TabIndex = 17
        Me.J_ChbDeclare_Arrays.Text = "Declare arrays"
        '
        'J_nmbResultDataFloatStartIndex
        '
        Me.J_nmbResultDataFloatStartIndex.DoubleWert = 1
        Me.J_nmbResultDataFloatStartIndex.Format = "0"
        Me.J_nmbResultDataFloatStartIndex.Location = New System.Drawing.Point(462, 78)
        Me.J_nmbResultDataFloatStartIndex.Maximum = 2000000
        Me.J_nmbResultDataFloatStartIndex.Minimum = 1
        Me.J_nmbResultDataFloatStartIndex.Name = "J_nmbResultDataFloatStartIndex"
        Me.J_nmbResultDataFloatStartIndex.PruefeMaximum = True
        Me.J_nmbResultDataFloatStartIndex.PruefeMinimum = True
        Me.J_nmbResultDataFloatStartIndex.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbResultDataFloatStartIndex.StandardWert = 1
        Me.J_nmbResultDataFloatStartIndex.TabIndex = 16
        Me.J_nmbResultDataFloatStartIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_nmbResultDataLongStartIndex
        '
        Me.J_nmbResultDataLongStartIndex.DoubleWert = 1
        Me.J_nmbResultDataLongStartIndex.Format = "0"
        Me.J_nmbResultDataLongStartIndex.Location = New System.Drawing.Point(462, 51)
        Me.J_nmbResultDataLongStartIndex.Maximum = 2000000
        Me.J_nmbResultDataLongStartIndex.Minimum = 1
        Me.J_nmbResultDataLongStartIndex.Name = "J_nmbResultDataLongStartIndex"
        Me.J_nmbResultDataLongStartIndex.PruefeMaximum = True
        Me.J_nmbResultDataLongStartIndex.PruefeMinimum = True
        Me.J_nmbResultDataLongStartIndex.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbResultDataLongStartIndex.StandardWert = 1
        Me.J_nmbResultDataLongStartIndex.TabIndex = 15
        Me.J_nmbResultDataLongStartIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_Label6
        '
        Me.J_Label6.AutoSize = True
        Me.J_Label6.Location = New System.Drawing.Point(404, 82)
        Me.J_Label6.Name = "J_Label6"
        Me.J_Label6.Size = New System.Drawing.Size(54, 13)
        Me.J_Label6.Speichern = False
        Me.J_Label6.TabIndex = 14
        Me.J_Label6.Text = "Startindex"
        '
        'J_Label7
        '
        Me.J_Label7.AutoSize = True
        Me.J_Label7.Location = New System.Drawing.Point(404, 54)
        Me.J_Label7.Name = "J_Label7"
        Me.J_Label7.Size = New System.Drawing.Size(54, 13)
        Me.J_Label7.Speichern = False
        Me.J_Label7.TabIndex = 13
        Me.J_Label7.Text = "Startindex"
        '
        'J_Label5
        '
        Me.J_Label5.AutoSize = True
        Me.J_Label5.Location = New System.Drawing.Point(259, 82)
        Me.J_Label5.Name = "J_Label5"
        Me.J_Label5.Size = New System.Drawing.Size(27, 13)
        Me.J_Label5.Speichern = False
        Me.J_Label5.TabIndex = 12
        Me.J_Label5.Text = "Size"
        '
        'J_Label4
        '
        Me.J_Label4.AutoSize = True
        Me.J_Label4.Location = New System.Drawing.Point(259, 54)
        Me.J_Label4.Name = "J_Label4"
        Me.J_Label4.Size = New System.Drawing.Size(27, 13)
        Me.J_Label4.Speichern = False
        Me.J_Label4.TabIndex = 11
        Me.J_Label4.Text = "Size"
        '
        'J_nmbResultDataFloatSize
        '
        Me.J_nmbResultDataFloatSize.DoubleWert = 1
        Me.J_nmbResultDataFloatSize.Format = "0"
        Me.J_nmbResultDataFloatSize.Location = New System.Drawing.Point(290, 78)
        Me.J_nmbResultDataFloatSize.Maximum = 2000000
        Me.J_nmbResultDataFloatSize.Minimum = 1
        Me.J_nmbResultDataFloatSize.Name = "J_nmbResultDataFloatSize"
        Me.J_nmbResultDataFloatSize.PruefeMaximum = True
        Me.J_nmbResultDataFloatSize.PruefeMinimum = True
        Me.J_nmbResultDataFloatSize.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbResultDataFloatSize.StandardWert = 1
        Me.J_nmbResultDataFloatSize.TabIndex = 10
        Me.J_nmbResultDataFloatSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_nmbResultDataLongSize
        '
        Me.J_nmbResultDataLongSize.DoubleWert = 1
        Me.J_nmbResultDataLongSize.Format = "0"
        Me.J_nmbResultDataLongSize.Location = New System.Drawing.Point(290, 51)
        Me.J_nmbResultDataLongSize.Maximum = 2000000
        Me.J_nmbResultDataLongSize.Minimum = 1
        Me.J_nmbResultDataLongSize.Name = "J_nmbResultDataLongSize"
        Me.J_nmbResultDataLongSize.PruefeMaximum = True
        Me.J_nmbResultDataLongSize.PruefeMinimum = True
        Me.J_nmbResultDataLongSize.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbResultDataLongSize.StandardWert = 1
        Me.J_nmbResultDataLongSize.TabIndex = 9
        Me.J_nmbResultDataLongSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_nmbResultDataFloatNo
        '
        Me.J_nmbResultDataFloatNo.DoubleWert = 191
        Me.J_nmbResultDataFloatNo.Format = "0"
        Me.J_nmbResultDataFloatNo.Location = New System.Drawing.Point(153, 79)
        Me.J_nmbResultDataFloatNo.Maximum = 200
        Me.J_nmbResultDataFloatNo.Minimum = 1
        Me.J_nmbResultDataFloatNo.Name = "J_nmbResultDataFloatNo"
        Me.J_nmbResultDataFloatNo.PruefeMaximum = True
        Me.J_nmbResultDataFloatNo.PruefeMinimum = True
        Me.J_nmbResultDataFloatNo.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbResultDataFloatNo.StandardWert = 191
        Me.J_nmbResultDataFloatNo.TabIndex = 8
        Me.J_nmbResultDataFloatNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_lblResultDataFloat
        '
        Me.J_lblResultDataFloat.AutoSize = True
        Me.J_lblResultDataFloat.Location = New System.Drawing.Point(10, 82)
        Me.J_lblResultDataFloat.Name = "J_lblResultDataFloat"
        Me.J_lblResultDataFloat.Size = New System.Drawing.Size(135, 13)
        Me.J_lblResultDataFloat.Speichern = False
        Me.J_lblResultDataFloat.TabIndex = 7
        Me.J_lblResultDataFloat.Text = "Float Values:          DataNo"
        '
        'J_nmbResultDataLongNo
        '
        Me.J_nmbResultDataLongNo.DoubleWert = 190
        Me.J_nmbResultDataLongNo.Format = "0"
        Me.J_nmbResultDataLongNo.Location = New System.Drawing.Point(153, 52)
        Me.J_nmbResultDataLongNo.Maximum = 200
        Me.J_nmbResultDataLongNo.Minimum = 1
        Me.J_nmbResultDataLongNo.Name = "J_nmbResultDataLongNo"
        Me.J_nmbResultDataLongNo.PruefeMaximum = True
        Me.J_nmbResultDataLongNo.PruefeMinimum = True
        Me.J_nmbResultDataLongNo.Size = New System.Drawing.Size(100, 20)
        Me.J_nmbResultDataLongNo.StandardWert = 190
        Me.J_nmbResultDataLongNo.TabIndex = 6
        Me.J_nmbResultDataLongNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'J_lblResultDataLong
        '
        Me.J_lblResultDataLong.AutoSize = True
        Me.J_lblResultDataLong.Location = New System.Drawing.Point(10, 55)
        Me.J_lblResultDataLong.Name = "J_lblResultDataLong"
        Me.J_lblResultDataLong.Size = New System.Drawing.Size(136, 13)
        Me.J_lblResultDataLong.Speichern = False
        Me.J_lblResultDataLong.TabIndex = 5
        Me.J_lblResultDataLong.Text = "Long Values:          DataNo"
        '
        'J_frmCalculationProcess
        '
        Me.AcceptButton = Nothing
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ButtonAbstandRechts = 3
        Me.ButtonAbstandUnten = 3
        Me.CancelButton = Nothing
        Me.ClientSize = New System.Drawing.Size(584, 565)
        Me.Controls.Add(Me.gbGeneral)
        Me.Controls.Add(Me.gbDatas)
        Me.Englisch = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "J_frmCalculationProcess"
        Me.Speicherung = LorviVia.J_Form.enumSpeicherung.Keine
        Me.Text = "Calculation Process"
        Me.Controls.SetChildIndex(Me.gbDatas, 0)
        Me.Controls.SetChildIndex(Me.gbGeneral, 0)
        Me.gbGeneral.ResumeLayout(False)
        Me.gbGeneral.PerformLayout()
        Me.gbDatas.ResumeLayout(False)
        Me.gbDatas.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbGeneral As System.Windows.Forms.GroupBox
    Friend WithEvents J_nmbProcessFrequency As LorviVia.J_NumericBox
    Friend WithEvents J_Label1 As LorviVia.J_Label
    Friend WithEvents J_nmbProcessNo As LorviVia.J_NumericBox
    Friend WithEvents J_Label2 As LorviVia.J_Label
    Friend WithEvents J_ChbCreate_Calculation_Process As LorviVia.J_CheckBox
    Friend WithEvents gbDatas As System.Windows.Forms.GroupBox
    Friend WithEvents J_nmbResultDataFloatNo As LorviVia.J_NumericBox
    Friend WithEvents J_lblResultDataFloat As LorviVia.J_Label
    Friend WithEvents J_nmbResultDataLongNo As LorviVia.J_NumericBox
    Friend WithEvents J_lblResultDataLong As LorviVia.J_Label
    Friend WithEvents J_Label3 As LorviVia.J_Label
    Friend WithEvents J_TbxTiCoExtention As LorviVia.J_TextBox
    Friend WithEvents J_nmbResultDataFloatSize As LorviVia.J_NumericBox
    Friend WithEvents J_nmbResultDataLongSize As LorviVia.J_NumericBox
    Friend WithEvents J_nmbResultDataFloatStartIndex As LorviVia.J_NumericBox
    Friend WithEvents J_nmbResultDataLongStartIndex As LorviVia.J_NumericBox
    Friend WithEvents J_Label6 As LorviVia.J_Label
    Friend WithEvents J_Label7 As LorviVia.J_Label
    Friend WithEvents J_Label5 As LorviVia.J_Label
    Friend WithEvents J_Label4 As LorviVia.J_Label
    Friend WithEvents J_ChbDeclare_Arrays As LorviVia.J_CheckBox
    Friend WithEvents J_TbxTiCanExtention As LorviVia.J_TextBox
    Friend WithEvents J_TbxCANChannelSource As LorviVia.J_TextBox
    Friend WithEvents J_Label9 As LorviVia.J_Label
    Friend WithEvents J_Label8 As LorviVia.J_Label
End Class
