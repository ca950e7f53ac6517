Partial Class f77ESOIntegraSST
    Inherits VBLibrary.VB6Form

    'NOTE: the following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f77ESOIntegraSST))
        Me.SSTab1 = New VBLibrary.VB6SSTab
        Me.SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.Frame2 = New VBLibrary.VB6Frame
        Me.Frame8 = New VBLibrary.VB6Frame
        Me.txCampo_010 = New VBLibrary.VB6TextBox
        Me.Frame5 = New VBLibrary.VB6Frame
        Me.Check1_005 = New VBLibrary.VB6CheckBox
        Me.Check1_004 = New VBLibrary.VB6CheckBox
        Me.Check1_002 = New VBLibrary.VB6CheckBox
        Me.Check1_001 = New VBLibrary.VB6CheckBox
        Me.txCampo_001 = New VBLibrary.VB6TextBox
        Me.txCampo_002 = New VBLibrary.VB6TextBox
        Me.txCampo_004 = New VBLibrary.VB6TextBox
        Me.txCampo_005 = New VBLibrary.VB6TextBox
        Me.txCampo_007 = New VBLibrary.VB6TextBox
        Me.Label8 = New VBLibrary.VB6Label
        Me.Frame1 = New VBLibrary.VB6Frame
        Me.txCampo_008 = New VBLibrary.VB6TextBox
        Me.Frame3 = New VBLibrary.VB6Frame
        Me.txCampo_009 = New VBLibrary.VB6TextBox
        Me.Frame4 = New VBLibrary.VB6Frame
        Me.optManual = New VBLibrary.VB6OptionButton
        Me.optAuto = New VBLibrary.VB6OptionButton
        Me.Frame6 = New VBLibrary.VB6Frame
        Me.lstProcessamento = New VBLibrary.VB6ListBox
        Me.Frame7 = New VBLibrary.VB6Frame
        Me.cmdImportar = New VBLibrary.VB6CommandButton
        Me.SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.Frame9 = New VBLibrary.VB6Frame
        Me.Frame11 = New VBLibrary.VB6Frame
        Me.Frame12 = New VBLibrary.VB6Frame
        Me.cboEvento = New VBLibrary.VB6ComboBox
        Me.Frame23 = New VBLibrary.VB6Frame
        Me.txeDataInicialHist = New VBLibrary.VB6MaskEdBox
        Me.txeDataFinalHist = New VBLibrary.VB6MaskEdBox
        Me.Label15 = New VBLibrary.VB6Label
        Me.Label14 = New VBLibrary.VB6Label
        Me.Label11 = New VBLibrary.VB6Label
        Me.CRMATR1 = New CRSelMat80.CRMATR
        Me.Frame10 = New VBLibrary.VB6Frame
        Me.lstProcessado = New VBLibrary.VB6ListBox
        Me.grdIntegra = New VBLibrary.VB6MSFlexGrid
        Me.CRTBAR1 = New CRToolBar80.CRTBAR
        Me.Picture1 = New VBLibrary.VB6PictureBox
        Me.lblTitulo = New VBLibrary.VB6Label
        Me.lblDescrTitulo = New VBLibrary.VB6Label
        Me.Timer1 = New VBLibrary.VB6Timer(Me.components)
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1.SuspendLayout()
        Me.SSTab1_TabPage0.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.SSTab1_TabPage1.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.Frame11.SuspendLayout()
        Me.Frame12.SuspendLayout()
        Me.Frame23.SuspendLayout()
        CType(Me.CRMATR1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame10.SuspendLayout()
        CType(Me.grdIntegra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CRTBAR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage1)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(62, 20)
        Me.SSTab1.Location = New System.Drawing.Point(8, 80)
        Me.SSTab1.Multiline = True
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.ShowToolTips = True
        Me.SSTab1.Size = New System.Drawing.Size(1001, 505)
        Me.SSTab1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.SSTab1.Tab = CType(0, Short)
        Me.SSTab1.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.SSTab1.TabIndex = 4
        Me.SSTab1.TabMaxWidth = 0.0!
        '
        'SSTab1_TabPage0
        '
        Me.SSTab1_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame2)
        Me.SSTab1_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage0.Name = "SSTab1_TabPage0"
        Me.SSTab1_TabPage0.Size = New System.Drawing.Size(993, 477)
        Me.SSTab1_TabPage0.TabIndex = 0
        Me.SSTab1_TabPage0.Text = "Processamento"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Frame8)
        Me.Frame2.Controls.Add(Me.Frame5)
        Me.Frame2.Controls.Add(Me.Frame1)
        Me.Frame2.Controls.Add(Me.Frame3)
        Me.Frame2.Controls.Add(Me.Frame4)
        Me.Frame2.Controls.Add(Me.Frame6)
        Me.Frame2.Controls.Add(Me.Frame7)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(12, 4)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(977, 465)
        Me.Frame2.TabIndex = 5
        Me.Frame2.TabStop = False
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.txCampo_010)
        Me.Frame8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(584, 152)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(137, 57)
        Me.Frame8.TabIndex = 34
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "Total Processado"
        '
        'txCampo_010
        '
        Me.txCampo_010.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txCampo_010.Enabled = False
        Me.txCampo_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCampo_010.Location = New System.Drawing.Point(12, 24)
        Me.txCampo_010.Name = "txCampo_010"
        Me.txCampo_010.ReadOnly = True
        Me.txCampo_010.Size = New System.Drawing.Size(112, 20)
        Me.txCampo_010.TabIndex = 35
        Me.txCampo_010.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Check1_005)
        Me.Frame5.Controls.Add(Me.Check1_004)
        Me.Frame5.Controls.Add(Me.Check1_002)
        Me.Frame5.Controls.Add(Me.Check1_001)
        Me.Frame5.Controls.Add(Me.txCampo_001)
        Me.Frame5.Controls.Add(Me.txCampo_002)
        Me.Frame5.Controls.Add(Me.txCampo_004)
        Me.Frame5.Controls.Add(Me.txCampo_005)
        Me.Frame5.Controls.Add(Me.txCampo_007)
        Me.Frame5.Controls.Add(Me.Label8)
        Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(12, 16)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(273, 193)
        Me.Frame5.TabIndex = 16
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Resumo"
        '
        'Check1_005
        '
        Me.Check1_005.BackColor = System.Drawing.SystemColors.Control
        Me.Check1_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1_005.Location = New System.Drawing.Point(16, 130)
        Me.Check1_005.Name = "Check1_005"
        Me.Check1_005.Size = New System.Drawing.Size(193, 17)
        Me.Check1_005.TabIndex = 31
        Me.Check1_005.Text = "Arquivos XML do evento S-2240.....:"
        Me.Check1_005.UseVisualStyleBackColor = False
        '
        'Check1_004
        '
        Me.Check1_004.BackColor = System.Drawing.SystemColors.Control
        Me.Check1_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1_004.Location = New System.Drawing.Point(16, 97)
        Me.Check1_004.Name = "Check1_004"
        Me.Check1_004.Size = New System.Drawing.Size(193, 17)
        Me.Check1_004.TabIndex = 30
        Me.Check1_004.Text = "Arquivos XML do evento S-2230.....:"
        Me.Check1_004.UseVisualStyleBackColor = False
        '
        'Check1_002
        '
        Me.Check1_002.BackColor = System.Drawing.SystemColors.Control
        Me.Check1_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1_002.Location = New System.Drawing.Point(16, 64)
        Me.Check1_002.Name = "Check1_002"
        Me.Check1_002.Size = New System.Drawing.Size(193, 17)
        Me.Check1_002.TabIndex = 28
        Me.Check1_002.Text = "Arquivos XML do evento S-2220.....:"
        Me.Check1_002.UseVisualStyleBackColor = False
        '
        'Check1_001
        '
        Me.Check1_001.BackColor = System.Drawing.SystemColors.Control
        Me.Check1_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1_001.Location = New System.Drawing.Point(16, 29)
        Me.Check1_001.Name = "Check1_001"
        Me.Check1_001.Size = New System.Drawing.Size(193, 17)
        Me.Check1_001.TabIndex = 27
        Me.Check1_001.Text = "Arquivos XML do evento S-2210.....:"
        Me.Check1_001.UseVisualStyleBackColor = False
        '
        'txCampo_001
        '
        Me.txCampo_001.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txCampo_001.Enabled = False
        Me.txCampo_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCampo_001.Location = New System.Drawing.Point(212, 28)
        Me.txCampo_001.Name = "txCampo_001"
        Me.txCampo_001.ReadOnly = True
        Me.txCampo_001.Size = New System.Drawing.Size(48, 20)
        Me.txCampo_001.TabIndex = 24
        Me.txCampo_001.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txCampo_002
        '
        Me.txCampo_002.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txCampo_002.Enabled = False
        Me.txCampo_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCampo_002.Location = New System.Drawing.Point(212, 62)
        Me.txCampo_002.Name = "txCampo_002"
        Me.txCampo_002.ReadOnly = True
        Me.txCampo_002.Size = New System.Drawing.Size(48, 20)
        Me.txCampo_002.TabIndex = 22
        Me.txCampo_002.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txCampo_004
        '
        Me.txCampo_004.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txCampo_004.Enabled = False
        Me.txCampo_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCampo_004.Location = New System.Drawing.Point(212, 94)
        Me.txCampo_004.Name = "txCampo_004"
        Me.txCampo_004.ReadOnly = True
        Me.txCampo_004.Size = New System.Drawing.Size(48, 20)
        Me.txCampo_004.TabIndex = 20
        Me.txCampo_004.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txCampo_005
        '
        Me.txCampo_005.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txCampo_005.Enabled = False
        Me.txCampo_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCampo_005.Location = New System.Drawing.Point(212, 126)
        Me.txCampo_005.Name = "txCampo_005"
        Me.txCampo_005.ReadOnly = True
        Me.txCampo_005.Size = New System.Drawing.Size(48, 20)
        Me.txCampo_005.TabIndex = 19
        Me.txCampo_005.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txCampo_007
        '
        Me.txCampo_007.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txCampo_007.Enabled = False
        Me.txCampo_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCampo_007.Location = New System.Drawing.Point(212, 160)
        Me.txCampo_007.Name = "txCampo_007"
        Me.txCampo_007.ReadOnly = True
        Me.txCampo_007.Size = New System.Drawing.Size(48, 20)
        Me.txCampo_007.TabIndex = 17
        Me.txCampo_007.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(16, 164)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(221, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Total de Arquivos XML..........................:"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txCampo_008)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(296, 16)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(669, 57)
        Me.Frame1.TabIndex = 14
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Local de Processamento dos XML's"
        '
        'txCampo_008
        '
        Me.txCampo_008.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txCampo_008.Enabled = False
        Me.txCampo_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCampo_008.Location = New System.Drawing.Point(12, 24)
        Me.txCampo_008.Name = "txCampo_008"
        Me.txCampo_008.ReadOnly = True
        Me.txCampo_008.Size = New System.Drawing.Size(644, 20)
        Me.txCampo_008.TabIndex = 15
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.txCampo_009)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(296, 84)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(669, 57)
        Me.Frame3.TabIndex = 12
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "Local de Armazenamento dos XML's"
        '
        'txCampo_009
        '
        Me.txCampo_009.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txCampo_009.Enabled = False
        Me.txCampo_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCampo_009.Location = New System.Drawing.Point(12, 24)
        Me.txCampo_009.Name = "txCampo_009"
        Me.txCampo_009.ReadOnly = True
        Me.txCampo_009.Size = New System.Drawing.Size(644, 20)
        Me.txCampo_009.TabIndex = 13
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.optManual)
        Me.Frame4.Controls.Add(Me.optAuto)
        Me.Frame4.Enabled = False
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(296, 152)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(277, 57)
        Me.Frame4.TabIndex = 9
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Tipo de Processamento dos XML's"
        '
        'optManual
        '
        Me.optManual.BackColor = System.Drawing.SystemColors.Control
        Me.optManual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optManual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optManual.Location = New System.Drawing.Point(160, 24)
        Me.optManual.Name = "optManual"
        Me.optManual.Size = New System.Drawing.Size(105, 17)
        Me.optManual.TabIndex = 11
        Me.optManual.TabStop = True
        Me.optManual.Text = "Geração Manual"
        Me.optManual.UseVisualStyleBackColor = False
        '
        'optAuto
        '
        Me.optAuto.BackColor = System.Drawing.SystemColors.Control
        Me.optAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAuto.Location = New System.Drawing.Point(16, 24)
        Me.optAuto.Name = "optAuto"
        Me.optAuto.Size = New System.Drawing.Size(117, 17)
        Me.optAuto.TabIndex = 10
        Me.optAuto.TabStop = True
        Me.optAuto.Text = "Geração Automática"
        Me.optAuto.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.lstProcessamento)
        Me.Frame6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(12, 216)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(953, 237)
        Me.Frame6.TabIndex = 7
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "Registro do Processamento"
        '
        'lstProcessamento
        '
        Me.lstProcessamento.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProcessamento.ItemHeight = 14
        Me.lstProcessamento.Location = New System.Drawing.Point(12, 20)
        Me.lstProcessamento.Name = "lstProcessamento"
        Me.lstProcessamento.OLEDragMode = VBLibrary.VBRUN.OLEDragConstants.vbOLEDragAutomatic
        Me.lstProcessamento.Size = New System.Drawing.Size(929, 200)
        Me.lstProcessamento.TabIndex = 8
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.cmdImportar)
        Me.Frame7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(732, 152)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(233, 57)
        Me.Frame7.TabIndex = 6
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "Processamento"
        '
        'cmdImportar
        '
        Me.cmdImportar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImportar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImportar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImportar.Location = New System.Drawing.Point(12, 20)
        Me.cmdImportar.Name = "cmdImportar"
        Me.cmdImportar.Size = New System.Drawing.Size(205, 25)
        Me.cmdImportar.TabIndex = 33
        Me.cmdImportar.Text = "Processar a Importação de Arquivos"
        Me.cmdImportar.UseVisualStyleBackColor = False
        '
        'SSTab1_TabPage1
        '
        Me.SSTab1_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage1.Controls.Add(Me.Frame9)
        Me.SSTab1_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage1.Name = "SSTab1_TabPage1"
        Me.SSTab1_TabPage1.Size = New System.Drawing.Size(993, 477)
        Me.SSTab1_TabPage1.TabIndex = 1
        Me.SSTab1_TabPage1.Text = "Processados"
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame9.Controls.Add(Me.Frame11)
        Me.Frame9.Controls.Add(Me.Frame10)
        Me.Frame9.Controls.Add(Me.grdIntegra)
        Me.Frame9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame9.Location = New System.Drawing.Point(12, 4)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Size = New System.Drawing.Size(977, 465)
        Me.Frame9.TabIndex = 36
        Me.Frame9.TabStop = False
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.SystemColors.Control
        Me.Frame11.Controls.Add(Me.Frame12)
        Me.Frame11.Controls.Add(Me.Frame23)
        Me.Frame11.Controls.Add(Me.CRMATR1)
        Me.Frame11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(12, 16)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Size = New System.Drawing.Size(953, 97)
        Me.Frame11.TabIndex = 39
        Me.Frame11.TabStop = False
        Me.Frame11.Text = "Filtros"
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me.cboEvento)
        Me.Frame12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(788, 16)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.Size = New System.Drawing.Size(153, 69)
        Me.Frame12.TabIndex = 47
        Me.Frame12.TabStop = False
        Me.Frame12.Text = "Eventos Importados"
        '
        'cboEvento
        '
        Me.cboEvento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEvento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboEvento.Location = New System.Drawing.Point(12, 32)
        Me.cboEvento.Name = "cboEvento"
        Me.cboEvento.Size = New System.Drawing.Size(130, 21)
        Me.cboEvento.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboEvento.TabIndex = 48
        '
        'Frame23
        '
        Me.Frame23.BackColor = System.Drawing.SystemColors.Control
        Me.Frame23.Controls.Add(Me.txeDataInicialHist)
        Me.Frame23.Controls.Add(Me.txeDataFinalHist)
        Me.Frame23.Controls.Add(Me.Label15)
        Me.Frame23.Controls.Add(Me.Label14)
        Me.Frame23.Controls.Add(Me.Label11)
        Me.Frame23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame23.Location = New System.Drawing.Point(584, 16)
        Me.Frame23.Name = "Frame23"
        Me.Frame23.Size = New System.Drawing.Size(193, 69)
        Me.Frame23.TabIndex = 41
        Me.Frame23.TabStop = False
        Me.Frame23.Text = "Período de Importação"
        '
        'txeDataInicialHist
        '
        Me.txeDataInicialHist.AllowPromptAsInput = False
        Me.txeDataInicialHist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDataInicialHist.HidePromptOnLeave = True
        Me.txeDataInicialHist.Location = New System.Drawing.Point(12, 32)
        Me.txeDataInicialHist.Mask = "##/##/####"
        Me.txeDataInicialHist.Name = "txeDataInicialHist"
        Me.txeDataInicialHist.ResetOnPrompt = False
        Me.txeDataInicialHist.ResetOnSpace = False
        Me.txeDataInicialHist.Size = New System.Drawing.Size(73, 20)
        Me.txeDataInicialHist.TabIndex = 42
        Me.txeDataInicialHist.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txeDataFinalHist
        '
        Me.txeDataFinalHist.AllowPromptAsInput = False
        Me.txeDataFinalHist.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDataFinalHist.HidePromptOnLeave = True
        Me.txeDataFinalHist.Location = New System.Drawing.Point(108, 32)
        Me.txeDataFinalHist.Mask = "##/##/####"
        Me.txeDataFinalHist.Name = "txeDataFinalHist"
        Me.txeDataFinalHist.ResetOnPrompt = False
        Me.txeDataFinalHist.ResetOnSpace = False
        Me.txeDataFinalHist.Size = New System.Drawing.Size(73, 20)
        Me.txeDataFinalHist.TabIndex = 43
        Me.txeDataFinalHist.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(12, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 13)
        Me.Label15.TabIndex = 46
        Me.Label15.Text = "Data Inicial"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(108, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 13)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "Data Final"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(92, 36)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(13, 13)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "à"
        '
        'CRMATR1
        '
        Me.CRMATR1.BackColor = System.Drawing.SystemColors.Control
        Me.CRMATR1.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.CRMATR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CRMATR1.Location = New System.Drawing.Point(12, 12)
        Me.CRMATR1.MaximumSize = New System.Drawing.Size(694, 98)
        Me.CRMATR1.MinimumSize = New System.Drawing.Size(414, 76)
        Me.CRMATR1.Name = "CRMATR1"
        Me.CRMATR1.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbPixels
        Me.CRMATR1.Size = New System.Drawing.Size(566, 76)
        Me.CRMATR1.TabIndex = 48
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.lstProcessado)
        Me.Frame10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(12, 260)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Size = New System.Drawing.Size(953, 193)
        Me.Frame10.TabIndex = 37
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "Log do Processamento"
        '
        'lstProcessado
        '
        Me.lstProcessado.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstProcessado.ItemHeight = 14
        Me.lstProcessado.Location = New System.Drawing.Point(12, 20)
        Me.lstProcessado.Name = "lstProcessado"
        Me.lstProcessado.OLEDragMode = VBLibrary.VBRUN.OLEDragConstants.vbOLEDragAutomatic
        Me.lstProcessado.Size = New System.Drawing.Size(929, 158)
        Me.lstProcessado.TabIndex = 38
        '
        'grdIntegra
        '
        Me.grdIntegra.AllowBigSelection = False
        Me.grdIntegra.AllowUserResizing = VBLibrary.MSFlexGridLib.AllowUserResizeSettings.flexResizeColumns
        Me.grdIntegra.Appearance = VBLibrary.MSFlexGridLib.AppearanceSettings.flexFlat
        Me.grdIntegra.BackColorBkg = System.Drawing.Color.Empty
        Me.grdIntegra.BackColorFixed = System.Drawing.Color.Empty
        Me.grdIntegra.BackColorSel = System.Drawing.Color.Empty
        Me.grdIntegra.BorderStyle = VBLibrary.MSFlexGridLib.BorderStyleSettings.flexBorderNone
        Me.grdIntegra.FixedCols = 0
        Me.grdIntegra.FocusRect = VBLibrary.MSFlexGridLib.FocusRectSettings.flexFocusNone
        Me.grdIntegra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdIntegra.ForeColorFixed = System.Drawing.Color.Empty
        Me.grdIntegra.ForeColorSel = System.Drawing.Color.Empty
        Me.grdIntegra.FormatString = Nothing
        Me.grdIntegra.GridColor = System.Drawing.Color.Empty
        Me.grdIntegra.GridColorFixed = System.Drawing.Color.Empty
        Me.grdIntegra.GridLines = VBLibrary.MSFlexGridLib.GridLineSettings.flexGridNone
        Me.grdIntegra.GridLinesFixed = VBLibrary.MSFlexGridLib.GridLineSettings.flexGridNone
        Me.grdIntegra.GridLineWidth = CType(0, Short)
        Me.grdIntegra.HighLight = VBLibrary.MSFlexGridLib.HighLightSettings.flexHighlightNever
        Me.grdIntegra.Location = New System.Drawing.Point(12, 124)
        Me.grdIntegra.Name = "grdIntegra"
        Me.grdIntegra.Redraw = False
        Me.grdIntegra.Rows = 3
        Me.grdIntegra.SelectionMode = VBLibrary.MSFlexGridLib.SelectionModeSettings.flexSelectionByRow
        Me.grdIntegra.Size = New System.Drawing.Size(953, 133)
        Me.grdIntegra.TabIndex = 49
        '
        'CRTBAR1
        '
        Me.CRTBAR1.BackColor = System.Drawing.SystemColors.Control
        Me.CRTBAR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CRTBAR1.Location = New System.Drawing.Point(0, 48)
        Me.CRTBAR1.Name = "CRTBAR1"
        Me.CRTBAR1.Size = New System.Drawing.Size(507, 39)
        Me.CRTBAR1.TabIndex = 3
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.Picture1.Controls.Add(Me.lblTitulo)
        Me.Picture1.Controls.Add(Me.lblDescrTitulo)
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(1019, 49)
        Me.Picture1.TabIndex = 0
        '
        'lblTitulo
        '
        Me.lblTitulo.AutoSize = True
        Me.lblTitulo.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitulo.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitulo.Location = New System.Drawing.Point(8, 4)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(251, 13)
        Me.lblTitulo.TabIndex = 1
        Me.lblTitulo.Text = "Integração dos eventos de SST do eSocial"
        '
        'lblDescrTitulo
        '
        Me.lblDescrTitulo.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescrTitulo.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblDescrTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescrTitulo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescrTitulo.Location = New System.Drawing.Point(32, 24)
        Me.lblDescrTitulo.Name = "lblDescrTitulo"
        Me.lblDescrTitulo.Size = New System.Drawing.Size(655, 21)
        Me.lblDescrTitulo.TabIndex = 2
        Me.lblDescrTitulo.Text = "Rotina que importa os dados dos arquivos XML gerados através de sistemas de tercei" & _
            "ros."
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        Me.Timer1.Name6 = "Timer1"
        Me.Timer1.ParentForm = Me
        '
        'f77ESOIntegraSST
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(1019, 593)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.CRTBAR1)
        Me.HelpContextID = 120307000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MDIChild = True
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "f77ESOIntegraSST"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Integração dos eventos de SST do eSocial"
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1.ResumeLayout(False)
        Me.SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        Me.Frame12.ResumeLayout(False)
        Me.Frame23.ResumeLayout(False)
        Me.Frame23.PerformLayout()
        CType(Me.CRMATR1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame10.ResumeLayout(False)
        CType(Me.grdIntegra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CRTBAR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
