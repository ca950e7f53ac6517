Partial Friend Class f77CadBenefPrevid
    Inherits VBLibrary.VB6Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f77CadBenefPrevid))
        Me.Picture1 = New VBLibrary.VB6PictureBox
        Me.Label7 = New VBLibrary.VB6Label
        Me.Label3 = New VBLibrary.VB6Label
        Me.Frame3 = New VBLibrary.VB6Frame
        Me.cmdBusca = New VBLibrary.VB6CommandButton
        Me.Frame2 = New VBLibrary.VB6Frame
        Me.opOrdem_001 = New VBLibrary.VB6OptionButton
        Me.opOrdem_000 = New VBLibrary.VB6OptionButton
        Me.Frame1 = New VBLibrary.VB6Frame
        Me.Frame4 = New VBLibrary.VB6Frame
        Me.opDtEnq_003 = New VBLibrary.VB6OptionButton
        Me.opDtEnq_002 = New VBLibrary.VB6OptionButton
        Me.opDtEnq_001 = New VBLibrary.VB6OptionButton
        Me.opDtEnq_000 = New VBLibrary.VB6OptionButton
        Me.txeDataSelInicio = New VBLibrary.VB6MaskEdBox
        Me.txeDataSelFinal = New VBLibrary.VB6MaskEdBox
        Me.Label1_000 = New VBLibrary.VB6Label
        Me.Label4 = New VBLibrary.VB6Label
        Me.cbFilial = New VBLibrary.VB6ComboBox
        Me.LWMatr = New VBLibrary.VB6TreeView
        Me.PL1 = New CRPLst80.PL
        Me.CRTBAR1 = New CRToolBar80.CRTBAR
        Me.frBenef = New VBLibrary.VB6Frame
        Me.SSTab1 = New VBLibrary.VB6SSTab
        Me.SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.VB6Frame3 = New VBLibrary.VB6Frame
        Me.chkIndDecJud = New VBLibrary.VB6CheckBox
        Me.VB6Label7 = New VBLibrary.VB6Label
        Me.txeDtPublic = New VBLibrary.VB6MaskEdBox
        Me.cbIndSitBenef = New VBLibrary.VB6ComboBox
        Me.VB6Label6 = New VBLibrary.VB6Label
        Me.cbTpPlanRP = New VBLibrary.VB6ComboBox
        Me.Label72_041 = New VBLibrary.VB6Label
        Me.txTipoBenef = New VBLibrary.VB6TextBox
        Me.cmdPLst_000 = New VBLibrary.VB6CommandButton
        Me.Frame6 = New VBLibrary.VB6Frame
        Me.txMatrESocial = New VBLibrary.VB6TextBox
        Me.txeCNPJOrigem = New VBLibrary.VB6MaskEdBox
        Me.Label14 = New VBLibrary.VB6Label
        Me.Label12 = New VBLibrary.VB6Label
        Me.txNroSeq = New VBLibrary.VB6TextBox
        Me.txNroBenef = New VBLibrary.VB6TextBox
        Me.CRMATR1 = New CRSelMat80.CRMATR
        Me.txeDataInicio = New VBLibrary.VB6MaskEdBox
        Me.Label16 = New VBLibrary.VB6Label
        Me.lblNomeBenef = New VBLibrary.VB6Label
        Me.Label13 = New VBLibrary.VB6Label
        Me.Label1_001 = New VBLibrary.VB6Label
        Me.Label2_000 = New VBLibrary.VB6Label
        Me.SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.VB6Frame5 = New VBLibrary.VB6Frame
        Me.txMDObservacao = New VBLibrary.VB6TextBox
        Me.VB6Label15 = New VBLibrary.VB6Label
        Me.txMDnrBeneficioAnt = New VBLibrary.VB6TextBox
        Me.VB6Label14 = New VBLibrary.VB6Label
        Me.txeMDCpfAnt = New VBLibrary.VB6MaskEdBox
        Me.VB6Label13 = New VBLibrary.VB6Label
        Me.txeMDdtAltCPF = New VBLibrary.VB6MaskEdBox
        Me.VB6Label12 = New VBLibrary.VB6Label
        Me.VB6Frame4 = New VBLibrary.VB6Frame
        Me.txSAObservacao = New VBLibrary.VB6TextBox
        Me.VB6Label11 = New VBLibrary.VB6Label
        Me.txeSAdtTransf = New VBLibrary.VB6MaskEdBox
        Me.VB6Label10 = New VBLibrary.VB6Label
        Me.txSAnrBeneficioAnt = New VBLibrary.VB6TextBox
        Me.VB6Label9 = New VBLibrary.VB6Label
        Me.txeSACnpjOrgaoAnt = New VBLibrary.VB6MaskEdBox
        Me.VB6Label8 = New VBLibrary.VB6Label
        Me.Label2_002 = New VBLibrary.VB6Label
        Me.txDescrSitOrigem = New VBLibrary.VB6TextBox
        Me.Frame5 = New VBLibrary.VB6Frame
        Me.txePenMorteCpfInst = New VBLibrary.VB6MaskEdBox
        Me.txePenMorteDtObito = New VBLibrary.VB6MaskEdBox
        Me.Label10 = New VBLibrary.VB6Label
        Me.Label11 = New VBLibrary.VB6Label
        Me.frTpPenMorte = New VBLibrary.VB6Frame
        Me.opTpPenMorte_002 = New VBLibrary.VB6OptionButton
        Me.opTpPenMorte_001 = New VBLibrary.VB6OptionButton
        Me.opTpPenMorte_000 = New VBLibrary.VB6OptionButton
        Me.SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.VB6Frame1 = New VBLibrary.VB6Frame
        Me.lblMotivoCessacaoAnterior = New VBLibrary.VB6Label
        Me.lbAvisoCessaçãoAnterior = New VBLibrary.VB6Label
        Me.cmdPLst_002 = New VBLibrary.VB6CommandButton
        Me.txMotivoFimAnterior = New VBLibrary.VB6TextBox
        Me.VB6Label2 = New VBLibrary.VB6Label
        Me.VB6Label1 = New VBLibrary.VB6Label
        Me.txeDtTermBenefAnterior = New VBLibrary.VB6MaskEdBox
        Me.txDescrSuspensao = New VBLibrary.VB6TextBox
        Me.Label2_003 = New VBLibrary.VB6Label
        Me.frSuspBenef = New VBLibrary.VB6Frame
        Me.opMtvSuspensao_002 = New VBLibrary.VB6OptionButton
        Me.opMtvSuspensao_001 = New VBLibrary.VB6OptionButton
        Me.opMtvSuspensao_000 = New VBLibrary.VB6OptionButton
        Me.Frame10 = New VBLibrary.VB6Frame
        Me.chkIndSuspensao = New VBLibrary.VB6CheckBox
        Me.Frame7 = New VBLibrary.VB6Frame
        Me.txeDataAlteracao = New VBLibrary.VB6MaskEdBox
        Me.Label6 = New VBLibrary.VB6Label
        Me.Frame8 = New VBLibrary.VB6Frame
        Me.txeSUNovoCpf = New VBLibrary.VB6MaskEdBox
        Me.VB6Label17 = New VBLibrary.VB6Label
        Me.txeSUCnpjOrgaoSuc = New VBLibrary.VB6MaskEdBox
        Me.VB6Label16 = New VBLibrary.VB6Label
        Me.cmdPLst_001 = New VBLibrary.VB6CommandButton
        Me.txMotivoFim = New VBLibrary.VB6TextBox
        Me.txeDataFim = New VBLibrary.VB6MaskEdBox
        Me.Label8 = New VBLibrary.VB6Label
        Me.Label9 = New VBLibrary.VB6Label
        Me.lblMotivoCessacao = New VBLibrary.VB6Label
        Me.VB6Frame2 = New VBLibrary.VB6Frame
        Me.VB6Label4 = New VBLibrary.VB6Label
        Me.txeDtEfeitReativ = New VBLibrary.VB6MaskEdBox
        Me.txeDtEfetivReativ = New VBLibrary.VB6MaskEdBox
        Me.VB6Label3 = New VBLibrary.VB6Label
        Me.VB6Label5 = New VBLibrary.VB6Label
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.PL1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CRTBAR1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frBenef.SuspendLayout()
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1.SuspendLayout()
        Me.SSTab1_TabPage0.SuspendLayout()
        Me.VB6Frame3.SuspendLayout()
        Me.Frame6.SuspendLayout()
        CType(Me.CRMATR1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1_TabPage1.SuspendLayout()
        Me.VB6Frame5.SuspendLayout()
        Me.VB6Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.frTpPenMorte.SuspendLayout()
        Me.SSTab1_TabPage2.SuspendLayout()
        Me.VB6Frame1.SuspendLayout()
        Me.frSuspBenef.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.VB6Frame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.AutoRedraw = True
        Me.Picture1.AutoSize = True
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.Picture1.Controls.Add(Me.Label7)
        Me.Picture1.Controls.Add(Me.Label3)
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(1019, 49)
        Me.Picture1.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(231, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Cadastro de Benefícios Previdenciários"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(24, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(267, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Registro e manutenção dos benefícios previdenciários."
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.cmdBusca)
        Me.Frame3.Controls.Add(Me.Frame2)
        Me.Frame3.Controls.Add(Me.Frame1)
        Me.Frame3.Controls.Add(Me.cbFilial)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(408, 88)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(604, 149)
        Me.Frame3.TabIndex = 3
        Me.Frame3.TabStop = False
        '
        'cmdBusca
        '
        Me.cmdBusca.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBusca.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdBusca.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBusca.Location = New System.Drawing.Point(373, 114)
        Me.cmdBusca.Name = "cmdBusca"
        Me.cmdBusca.Size = New System.Drawing.Size(221, 22)
        Me.cmdBusca.TabIndex = 24
        Me.cmdBusca.Text = "Busca"
        Me.cmdBusca.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.opOrdem_001)
        Me.Frame2.Controls.Add(Me.opOrdem_000)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(373, 10)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(208, 29)
        Me.Frame2.TabIndex = 39
        Me.Frame2.TabStop = False
        '
        'opOrdem_001
        '
        Me.opOrdem_001.BackColor = System.Drawing.SystemColors.Control
        Me.opOrdem_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opOrdem_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opOrdem_001.Location = New System.Drawing.Point(118, 8)
        Me.opOrdem_001.Name = "opOrdem_001"
        Me.opOrdem_001.Size = New System.Drawing.Size(78, 18)
        Me.opOrdem_001.TabIndex = 41
        Me.opOrdem_001.TabStop = True
        Me.opOrdem_001.Text = "Matrícula"
        Me.opOrdem_001.UseVisualStyleBackColor = False
        '
        'opOrdem_000
        '
        Me.opOrdem_000.BackColor = System.Drawing.SystemColors.Control
        Me.opOrdem_000.Checked = True
        Me.opOrdem_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opOrdem_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opOrdem_000.Location = New System.Drawing.Point(11, 8)
        Me.opOrdem_000.Name = "opOrdem_000"
        Me.opOrdem_000.Size = New System.Drawing.Size(82, 18)
        Me.opOrdem_000.TabIndex = 40
        Me.opOrdem_000.TabStop = True
        Me.opOrdem_000.Text = "Alfabética"
        Me.opOrdem_000.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Frame4)
        Me.Frame1.Controls.Add(Me.txeDataSelInicio)
        Me.Frame1.Controls.Add(Me.txeDataSelFinal)
        Me.Frame1.Controls.Add(Me.Label1_000)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(12, 44)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(349, 93)
        Me.Frame1.TabIndex = 14
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Seleção de Datas"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.opDtEnq_003)
        Me.Frame4.Controls.Add(Me.opDtEnq_002)
        Me.Frame4.Controls.Add(Me.opDtEnq_001)
        Me.Frame4.Controls.Add(Me.opDtEnq_000)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(12, 44)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(325, 41)
        Me.Frame4.TabIndex = 19
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Enquadramento de Datas"
        '
        'opDtEnq_003
        '
        Me.opDtEnq_003.BackColor = System.Drawing.SystemColors.Control
        Me.opDtEnq_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opDtEnq_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opDtEnq_003.Location = New System.Drawing.Point(230, 18)
        Me.opDtEnq_003.Name = "opDtEnq_003"
        Me.opDtEnq_003.Size = New System.Drawing.Size(84, 17)
        Me.opDtEnq_003.TabIndex = 23
        Me.opDtEnq_003.TabStop = True
        Me.opDtEnq_003.Text = "Reativação"
        Me.opDtEnq_003.UseVisualStyleBackColor = False
        '
        'opDtEnq_002
        '
        Me.opDtEnq_002.BackColor = System.Drawing.SystemColors.Control
        Me.opDtEnq_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opDtEnq_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opDtEnq_002.Location = New System.Drawing.Point(160, 18)
        Me.opDtEnq_002.Name = "opDtEnq_002"
        Me.opDtEnq_002.Size = New System.Drawing.Size(48, 17)
        Me.opDtEnq_002.TabIndex = 22
        Me.opDtEnq_002.TabStop = True
        Me.opDtEnq_002.Text = "Fim"
        Me.opDtEnq_002.UseVisualStyleBackColor = False
        '
        'opDtEnq_001
        '
        Me.opDtEnq_001.BackColor = System.Drawing.SystemColors.Control
        Me.opDtEnq_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opDtEnq_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opDtEnq_001.Location = New System.Drawing.Point(75, 18)
        Me.opDtEnq_001.Name = "opDtEnq_001"
        Me.opDtEnq_001.Size = New System.Drawing.Size(73, 17)
        Me.opDtEnq_001.TabIndex = 21
        Me.opDtEnq_001.TabStop = True
        Me.opDtEnq_001.Text = "Alteração"
        Me.opDtEnq_001.UseVisualStyleBackColor = False
        '
        'opDtEnq_000
        '
        Me.opDtEnq_000.BackColor = System.Drawing.SystemColors.Control
        Me.opDtEnq_000.Checked = True
        Me.opDtEnq_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opDtEnq_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opDtEnq_000.Location = New System.Drawing.Point(9, 18)
        Me.opDtEnq_000.Name = "opDtEnq_000"
        Me.opDtEnq_000.Size = New System.Drawing.Size(55, 17)
        Me.opDtEnq_000.TabIndex = 20
        Me.opDtEnq_000.TabStop = True
        Me.opDtEnq_000.Text = "Início"
        Me.opDtEnq_000.UseVisualStyleBackColor = False
        '
        'txeDataSelInicio
        '
        Me.txeDataSelInicio.AllowPromptAsInput = False
        Me.txeDataSelInicio.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludePrompt
        Me.txeDataSelInicio.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDataSelInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDataSelInicio.HidePromptOnLeave = True
        Me.txeDataSelInicio.Location = New System.Drawing.Point(56, 20)
        Me.txeDataSelInicio.Mask = "##/##/####"
        Me.txeDataSelInicio.Name = "txeDataSelInicio"
        Me.txeDataSelInicio.ResetOnPrompt = False
        Me.txeDataSelInicio.ResetOnSpace = False
        Me.txeDataSelInicio.Size = New System.Drawing.Size(81, 20)
        Me.txeDataSelInicio.TabIndex = 15
        Me.txeDataSelInicio.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'txeDataSelFinal
        '
        Me.txeDataSelFinal.AllowPromptAsInput = False
        Me.txeDataSelFinal.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludePrompt
        Me.txeDataSelFinal.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDataSelFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDataSelFinal.HidePromptOnLeave = True
        Me.txeDataSelFinal.Location = New System.Drawing.Point(224, 20)
        Me.txeDataSelFinal.Mask = "##/##/####"
        Me.txeDataSelFinal.Name = "txeDataSelFinal"
        Me.txeDataSelFinal.ResetOnPrompt = False
        Me.txeDataSelFinal.ResetOnSpace = False
        Me.txeDataSelFinal.Size = New System.Drawing.Size(81, 20)
        Me.txeDataSelFinal.TabIndex = 16
        Me.txeDataSelFinal.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        '
        'Label1_000
        '
        Me.Label1_000.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.Label1_000.AutoSize = True
        Me.Label1_000.BackColor = System.Drawing.SystemColors.Window
        Me.Label1_000.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label1_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_000.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1_000.Location = New System.Drawing.Point(190, 23)
        Me.Label1_000.Name = "Label1_000"
        Me.Label1_000.Size = New System.Drawing.Size(29, 13)
        Me.Label1_000.TabIndex = 18
        Me.Label1_000.Text = "Final"
        '
        'Label4
        '
        Me.Label4.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(18, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Início"
        '
        'cbFilial
        '
        Me.cbFilial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFilial.Location = New System.Drawing.Point(12, 16)
        Me.cbFilial.Name = "cbFilial"
        Me.cbFilial.Size = New System.Drawing.Size(353, 21)
        Me.cbFilial.Style = VBLibrary.VBRUN.ComboBoxConstants.VbComboDropDownList
        Me.cbFilial.TabIndex = 13
        '
        'LWMatr
        '
        Me.LWMatr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LWMatr.Indent = 38
        Me.LWMatr.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.TvwManual
        Me.LWMatr.Location = New System.Drawing.Point(8, 96)
        Me.LWMatr.Name = "LWMatr"
        Me.LWMatr.ShowRootLines = False
        Me.LWMatr.Size = New System.Drawing.Size(393, 480)
        Me.LWMatr.TabIndex = 1
        '
        'PL1
        '
        Me.PL1.BackColor = System.Drawing.SystemColors.Control
        Me.PL1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL1.InvisibleAtRuntime = True
        Me.PL1.KeyPreview = True
        Me.PL1.Location = New System.Drawing.Point(348, 77)
        Me.PL1.Name = "PL1"
        Me.PL1.Size = New System.Drawing.Size(22, 22)
        Me.PL1.TabIndex = 7
        '
        'CRTBAR1
        '
        Me.CRTBAR1.Align = VBLibrary.VBRUN.AlignConstants.VbAlignTop
        Me.CRTBAR1.BackColor = System.Drawing.SystemColors.Control
        Me.CRTBAR1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CRTBAR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CRTBAR1.Location = New System.Drawing.Point(0, 49)
        Me.CRTBAR1.Name = "CRTBAR1"
        Me.CRTBAR1.Size = New System.Drawing.Size(1019, 39)
        Me.CRTBAR1.TabIndex = 9
        '
        'frBenef
        '
        Me.frBenef.BackColor = System.Drawing.SystemColors.Control
        Me.frBenef.Controls.Add(Me.SSTab1)
        Me.frBenef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frBenef.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frBenef.Location = New System.Drawing.Point(408, 243)
        Me.frBenef.Name = "frBenef"
        Me.frBenef.Size = New System.Drawing.Size(603, 336)
        Me.frBenef.TabIndex = 21
        Me.frBenef.TabStop = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage2)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(62, 20)
        Me.SSTab1.Location = New System.Drawing.Point(8, 12)
        Me.SSTab1.Multiline = True
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.ShowToolTips = True
        Me.SSTab1.Size = New System.Drawing.Size(595, 319)
        Me.SSTab1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.SSTab1.Tab = 0
        Me.SSTab1.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.SSTab1.TabIndex = 21
        Me.SSTab1.TabMaxWidth = 0!
        '
        'SSTab1_TabPage0
        '
        Me.SSTab1_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Frame3)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label7)
        Me.SSTab1_TabPage0.Controls.Add(Me.txeDtPublic)
        Me.SSTab1_TabPage0.Controls.Add(Me.cbIndSitBenef)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label6)
        Me.SSTab1_TabPage0.Controls.Add(Me.cbTpPlanRP)
        Me.SSTab1_TabPage0.Controls.Add(Me.Label72_041)
        Me.SSTab1_TabPage0.Controls.Add(Me.txTipoBenef)
        Me.SSTab1_TabPage0.Controls.Add(Me.cmdPLst_000)
        Me.SSTab1_TabPage0.Controls.Add(Me.Frame6)
        Me.SSTab1_TabPage0.Controls.Add(Me.txNroSeq)
        Me.SSTab1_TabPage0.Controls.Add(Me.txNroBenef)
        Me.SSTab1_TabPage0.Controls.Add(Me.CRMATR1)
        Me.SSTab1_TabPage0.Controls.Add(Me.txeDataInicio)
        Me.SSTab1_TabPage0.Controls.Add(Me.Label16)
        Me.SSTab1_TabPage0.Controls.Add(Me.lblNomeBenef)
        Me.SSTab1_TabPage0.Controls.Add(Me.Label13)
        Me.SSTab1_TabPage0.Controls.Add(Me.Label1_001)
        Me.SSTab1_TabPage0.Controls.Add(Me.Label2_000)
        Me.SSTab1_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage0.Name = "SSTab1_TabPage0"
        Me.SSTab1_TabPage0.Size = New System.Drawing.Size(587, 291)
        Me.SSTab1_TabPage0.TabIndex = 0
        Me.SSTab1_TabPage0.Text = "Benefício"
        '
        'VB6Frame3
        '
        Me.VB6Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Frame3.Controls.Add(Me.chkIndDecJud)
        Me.VB6Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Frame3.Location = New System.Drawing.Point(308, 239)
        Me.VB6Frame3.Name = "VB6Frame3"
        Me.VB6Frame3.Size = New System.Drawing.Size(266, 35)
        Me.VB6Frame3.TabIndex = 89
        Me.VB6Frame3.TabStop = False
        '
        'chkIndDecJud
        '
        Me.chkIndDecJud.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDecJud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDecJud.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDecJud.Location = New System.Drawing.Point(16, 15)
        Me.chkIndDecJud.Name = "chkIndDecJud"
        Me.chkIndDecJud.Size = New System.Drawing.Size(220, 15)
        Me.chkIndDecJud.TabIndex = 35
        Me.chkIndDecJud.Text = "Concessão por Determinação Judicial"
        Me.chkIndDecJud.UseVisualStyleBackColor = False
        '
        'VB6Label7
        '
        Me.VB6Label7.AutoSize = True
        Me.VB6Label7.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label7.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label7.Location = New System.Drawing.Point(9, 240)
        Me.VB6Label7.Name = "VB6Label7"
        Me.VB6Label7.Size = New System.Drawing.Size(86, 13)
        Me.VB6Label7.TabIndex = 88
        Me.VB6Label7.Text = "Data Publicação"
        '
        'txeDtPublic
        '
        Me.txeDtPublic.AllowPromptAsInput = False
        Me.txeDtPublic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtPublic.HidePromptOnLeave = True
        Me.txeDtPublic.Location = New System.Drawing.Point(10, 257)
        Me.txeDtPublic.Mask = "##/##/####"
        Me.txeDtPublic.Name = "txeDtPublic"
        Me.txeDtPublic.ResetOnPrompt = False
        Me.txeDtPublic.ResetOnSpace = False
        Me.txeDtPublic.Size = New System.Drawing.Size(81, 20)
        Me.txeDtPublic.TabIndex = 34
        Me.txeDtPublic.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'cbIndSitBenef
        '
        Me.cbIndSitBenef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndSitBenef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndSitBenef.Location = New System.Drawing.Point(294, 210)
        Me.cbIndSitBenef.Name = "cbIndSitBenef"
        Me.cbIndSitBenef.Size = New System.Drawing.Size(279, 21)
        Me.cbIndSitBenef.Style = VBLibrary.VBRUN.ComboBoxConstants.VbComboDropDownList
        Me.cbIndSitBenef.TabIndex = 33
        '
        'VB6Label6
        '
        Me.VB6Label6.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label6.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label6.Location = New System.Drawing.Point(289, 195)
        Me.VB6Label6.Name = "VB6Label6"
        Me.VB6Label6.Size = New System.Drawing.Size(227, 17)
        Me.VB6Label6.TabIndex = 85
        Me.VB6Label6.Text = "Situação do Benefício no Órgão Declarante"
        '
        'cbTpPlanRP
        '
        Me.cbTpPlanRP.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTpPlanRP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTpPlanRP.Location = New System.Drawing.Point(9, 210)
        Me.cbTpPlanRP.Name = "cbTpPlanRP"
        Me.cbTpPlanRP.Size = New System.Drawing.Size(271, 21)
        Me.cbTpPlanRP.Style = VBLibrary.VBRUN.ComboBoxConstants.VbComboDropDownList
        Me.cbTpPlanRP.TabIndex = 32
        '
        'Label72_041
        '
        Me.Label72_041.BackColor = System.Drawing.SystemColors.Control
        Me.Label72_041.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label72_041.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72_041.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label72_041.Location = New System.Drawing.Point(6, 194)
        Me.Label72_041.Name = "Label72_041"
        Me.Label72_041.Size = New System.Drawing.Size(154, 17)
        Me.Label72_041.TabIndex = 58
        Me.Label72_041.Text = "Tipo de Segregação da Massa"
        '
        'txTipoBenef
        '
        Me.txTipoBenef.Enabled = False
        Me.txTipoBenef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txTipoBenef.Location = New System.Drawing.Point(9, 165)
        Me.txTipoBenef.Name = "txTipoBenef"
        Me.txTipoBenef.Size = New System.Drawing.Size(73, 20)
        Me.txTipoBenef.TabIndex = 38
        Me.txTipoBenef.TabStop = False
        '
        'cmdPLst_000
        '
        Me.cmdPLst_000.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPLst_000.DisabledPicture = CType(resources.GetObject("cmdPLst_000.DisabledPicture"), System.Drawing.Image)
        Me.cmdPLst_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPLst_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPLst_000.Location = New System.Drawing.Point(85, 164)
        Me.cmdPLst_000.Name = "cmdPLst_000"
        Me.cmdPLst_000.Picture = CType(resources.GetObject("cmdPLst_000.Picture"), System.Drawing.Image)
        Me.cmdPLst_000.Size = New System.Drawing.Size(24, 22)
        Me.cmdPLst_000.TabIndex = 31
        Me.cmdPLst_000.Text = "..."
        Me.cmdPLst_000.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.txMatrESocial)
        Me.Frame6.Controls.Add(Me.txeCNPJOrigem)
        Me.Frame6.Controls.Add(Me.Label14)
        Me.Frame6.Controls.Add(Me.Label12)
        Me.Frame6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(424, 4)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(157, 93)
        Me.Frame6.TabIndex = 29
        Me.Frame6.TabStop = False
        '
        'txMatrESocial
        '
        Me.txMatrESocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txMatrESocial.Location = New System.Drawing.Point(9, 24)
        Me.txMatrESocial.MaxLength = 30
        Me.txMatrESocial.Name = "txMatrESocial"
        Me.txMatrESocial.Size = New System.Drawing.Size(141, 20)
        Me.txMatrESocial.TabIndex = 26
        '
        'txeCNPJOrigem
        '
        Me.txeCNPJOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeCNPJOrigem.HidePromptOnLeave = True
        Me.txeCNPJOrigem.Location = New System.Drawing.Point(9, 64)
        Me.txeCNPJOrigem.Name = "txeCNPJOrigem"
        Me.txeCNPJOrigem.ResetOnPrompt = False
        Me.txeCNPJOrigem.ResetOnSpace = False
        Me.txeCNPJOrigem.Size = New System.Drawing.Size(141, 20)
        Me.txeCNPJOrigem.TabIndex = 27
        Me.txeCNPJOrigem.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(6, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(70, 13)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "CNPJ Origem"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(6, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(147, 13)
        Me.Label12.TabIndex = 30
        Me.Label12.Text = "Matr.Serv./Militar Sistema RH"
        '
        'txNroSeq
        '
        Me.txNroSeq.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.txNroSeq.Enabled = False
        Me.txNroSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txNroSeq.Location = New System.Drawing.Point(10, 117)
        Me.txNroSeq.Name = "txNroSeq"
        Me.txNroSeq.Size = New System.Drawing.Size(91, 20)
        Me.txNroSeq.TabIndex = 28
        Me.txNroSeq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txNroBenef
        '
        Me.txNroBenef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txNroBenef.Location = New System.Drawing.Point(160, 117)
        Me.txNroBenef.MaxLength = 20
        Me.txNroBenef.Name = "txNroBenef"
        Me.txNroBenef.Size = New System.Drawing.Size(214, 20)
        Me.txNroBenef.TabIndex = 29
        '
        'CRMATR1
        '
        Me.CRMATR1.BackColor = System.Drawing.SystemColors.Control
        Me.CRMATR1.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.CRMATR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CRMATR1.Location = New System.Drawing.Point(9, 5)
        Me.CRMATR1.MaximumSize = New System.Drawing.Size(694, 98)
        Me.CRMATR1.MinimumSize = New System.Drawing.Size(414, 76)
        Me.CRMATR1.Name = "CRMATR1"
        Me.CRMATR1.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbPixels
        Me.CRMATR1.Size = New System.Drawing.Size(414, 98)
        Me.CRMATR1.TabIndex = 25
        '
        'txeDataInicio
        '
        Me.txeDataInicio.AllowPromptAsInput = False
        Me.txeDataInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDataInicio.HidePromptOnLeave = True
        Me.txeDataInicio.Location = New System.Drawing.Point(434, 117)
        Me.txeDataInicio.Mask = "##/##/####"
        Me.txeDataInicio.Name = "txeDataInicio"
        Me.txeDataInicio.ResetOnPrompt = False
        Me.txeDataInicio.ResetOnSpace = False
        Me.txeDataInicio.Size = New System.Drawing.Size(77, 20)
        Me.txeDataInicio.TabIndex = 30
        Me.txeDataInicio.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label16
        '
        Me.Label16.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Window
        Me.Label16.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label16.Location = New System.Drawing.Point(6, 149)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 13)
        Me.Label16.TabIndex = 39
        Me.Label16.Text = "Tipo Benefício"
        '
        'lblNomeBenef
        '
        Me.lblNomeBenef.BackColor = System.Drawing.SystemColors.Control
        Me.lblNomeBenef.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.lblNomeBenef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeBenef.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeBenef.Location = New System.Drawing.Point(112, 158)
        Me.lblNomeBenef.Name = "lblNomeBenef"
        Me.lblNomeBenef.Size = New System.Drawing.Size(462, 28)
        Me.lblNomeBenef.TabIndex = 36
        Me.lblNomeBenef.Text = "blbNomeBenef"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(430, 104)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(60, 13)
        Me.Label13.TabIndex = 35
        Me.Label13.Text = "Data Início"
        '
        'Label1_001
        '
        Me.Label1_001.AutoSize = True
        Me.Label1_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_001.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label1_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_001.Location = New System.Drawing.Point(7, 103)
        Me.Label1_001.Name = "Label1_001"
        Me.Label1_001.Size = New System.Drawing.Size(97, 13)
        Me.Label1_001.TabIndex = 26
        Me.Label1_001.Text = "Nro.Seql.Benefício"
        '
        'Label2_000
        '
        Me.Label2_000.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.Label2_000.AutoSize = True
        Me.Label2_000.BackColor = System.Drawing.SystemColors.Window
        Me.Label2_000.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label2_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2_000.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2_000.Location = New System.Drawing.Point(156, 103)
        Me.Label2_000.Name = "Label2_000"
        Me.Label2_000.Size = New System.Drawing.Size(108, 13)
        Me.Label2_000.TabIndex = 25
        Me.Label2_000.Text = "Número do Benefício"
        '
        'SSTab1_TabPage1
        '
        Me.SSTab1_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Frame5)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Frame4)
        Me.SSTab1_TabPage1.Controls.Add(Me.Label2_002)
        Me.SSTab1_TabPage1.Controls.Add(Me.txDescrSitOrigem)
        Me.SSTab1_TabPage1.Controls.Add(Me.Frame5)
        Me.SSTab1_TabPage1.Controls.Add(Me.frTpPenMorte)
        Me.SSTab1_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage1.Name = "SSTab1_TabPage1"
        Me.SSTab1_TabPage1.Size = New System.Drawing.Size(587, 291)
        Me.SSTab1_TabPage1.TabIndex = 1
        Me.SSTab1_TabPage1.Text = "Informações Complementares"
        '
        'VB6Frame5
        '
        Me.VB6Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Frame5.Controls.Add(Me.txMDObservacao)
        Me.VB6Frame5.Controls.Add(Me.VB6Label15)
        Me.VB6Frame5.Controls.Add(Me.txMDnrBeneficioAnt)
        Me.VB6Frame5.Controls.Add(Me.VB6Label14)
        Me.VB6Frame5.Controls.Add(Me.txeMDCpfAnt)
        Me.VB6Frame5.Controls.Add(Me.VB6Label13)
        Me.VB6Frame5.Controls.Add(Me.txeMDdtAltCPF)
        Me.VB6Frame5.Controls.Add(Me.VB6Label12)
        Me.VB6Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Frame5.Location = New System.Drawing.Point(9, 209)
        Me.VB6Frame5.Name = "VB6Frame5"
        Me.VB6Frame5.Size = New System.Drawing.Size(564, 76)
        Me.VB6Frame5.TabIndex = 91
        Me.VB6Frame5.TabStop = False
        Me.VB6Frame5.Text = "Mudança de CPF"
        '
        'txMDObservacao
        '
        Me.txMDObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txMDObservacao.Location = New System.Drawing.Point(290, 24)
        Me.txMDObservacao.MaxLength = 255
        Me.txMDObservacao.Multiline = True
        Me.txMDObservacao.Name = "txMDObservacao"
        Me.txMDObservacao.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.VbVertical
        Me.txMDObservacao.Size = New System.Drawing.Size(265, 47)
        Me.txMDObservacao.TabIndex = 49
        '
        'VB6Label15
        '
        Me.VB6Label15.AutoSize = True
        Me.VB6Label15.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label15.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label15.Location = New System.Drawing.Point(286, 8)
        Me.VB6Label15.Name = "VB6Label15"
        Me.VB6Label15.Size = New System.Drawing.Size(65, 13)
        Me.VB6Label15.TabIndex = 89
        Me.VB6Label15.Text = "Observação"
        '
        'txMDnrBeneficioAnt
        '
        Me.txMDnrBeneficioAnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txMDnrBeneficioAnt.Location = New System.Drawing.Point(14, 50)
        Me.txMDnrBeneficioAnt.MaxLength = 20
        Me.txMDnrBeneficioAnt.Name = "txMDnrBeneficioAnt"
        Me.txMDnrBeneficioAnt.Size = New System.Drawing.Size(166, 20)
        Me.txMDnrBeneficioAnt.TabIndex = 47
        '
        'VB6Label14
        '
        Me.VB6Label14.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.VB6Label14.AutoSize = True
        Me.VB6Label14.BackColor = System.Drawing.SystemColors.Window
        Me.VB6Label14.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.VB6Label14.Location = New System.Drawing.Point(11, 36)
        Me.VB6Label14.Name = "VB6Label14"
        Me.VB6Label14.Size = New System.Drawing.Size(108, 13)
        Me.VB6Label14.TabIndex = 64
        Me.VB6Label14.Text = "Número do Benefício"
        '
        'txeMDCpfAnt
        '
        Me.txeMDCpfAnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeMDCpfAnt.HidePromptOnLeave = True
        Me.txeMDCpfAnt.Location = New System.Drawing.Point(81, 13)
        Me.txeMDCpfAnt.Name = "txeMDCpfAnt"
        Me.txeMDCpfAnt.ResetOnPrompt = False
        Me.txeMDCpfAnt.ResetOnSpace = False
        Me.txeMDCpfAnt.Size = New System.Drawing.Size(107, 20)
        Me.txeMDCpfAnt.TabIndex = 46
        Me.txeMDCpfAnt.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'VB6Label13
        '
        Me.VB6Label13.AutoSize = True
        Me.VB6Label13.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label13.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label13.Location = New System.Drawing.Point(12, 16)
        Me.VB6Label13.Name = "VB6Label13"
        Me.VB6Label13.Size = New System.Drawing.Size(66, 13)
        Me.VB6Label13.TabIndex = 62
        Me.VB6Label13.Text = "CPF Anterior"
        '
        'txeMDdtAltCPF
        '
        Me.txeMDdtAltCPF.AllowPromptAsInput = False
        Me.txeMDdtAltCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeMDdtAltCPF.HidePromptOnLeave = True
        Me.txeMDdtAltCPF.Location = New System.Drawing.Point(189, 50)
        Me.txeMDdtAltCPF.Mask = "##/##/####"
        Me.txeMDdtAltCPF.Name = "txeMDdtAltCPF"
        Me.txeMDdtAltCPF.ResetOnPrompt = False
        Me.txeMDdtAltCPF.ResetOnSpace = False
        Me.txeMDdtAltCPF.Size = New System.Drawing.Size(86, 20)
        Me.txeMDdtAltCPF.TabIndex = 48
        Me.txeMDdtAltCPF.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'VB6Label12
        '
        Me.VB6Label12.AutoSize = True
        Me.VB6Label12.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label12.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label12.Location = New System.Drawing.Point(186, 35)
        Me.VB6Label12.Name = "VB6Label12"
        Me.VB6Label12.Size = New System.Drawing.Size(78, 13)
        Me.VB6Label12.TabIndex = 47
        Me.VB6Label12.Text = "Data Alteração"
        '
        'VB6Frame4
        '
        Me.VB6Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Frame4.Controls.Add(Me.txSAObservacao)
        Me.VB6Frame4.Controls.Add(Me.VB6Label11)
        Me.VB6Frame4.Controls.Add(Me.txeSAdtTransf)
        Me.VB6Frame4.Controls.Add(Me.VB6Label10)
        Me.VB6Frame4.Controls.Add(Me.txSAnrBeneficioAnt)
        Me.VB6Frame4.Controls.Add(Me.VB6Label9)
        Me.VB6Frame4.Controls.Add(Me.txeSACnpjOrgaoAnt)
        Me.VB6Frame4.Controls.Add(Me.VB6Label8)
        Me.VB6Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Frame4.Location = New System.Drawing.Point(10, 124)
        Me.VB6Frame4.Name = "VB6Frame4"
        Me.VB6Frame4.Size = New System.Drawing.Size(563, 83)
        Me.VB6Frame4.TabIndex = 90
        Me.VB6Frame4.TabStop = False
        Me.VB6Frame4.Text = "Transferência de Benefício"
        '
        'txSAObservacao
        '
        Me.txSAObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSAObservacao.Location = New System.Drawing.Point(289, 27)
        Me.txSAObservacao.MaxLength = 255
        Me.txSAObservacao.Multiline = True
        Me.txSAObservacao.Name = "txSAObservacao"
        Me.txSAObservacao.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.VbVertical
        Me.txSAObservacao.Size = New System.Drawing.Size(264, 47)
        Me.txSAObservacao.TabIndex = 45
        '
        'VB6Label11
        '
        Me.VB6Label11.AutoSize = True
        Me.VB6Label11.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label11.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label11.Location = New System.Drawing.Point(288, 13)
        Me.VB6Label11.Name = "VB6Label11"
        Me.VB6Label11.Size = New System.Drawing.Size(65, 13)
        Me.VB6Label11.TabIndex = 65
        Me.VB6Label11.Text = "Observação"
        '
        'txeSAdtTransf
        '
        Me.txeSAdtTransf.AllowPromptAsInput = False
        Me.txeSAdtTransf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeSAdtTransf.HidePromptOnLeave = True
        Me.txeSAdtTransf.Location = New System.Drawing.Point(188, 55)
        Me.txeSAdtTransf.Mask = "##/##/####"
        Me.txeSAdtTransf.Name = "txeSAdtTransf"
        Me.txeSAdtTransf.ResetOnPrompt = False
        Me.txeSAdtTransf.ResetOnSpace = False
        Me.txeSAdtTransf.Size = New System.Drawing.Size(89, 20)
        Me.txeSAdtTransf.TabIndex = 44
        Me.txeSAdtTransf.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'VB6Label10
        '
        Me.VB6Label10.AutoSize = True
        Me.VB6Label10.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label10.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label10.Location = New System.Drawing.Point(185, 41)
        Me.VB6Label10.Name = "VB6Label10"
        Me.VB6Label10.Size = New System.Drawing.Size(98, 13)
        Me.VB6Label10.TabIndex = 64
        Me.VB6Label10.Text = "Data Transferência"
        '
        'txSAnrBeneficioAnt
        '
        Me.txSAnrBeneficioAnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSAnrBeneficioAnt.Location = New System.Drawing.Point(16, 55)
        Me.txSAnrBeneficioAnt.MaxLength = 20
        Me.txSAnrBeneficioAnt.Name = "txSAnrBeneficioAnt"
        Me.txSAnrBeneficioAnt.Size = New System.Drawing.Size(162, 20)
        Me.txSAnrBeneficioAnt.TabIndex = 43
        '
        'VB6Label9
        '
        Me.VB6Label9.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.VB6Label9.AutoSize = True
        Me.VB6Label9.BackColor = System.Drawing.SystemColors.Window
        Me.VB6Label9.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.VB6Label9.Location = New System.Drawing.Point(12, 41)
        Me.VB6Label9.Name = "VB6Label9"
        Me.VB6Label9.Size = New System.Drawing.Size(108, 13)
        Me.VB6Label9.TabIndex = 37
        Me.VB6Label9.Text = "Número do Benefício"
        '
        'txeSACnpjOrgaoAnt
        '
        Me.txeSACnpjOrgaoAnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeSACnpjOrgaoAnt.HidePromptOnLeave = True
        Me.txeSACnpjOrgaoAnt.Location = New System.Drawing.Point(84, 16)
        Me.txeSACnpjOrgaoAnt.Name = "txeSACnpjOrgaoAnt"
        Me.txeSACnpjOrgaoAnt.ResetOnPrompt = False
        Me.txeSACnpjOrgaoAnt.ResetOnSpace = False
        Me.txeSACnpjOrgaoAnt.Size = New System.Drawing.Size(141, 20)
        Me.txeSACnpjOrgaoAnt.TabIndex = 42
        Me.txeSACnpjOrgaoAnt.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'VB6Label8
        '
        Me.VB6Label8.AutoSize = True
        Me.VB6Label8.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label8.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label8.Location = New System.Drawing.Point(8, 15)
        Me.VB6Label8.Name = "VB6Label8"
        Me.VB6Label8.Size = New System.Drawing.Size(70, 13)
        Me.VB6Label8.TabIndex = 34
        Me.VB6Label8.Text = "CNPJ Origem"
        '
        'Label2_002
        '
        Me.Label2_002.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.Label2_002.AutoSize = True
        Me.Label2_002.BackColor = System.Drawing.SystemColors.Window
        Me.Label2_002.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label2_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2_002.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2_002.Location = New System.Drawing.Point(7, 5)
        Me.Label2_002.Name = "Label2_002"
        Me.Label2_002.Size = New System.Drawing.Size(185, 13)
        Me.Label2_002.TabIndex = 88
        Me.Label2_002.Text = "Descrição Situação Origem Benefício"
        '
        'txDescrSitOrigem
        '
        Me.txDescrSitOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDescrSitOrigem.Location = New System.Drawing.Point(10, 22)
        Me.txDescrSitOrigem.MaxLength = 255
        Me.txDescrSitOrigem.Multiline = True
        Me.txDescrSitOrigem.Name = "txDescrSitOrigem"
        Me.txDescrSitOrigem.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.VbVertical
        Me.txDescrSitOrigem.Size = New System.Drawing.Size(565, 46)
        Me.txDescrSitOrigem.TabIndex = 36
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.txePenMorteCpfInst)
        Me.Frame5.Controls.Add(Me.txePenMorteDtObito)
        Me.Frame5.Controls.Add(Me.Label10)
        Me.Frame5.Controls.Add(Me.Label11)
        Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(178, 71)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(395, 51)
        Me.Frame5.TabIndex = 58
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Pensão por Morte"
        '
        'txePenMorteCpfInst
        '
        Me.txePenMorteCpfInst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txePenMorteCpfInst.HidePromptOnLeave = True
        Me.txePenMorteCpfInst.Location = New System.Drawing.Point(86, 20)
        Me.txePenMorteCpfInst.Name = "txePenMorteCpfInst"
        Me.txePenMorteCpfInst.ResetOnPrompt = False
        Me.txePenMorteCpfInst.ResetOnSpace = False
        Me.txePenMorteCpfInst.Size = New System.Drawing.Size(107, 20)
        Me.txePenMorteCpfInst.TabIndex = 40
        Me.txePenMorteCpfInst.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txePenMorteDtObito
        '
        Me.txePenMorteDtObito.AllowPromptAsInput = False
        Me.txePenMorteDtObito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txePenMorteDtObito.HidePromptOnLeave = True
        Me.txePenMorteDtObito.Location = New System.Drawing.Point(297, 20)
        Me.txePenMorteDtObito.Mask = "##/##/####"
        Me.txePenMorteDtObito.Name = "txePenMorteDtObito"
        Me.txePenMorteDtObito.ResetOnPrompt = False
        Me.txePenMorteDtObito.ResetOnSpace = False
        Me.txePenMorteDtObito.Size = New System.Drawing.Size(85, 20)
        Me.txePenMorteDtObito.TabIndex = 41
        Me.txePenMorteDtObito.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(214, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 13)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "Óbito Instituidor"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(8, 23)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "CPF Instituidor"
        '
        'frTpPenMorte
        '
        Me.frTpPenMorte.BackColor = System.Drawing.SystemColors.Control
        Me.frTpPenMorte.Controls.Add(Me.opTpPenMorte_002)
        Me.frTpPenMorte.Controls.Add(Me.opTpPenMorte_001)
        Me.frTpPenMorte.Controls.Add(Me.opTpPenMorte_000)
        Me.frTpPenMorte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frTpPenMorte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frTpPenMorte.Location = New System.Drawing.Point(10, 70)
        Me.frTpPenMorte.Name = "frTpPenMorte"
        Me.frTpPenMorte.Size = New System.Drawing.Size(157, 51)
        Me.frTpPenMorte.TabIndex = 55
        Me.frTpPenMorte.TabStop = False
        Me.frTpPenMorte.Text = "Tipo de Pensão por Morte"
        '
        'opTpPenMorte_002
        '
        Me.opTpPenMorte_002.BackColor = System.Drawing.SystemColors.Control
        Me.opTpPenMorte_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opTpPenMorte_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opTpPenMorte_002.Location = New System.Drawing.Point(106, 32)
        Me.opTpPenMorte_002.Name = "opTpPenMorte_002"
        Me.opTpPenMorte_002.Size = New System.Drawing.Size(46, 17)
        Me.opTpPenMorte_002.TabIndex = 39
        Me.opTpPenMorte_002.TabStop = True
        Me.opTpPenMorte_002.Text = "N/A"
        Me.opTpPenMorte_002.UseVisualStyleBackColor = False
        '
        'opTpPenMorte_001
        '
        Me.opTpPenMorte_001.BackColor = System.Drawing.SystemColors.Control
        Me.opTpPenMorte_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opTpPenMorte_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opTpPenMorte_001.Location = New System.Drawing.Point(16, 33)
        Me.opTpPenMorte_001.Name = "opTpPenMorte_001"
        Me.opTpPenMorte_001.Size = New System.Drawing.Size(95, 17)
        Me.opTpPenMorte_001.TabIndex = 38
        Me.opTpPenMorte_001.TabStop = True
        Me.opTpPenMorte_001.Text = "Temporária"
        Me.opTpPenMorte_001.UseVisualStyleBackColor = False
        '
        'opTpPenMorte_000
        '
        Me.opTpPenMorte_000.BackColor = System.Drawing.SystemColors.Control
        Me.opTpPenMorte_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opTpPenMorte_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opTpPenMorte_000.Location = New System.Drawing.Point(16, 14)
        Me.opTpPenMorte_000.Name = "opTpPenMorte_000"
        Me.opTpPenMorte_000.Size = New System.Drawing.Size(83, 17)
        Me.opTpPenMorte_000.TabIndex = 37
        Me.opTpPenMorte_000.TabStop = True
        Me.opTpPenMorte_000.Text = "Vitalícia"
        Me.opTpPenMorte_000.UseVisualStyleBackColor = False
        '
        'SSTab1_TabPage2
        '
        Me.SSTab1_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Frame1)
        Me.SSTab1_TabPage2.Controls.Add(Me.txDescrSuspensao)
        Me.SSTab1_TabPage2.Controls.Add(Me.Label2_003)
        Me.SSTab1_TabPage2.Controls.Add(Me.frSuspBenef)
        Me.SSTab1_TabPage2.Controls.Add(Me.Frame7)
        Me.SSTab1_TabPage2.Controls.Add(Me.Frame8)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Frame2)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label5)
        Me.SSTab1_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage2.Name = "SSTab1_TabPage2"
        Me.SSTab1_TabPage2.Size = New System.Drawing.Size(587, 291)
        Me.SSTab1_TabPage2.TabIndex = 2
        Me.SSTab1_TabPage2.Text = "Informações Complementares"
        '
        'VB6Frame1
        '
        Me.VB6Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Frame1.Controls.Add(Me.lblMotivoCessacaoAnterior)
        Me.VB6Frame1.Controls.Add(Me.lbAvisoCessaçãoAnterior)
        Me.VB6Frame1.Controls.Add(Me.cmdPLst_002)
        Me.VB6Frame1.Controls.Add(Me.txMotivoFimAnterior)
        Me.VB6Frame1.Controls.Add(Me.VB6Label2)
        Me.VB6Frame1.Controls.Add(Me.VB6Label1)
        Me.VB6Frame1.Controls.Add(Me.txeDtTermBenefAnterior)
        Me.VB6Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Frame1.Location = New System.Drawing.Point(6, 7)
        Me.VB6Frame1.Name = "VB6Frame1"
        Me.VB6Frame1.Size = New System.Drawing.Size(573, 74)
        Me.VB6Frame1.TabIndex = 90
        Me.VB6Frame1.TabStop = False
        Me.VB6Frame1.Text = "Informação Cessação Benefício Anterior ao eSocial"
        '
        'lblMotivoCessacaoAnterior
        '
        Me.lblMotivoCessacaoAnterior.BackColor = System.Drawing.SystemColors.Control
        Me.lblMotivoCessacaoAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotivoCessacaoAnterior.ForeColor = System.Drawing.Color.Blue
        Me.lblMotivoCessacaoAnterior.Location = New System.Drawing.Point(203, 21)
        Me.lblMotivoCessacaoAnterior.Name = "lblMotivoCessacaoAnterior"
        Me.lblMotivoCessacaoAnterior.Size = New System.Drawing.Size(112, 30)
        Me.lblMotivoCessacaoAnterior.TabIndex = 64
        Me.lblMotivoCessacaoAnterior.Text = "lblMotivoCessacaoAnterior"
        '
        'lbAvisoCessaçãoAnterior
        '
        Me.lbAvisoCessaçãoAnterior.BackColor = System.Drawing.SystemColors.Control
        Me.lbAvisoCessaçãoAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbAvisoCessaçãoAnterior.ForeColor = System.Drawing.Color.Blue
        Me.lbAvisoCessaçãoAnterior.Location = New System.Drawing.Point(8, 54)
        Me.lbAvisoCessaçãoAnterior.Name = "lbAvisoCessaçãoAnterior"
        Me.lbAvisoCessaçãoAnterior.Size = New System.Drawing.Size(555, 16)
        Me.lbAvisoCessaçãoAnterior.TabIndex = 63
        Me.lbAvisoCessaçãoAnterior.Text = "Somente se for necessário enviar evento de início de benefício  que cessou antes " & _
            "da obrigatoriedade do eSocial."
        '
        'cmdPLst_002
        '
        Me.cmdPLst_002.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPLst_002.DisabledPicture = CType(resources.GetObject("cmdPLst_002.DisabledPicture"), System.Drawing.Image)
        Me.cmdPLst_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPLst_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPLst_002.Location = New System.Drawing.Point(173, 30)
        Me.cmdPLst_002.Name = "cmdPLst_002"
        Me.cmdPLst_002.Picture = CType(resources.GetObject("cmdPLst_002.Picture"), System.Drawing.Image)
        Me.cmdPLst_002.Size = New System.Drawing.Size(24, 22)
        Me.cmdPLst_002.TabIndex = 51
        Me.cmdPLst_002.Text = "..."
        Me.cmdPLst_002.UseVisualStyleBackColor = False
        '
        'txMotivoFimAnterior
        '
        Me.txMotivoFimAnterior.Enabled = False
        Me.txMotivoFimAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txMotivoFimAnterior.Location = New System.Drawing.Point(114, 31)
        Me.txMotivoFimAnterior.Name = "txMotivoFimAnterior"
        Me.txMotivoFimAnterior.Size = New System.Drawing.Size(57, 20)
        Me.txMotivoFimAnterior.TabIndex = 59
        Me.txMotivoFimAnterior.TabStop = False
        '
        'VB6Label2
        '
        Me.VB6Label2.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.VB6Label2.AutoSize = True
        Me.VB6Label2.BackColor = System.Drawing.SystemColors.Window
        Me.VB6Label2.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.VB6Label2.Location = New System.Drawing.Point(111, 16)
        Me.VB6Label2.Name = "VB6Label2"
        Me.VB6Label2.Size = New System.Drawing.Size(89, 13)
        Me.VB6Label2.TabIndex = 62
        Me.VB6Label2.Text = "Motivo Cessação"
        '
        'VB6Label1
        '
        Me.VB6Label1.AutoSize = True
        Me.VB6Label1.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label1.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label1.Location = New System.Drawing.Point(5, 15)
        Me.VB6Label1.Name = "VB6Label1"
        Me.VB6Label1.Size = New System.Drawing.Size(83, 13)
        Me.VB6Label1.TabIndex = 58
        Me.VB6Label1.Text = "Término Original"
        '
        'txeDtTermBenefAnterior
        '
        Me.txeDtTermBenefAnterior.AllowPromptAsInput = False
        Me.txeDtTermBenefAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtTermBenefAnterior.HidePromptOnLeave = True
        Me.txeDtTermBenefAnterior.Location = New System.Drawing.Point(10, 32)
        Me.txeDtTermBenefAnterior.Mask = "##/##/####"
        Me.txeDtTermBenefAnterior.Name = "txeDtTermBenefAnterior"
        Me.txeDtTermBenefAnterior.ResetOnPrompt = False
        Me.txeDtTermBenefAnterior.ResetOnSpace = False
        Me.txeDtTermBenefAnterior.Size = New System.Drawing.Size(77, 20)
        Me.txeDtTermBenefAnterior.TabIndex = 50
        Me.txeDtTermBenefAnterior.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txDescrSuspensao
        '
        Me.txDescrSuspensao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDescrSuspensao.Location = New System.Drawing.Point(346, 105)
        Me.txDescrSuspensao.MaxLength = 255
        Me.txDescrSuspensao.Multiline = True
        Me.txDescrSuspensao.Name = "txDescrSuspensao"
        Me.txDescrSuspensao.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.VbVertical
        Me.txDescrSuspensao.Size = New System.Drawing.Size(232, 55)
        Me.txDescrSuspensao.TabIndex = 57
        '
        'Label2_003
        '
        Me.Label2_003.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.Label2_003.AutoSize = True
        Me.Label2_003.BackColor = System.Drawing.SystemColors.Window
        Me.Label2_003.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label2_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2_003.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2_003.Location = New System.Drawing.Point(343, 90)
        Me.Label2_003.Name = "Label2_003"
        Me.Label2_003.Size = New System.Drawing.Size(242, 13)
        Me.Label2_003.TabIndex = 88
        Me.Label2_003.Text = "Descr. Suspensão (Obrigatório p/ Outros Motivos)"
        '
        'frSuspBenef
        '
        Me.frSuspBenef.BackColor = System.Drawing.SystemColors.Control
        Me.frSuspBenef.Controls.Add(Me.opMtvSuspensao_002)
        Me.frSuspBenef.Controls.Add(Me.opMtvSuspensao_001)
        Me.frSuspBenef.Controls.Add(Me.opMtvSuspensao_000)
        Me.frSuspBenef.Controls.Add(Me.Frame10)
        Me.frSuspBenef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frSuspBenef.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frSuspBenef.Location = New System.Drawing.Point(119, 86)
        Me.frSuspBenef.Name = "frSuspBenef"
        Me.frSuspBenef.Size = New System.Drawing.Size(217, 74)
        Me.frSuspBenef.TabIndex = 86
        Me.frSuspBenef.TabStop = False
        Me.frSuspBenef.Text = "Suspensão Benefício"
        '
        'opMtvSuspensao_002
        '
        Me.opMtvSuspensao_002.BackColor = System.Drawing.SystemColors.Control
        Me.opMtvSuspensao_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opMtvSuspensao_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opMtvSuspensao_002.Location = New System.Drawing.Point(105, 54)
        Me.opMtvSuspensao_002.Name = "opMtvSuspensao_002"
        Me.opMtvSuspensao_002.Size = New System.Drawing.Size(49, 17)
        Me.opMtvSuspensao_002.TabIndex = 56
        Me.opMtvSuspensao_002.TabStop = True
        Me.opMtvSuspensao_002.Text = "N/A"
        Me.opMtvSuspensao_002.UseVisualStyleBackColor = False
        '
        'opMtvSuspensao_001
        '
        Me.opMtvSuspensao_001.BackColor = System.Drawing.SystemColors.Control
        Me.opMtvSuspensao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opMtvSuspensao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opMtvSuspensao_001.Location = New System.Drawing.Point(105, 36)
        Me.opMtvSuspensao_001.Name = "opMtvSuspensao_001"
        Me.opMtvSuspensao_001.Size = New System.Drawing.Size(97, 16)
        Me.opMtvSuspensao_001.TabIndex = 55
        Me.opMtvSuspensao_001.TabStop = True
        Me.opMtvSuspensao_001.Text = "Outros Motivos"
        Me.opMtvSuspensao_001.UseVisualStyleBackColor = False
        '
        'opMtvSuspensao_000
        '
        Me.opMtvSuspensao_000.BackColor = System.Drawing.SystemColors.Control
        Me.opMtvSuspensao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opMtvSuspensao_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opMtvSuspensao_000.Location = New System.Drawing.Point(105, 17)
        Me.opMtvSuspensao_000.Name = "opMtvSuspensao_000"
        Me.opMtvSuspensao_000.Size = New System.Drawing.Size(103, 16)
        Me.opMtvSuspensao_000.TabIndex = 54
        Me.opMtvSuspensao_000.TabStop = True
        Me.opMtvSuspensao_000.Text = "Não Recadastro"
        Me.opMtvSuspensao_000.UseVisualStyleBackColor = False
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.chkIndSuspensao)
        Me.Frame10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame10.Location = New System.Drawing.Point(8, 19)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Size = New System.Drawing.Size(85, 33)
        Me.Frame10.TabIndex = 72
        Me.Frame10.TabStop = False
        '
        'chkIndSuspensao
        '
        Me.chkIndSuspensao.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndSuspensao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndSuspensao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndSuspensao.Location = New System.Drawing.Point(7, 11)
        Me.chkIndSuspensao.Name = "chkIndSuspensao"
        Me.chkIndSuspensao.Size = New System.Drawing.Size(73, 16)
        Me.chkIndSuspensao.TabIndex = 53
        Me.chkIndSuspensao.Text = "Suspenso"
        Me.ToolTip1.SetToolTip(Me.chkIndSuspensao, "Esta opção gera o CAGED para todas as empresas do Cadastro de Empresas.")
        Me.chkIndSuspensao.UseVisualStyleBackColor = False
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.txeDataAlteracao)
        Me.Frame7.Controls.Add(Me.Label6)
        Me.Frame7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(10, 85)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(100, 75)
        Me.Frame7.TabIndex = 85
        Me.Frame7.TabStop = False
        '
        'txeDataAlteracao
        '
        Me.txeDataAlteracao.AllowPromptAsInput = False
        Me.txeDataAlteracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDataAlteracao.HidePromptOnLeave = True
        Me.txeDataAlteracao.Location = New System.Drawing.Point(11, 37)
        Me.txeDataAlteracao.Mask = "##/##/####"
        Me.txeDataAlteracao.Name = "txeDataAlteracao"
        Me.txeDataAlteracao.ResetOnPrompt = False
        Me.txeDataAlteracao.ResetOnSpace = False
        Me.txeDataAlteracao.Size = New System.Drawing.Size(81, 20)
        Me.txeDataAlteracao.TabIndex = 52
        Me.txeDataAlteracao.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(9, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "Data Alteração"
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.txeSUNovoCpf)
        Me.Frame8.Controls.Add(Me.VB6Label17)
        Me.Frame8.Controls.Add(Me.txeSUCnpjOrgaoSuc)
        Me.Frame8.Controls.Add(Me.VB6Label16)
        Me.Frame8.Controls.Add(Me.cmdPLst_001)
        Me.Frame8.Controls.Add(Me.txMotivoFim)
        Me.Frame8.Controls.Add(Me.txeDataFim)
        Me.Frame8.Controls.Add(Me.Label8)
        Me.Frame8.Controls.Add(Me.Label9)
        Me.Frame8.Controls.Add(Me.lblMotivoCessacao)
        Me.Frame8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame8.Location = New System.Drawing.Point(10, 161)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Size = New System.Drawing.Size(567, 51)
        Me.Frame8.TabIndex = 84
        Me.Frame8.TabStop = False
        '
        'txeSUNovoCpf
        '
        Me.txeSUNovoCpf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeSUNovoCpf.HidePromptOnLeave = True
        Me.txeSUNovoCpf.Location = New System.Drawing.Point(454, 25)
        Me.txeSUNovoCpf.Name = "txeSUNovoCpf"
        Me.txeSUNovoCpf.ResetOnPrompt = False
        Me.txeSUNovoCpf.ResetOnSpace = False
        Me.txeSUNovoCpf.Size = New System.Drawing.Size(107, 20)
        Me.txeSUNovoCpf.TabIndex = 61
        Me.txeSUNovoCpf.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'VB6Label17
        '
        Me.VB6Label17.AutoSize = True
        Me.VB6Label17.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label17.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label17.Location = New System.Drawing.Point(451, 9)
        Me.VB6Label17.Name = "VB6Label17"
        Me.VB6Label17.Size = New System.Drawing.Size(56, 13)
        Me.VB6Label17.TabIndex = 64
        Me.VB6Label17.Text = "Novo CPF"
        '
        'txeSUCnpjOrgaoSuc
        '
        Me.txeSUCnpjOrgaoSuc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeSUCnpjOrgaoSuc.HidePromptOnLeave = True
        Me.txeSUCnpjOrgaoSuc.Location = New System.Drawing.Point(328, 25)
        Me.txeSUCnpjOrgaoSuc.Name = "txeSUCnpjOrgaoSuc"
        Me.txeSUCnpjOrgaoSuc.ResetOnPrompt = False
        Me.txeSUCnpjOrgaoSuc.ResetOnSpace = False
        Me.txeSUCnpjOrgaoSuc.Size = New System.Drawing.Size(121, 20)
        Me.txeSUCnpjOrgaoSuc.TabIndex = 55
        Me.txeSUCnpjOrgaoSuc.Tag = ""
        Me.txeSUCnpjOrgaoSuc.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'VB6Label16
        '
        Me.VB6Label16.AutoSize = True
        Me.VB6Label16.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label16.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label16.Location = New System.Drawing.Point(325, 11)
        Me.VB6Label16.Name = "VB6Label16"
        Me.VB6Label16.Size = New System.Drawing.Size(81, 13)
        Me.VB6Label16.TabIndex = 54
        Me.VB6Label16.Text = "CNPJ Sucessor"
        '
        'cmdPLst_001
        '
        Me.cmdPLst_001.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPLst_001.DisabledPicture = CType(resources.GetObject("cmdPLst_001.DisabledPicture"), System.Drawing.Image)
        Me.cmdPLst_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPLst_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPLst_001.Location = New System.Drawing.Point(171, 26)
        Me.cmdPLst_001.Name = "cmdPLst_001"
        Me.cmdPLst_001.Picture = CType(resources.GetObject("cmdPLst_001.Picture"), System.Drawing.Image)
        Me.cmdPLst_001.Size = New System.Drawing.Size(24, 22)
        Me.cmdPLst_001.TabIndex = 0
        Me.cmdPLst_001.Text = "..."
        Me.cmdPLst_001.UseVisualStyleBackColor = False
        '
        'txMotivoFim
        '
        Me.txMotivoFim.Enabled = False
        Me.txMotivoFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txMotivoFim.Location = New System.Drawing.Point(99, 27)
        Me.txMotivoFim.Name = "txMotivoFim"
        Me.txMotivoFim.Size = New System.Drawing.Size(69, 20)
        Me.txMotivoFim.TabIndex = 48
        Me.txMotivoFim.TabStop = False
        '
        'txeDataFim
        '
        Me.txeDataFim.AllowPromptAsInput = False
        Me.txeDataFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDataFim.HidePromptOnLeave = True
        Me.txeDataFim.Location = New System.Drawing.Point(8, 27)
        Me.txeDataFim.Mask = "##/##/####"
        Me.txeDataFim.Name = "txeDataFim"
        Me.txeDataFim.ResetOnPrompt = False
        Me.txeDataFim.ResetOnSpace = False
        Me.txeDataFim.Size = New System.Drawing.Size(81, 20)
        Me.txeDataFim.TabIndex = 58
        Me.txeDataFim.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(6, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(49, 13)
        Me.Label8.TabIndex = 53
        Me.Label8.Text = "Data Fim"
        '
        'Label9
        '
        Me.Label9.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Window
        Me.Label9.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Location = New System.Drawing.Point(96, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 13)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "Motivo Cessação"
        '
        'lblMotivoCessacao
        '
        Me.lblMotivoCessacao.BackColor = System.Drawing.SystemColors.Control
        Me.lblMotivoCessacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotivoCessacao.ForeColor = System.Drawing.Color.Blue
        Me.lblMotivoCessacao.Location = New System.Drawing.Point(199, 11)
        Me.lblMotivoCessacao.Name = "lblMotivoCessacao"
        Me.lblMotivoCessacao.Size = New System.Drawing.Size(118, 34)
        Me.lblMotivoCessacao.TabIndex = 51
        Me.lblMotivoCessacao.Text = "blbMotivoCessacao"
        '
        'VB6Frame2
        '
        Me.VB6Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Frame2.Controls.Add(Me.VB6Label4)
        Me.VB6Frame2.Controls.Add(Me.txeDtEfeitReativ)
        Me.VB6Frame2.Controls.Add(Me.txeDtEfetivReativ)
        Me.VB6Frame2.Controls.Add(Me.VB6Label3)
        Me.VB6Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Frame2.Location = New System.Drawing.Point(11, 216)
        Me.VB6Frame2.Name = "VB6Frame2"
        Me.VB6Frame2.Size = New System.Drawing.Size(566, 40)
        Me.VB6Frame2.TabIndex = 83
        Me.VB6Frame2.TabStop = False
        Me.VB6Frame2.Text = "Reativação do Benefício"
        '
        'VB6Label4
        '
        Me.VB6Label4.AutoSize = True
        Me.VB6Label4.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label4.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label4.Location = New System.Drawing.Point(305, 18)
        Me.VB6Label4.Name = "VB6Label4"
        Me.VB6Label4.Size = New System.Drawing.Size(152, 13)
        Me.VB6Label4.TabIndex = 57
        Me.VB6Label4.Text = "Data Início Efeitos Financeiros"
        '
        'txeDtEfeitReativ
        '
        Me.txeDtEfeitReativ.AllowPromptAsInput = False
        Me.txeDtEfeitReativ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtEfeitReativ.HidePromptOnLeave = True
        Me.txeDtEfeitReativ.Location = New System.Drawing.Point(460, 14)
        Me.txeDtEfeitReativ.Mask = "##/##/####"
        Me.txeDtEfeitReativ.Name = "txeDtEfeitReativ"
        Me.txeDtEfeitReativ.ResetOnPrompt = False
        Me.txeDtEfeitReativ.ResetOnSpace = False
        Me.txeDtEfeitReativ.Size = New System.Drawing.Size(81, 20)
        Me.txeDtEfeitReativ.TabIndex = 64
        Me.txeDtEfeitReativ.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txeDtEfetivReativ
        '
        Me.txeDtEfetivReativ.AllowPromptAsInput = False
        Me.txeDtEfetivReativ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtEfetivReativ.HidePromptOnLeave = True
        Me.txeDtEfetivReativ.Location = New System.Drawing.Point(163, 14)
        Me.txeDtEfetivReativ.Mask = "##/##/####"
        Me.txeDtEfetivReativ.Name = "txeDtEfetivReativ"
        Me.txeDtEfetivReativ.ResetOnPrompt = False
        Me.txeDtEfetivReativ.ResetOnSpace = False
        Me.txeDtEfetivReativ.Size = New System.Drawing.Size(81, 20)
        Me.txeDtEfetivReativ.TabIndex = 63
        Me.txeDtEfetivReativ.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'VB6Label3
        '
        Me.VB6Label3.AutoSize = True
        Me.VB6Label3.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label3.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.VB6Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label3.Location = New System.Drawing.Point(31, 19)
        Me.VB6Label3.Name = "VB6Label3"
        Me.VB6Label3.Size = New System.Drawing.Size(129, 13)
        Me.VB6Label3.TabIndex = 54
        Me.VB6Label3.Text = "Datas Efetiva Reativação"
        '
        'VB6Label5
        '
        Me.VB6Label5.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label5.ForeColor = System.Drawing.Color.Blue
        Me.VB6Label5.Location = New System.Drawing.Point(10, 260)
        Me.VB6Label5.Name = "VB6Label5"
        Me.VB6Label5.Size = New System.Drawing.Size(569, 30)
        Me.VB6Label5.TabIndex = 82
        Me.VB6Label5.Text = resources.GetString("VB6Label5.Text")
        '
        'f77CadBenefPrevid
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.ClientSize = New System.Drawing.Size(1019, 583)
        Me.Controls.Add(Me.frBenef)
        Me.Controls.Add(Me.CRTBAR1)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.LWMatr)
        Me.Controls.Add(Me.PL1)
        Me.HelpContextID = 70204100
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, -3)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "f77CadBenefPrevid"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Cadastro de Benefícios Previdenciários"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        CType(Me.PL1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CRTBAR1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frBenef.ResumeLayout(False)
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1.ResumeLayout(False)
        Me.SSTab1_TabPage0.ResumeLayout(False)
        Me.SSTab1_TabPage0.PerformLayout()
        Me.VB6Frame3.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        CType(Me.CRMATR1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1_TabPage1.ResumeLayout(False)
        Me.SSTab1_TabPage1.PerformLayout()
        Me.VB6Frame5.ResumeLayout(False)
        Me.VB6Frame5.PerformLayout()
        Me.VB6Frame4.ResumeLayout(False)
        Me.VB6Frame4.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.frTpPenMorte.ResumeLayout(False)
        Me.SSTab1_TabPage2.ResumeLayout(False)
        Me.SSTab1_TabPage2.PerformLayout()
        Me.VB6Frame1.ResumeLayout(False)
        Me.VB6Frame1.PerformLayout()
        Me.frSuspBenef.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.Frame8.ResumeLayout(False)
        Me.Frame8.PerformLayout()
        Me.VB6Frame2.ResumeLayout(False)
        Me.VB6Frame2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
