Partial Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f77ProcessoCadastroEdita))
        Me.Frame7 = New VBLibrary.VB6Frame()
        Me.cboMateria = New VBLibrary.VB6ComboBox()
        Me.Label13 = New VBLibrary.VB6Label()
        Me.frTpProcesso = New VBLibrary.VB6Frame()
        Me.opTpProcesso_003 = New VBLibrary.VB6OptionButton()
        Me.opTpProcesso_002 = New VBLibrary.VB6OptionButton()
        Me.opTpProcesso_000 = New VBLibrary.VB6OptionButton()
        Me.opTpProcesso_001 = New VBLibrary.VB6OptionButton()
        Me.Frame5 = New VBLibrary.VB6Frame()
        Me.cmdPList_001 = New VBLibrary.VB6CommandButton()
        Me.Frame6 = New VBLibrary.VB6Frame()
        Me.chkDesabilitado = New VBLibrary.VB6CheckBox()
        Me.txUFVaraProcJud = New VBLibrary.VB6TextBox()
        Me.cmdPList_000 = New VBLibrary.VB6CommandButton()
        Me.txIdVaraProcJud = New VBLibrary.VB6TextBox()
        Me.frIndAutoria = New VBLibrary.VB6Frame()
        Me.opIndAutoria_000 = New VBLibrary.VB6OptionButton()
        Me.opIndAutoria_001 = New VBLibrary.VB6OptionButton()
        Me.txeCodMunicProcJud = New VBLibrary.VB6MaskEdBox()
        Me.Label3 = New VBLibrary.VB6Label()
        Me.Label49 = New VBLibrary.VB6Label()
        Me.Label4 = New VBLibrary.VB6Label()
        Me.Frame4 = New VBLibrary.VB6Frame()
        Me.VB6Label1 = New VBLibrary.VB6Label()
        Me.txCodSusp = New VBLibrary.VB6TextBox()
        Me.Label12 = New VBLibrary.VB6Label()
        Me.cbIndDecisao = New VBLibrary.VB6ComboBox()
        Me.Frame1 = New VBLibrary.VB6Frame()
        Me.opIndDeposito_000 = New VBLibrary.VB6OptionButton()
        Me.opIndDeposito_001 = New VBLibrary.VB6OptionButton()
        Me.txeDtDecisao = New VBLibrary.VB6MaskEdBox()
        Me.Label7 = New VBLibrary.VB6Label()
        Me.Label11 = New VBLibrary.VB6Label()
        Me.Frame3 = New VBLibrary.VB6Frame()
        Me.txNrProcesso = New VBLibrary.VB6TextBox()
        Me.txeDtInicio = New VBLibrary.VB6MaskEdBox()
        Me.txeDtEncerramento = New VBLibrary.VB6MaskEdBox()
        Me.Label8 = New VBLibrary.VB6Label()
        Me.Label5 = New VBLibrary.VB6Label()
        Me.Label6 = New VBLibrary.VB6Label()
        Me.Frame2 = New VBLibrary.VB6Frame()
        Me.cbFilial = New VBLibrary.VB6ComboBox()
        Me.Label1 = New VBLibrary.VB6Label()
        Me.Picture1 = New VBLibrary.VB6PictureBox()
        Me.Label9 = New VBLibrary.VB6Label()
        Me.Label10 = New VBLibrary.VB6Label()
        Me.CRTBAR1 = New CRToolBar80.CRTBAR()
        Me.PL1 = New CRPLst80.PL()
        Me.Label2 = New VBLibrary.VB6Label()
        Me.txObservacao = New VBLibrary.VB6TextBox()
        Me.SSTab1 = New VBLibrary.VB6SSTab()
        Me.SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.chkIndDeposito4 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao4 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp4 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao4 = New VBLibrary.VB6ComboBox()
        Me.VB6Label11 = New VBLibrary.VB6Label()
        Me.VB6Label12 = New VBLibrary.VB6Label()
        Me.VB6Label13 = New VBLibrary.VB6Label()
        Me.txeDtDecisao3 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp3 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao3 = New VBLibrary.VB6ComboBox()
        Me.VB6Label8 = New VBLibrary.VB6Label()
        Me.VB6Label9 = New VBLibrary.VB6Label()
        Me.VB6Label10 = New VBLibrary.VB6Label()
        Me.chkIndDeposito3 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao2 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp2 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao2 = New VBLibrary.VB6ComboBox()
        Me.VB6Label5 = New VBLibrary.VB6Label()
        Me.VB6Label6 = New VBLibrary.VB6Label()
        Me.VB6Label7 = New VBLibrary.VB6Label()
        Me.chkIndDeposito2 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao1 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp1 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao1 = New VBLibrary.VB6ComboBox()
        Me.VB6Label4 = New VBLibrary.VB6Label()
        Me.VB6Label3 = New VBLibrary.VB6Label()
        Me.VB6Label2 = New VBLibrary.VB6Label()
        Me.chkIndDeposito1 = New VBLibrary.VB6CheckBox()
        Me.SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.txeDtDecisao8 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp8 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao8 = New VBLibrary.VB6ComboBox()
        Me.VB6Label23 = New VBLibrary.VB6Label()
        Me.VB6Label24 = New VBLibrary.VB6Label()
        Me.VB6Label25 = New VBLibrary.VB6Label()
        Me.chkIndDeposito8 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao7 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp7 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao7 = New VBLibrary.VB6ComboBox()
        Me.VB6Label20 = New VBLibrary.VB6Label()
        Me.VB6Label21 = New VBLibrary.VB6Label()
        Me.VB6Label22 = New VBLibrary.VB6Label()
        Me.chkIndDeposito7 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao6 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp6 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao6 = New VBLibrary.VB6ComboBox()
        Me.VB6Label17 = New VBLibrary.VB6Label()
        Me.VB6Label18 = New VBLibrary.VB6Label()
        Me.VB6Label19 = New VBLibrary.VB6Label()
        Me.chkIndDeposito6 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao5 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp5 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao5 = New VBLibrary.VB6ComboBox()
        Me.VB6Label14 = New VBLibrary.VB6Label()
        Me.VB6Label15 = New VBLibrary.VB6Label()
        Me.VB6Label16 = New VBLibrary.VB6Label()
        Me.chkIndDeposito5 = New VBLibrary.VB6CheckBox()
        Me.SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.cbIndDecisao12 = New VBLibrary.VB6ComboBox()
        Me.cbIndDecisao11 = New VBLibrary.VB6ComboBox()
        Me.cbIndDecisao10 = New VBLibrary.VB6ComboBox()
        Me.VB6Label35 = New VBLibrary.VB6Label()
        Me.VB6Label36 = New VBLibrary.VB6Label()
        Me.VB6Label37 = New VBLibrary.VB6Label()
        Me.txeDtDecisao12 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp12 = New VBLibrary.VB6TextBox()
        Me.VB6Label26 = New VBLibrary.VB6Label()
        Me.VB6Label27 = New VBLibrary.VB6Label()
        Me.chkIndDeposito12 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao11 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp11 = New VBLibrary.VB6TextBox()
        Me.VB6Label28 = New VBLibrary.VB6Label()
        Me.VB6Label29 = New VBLibrary.VB6Label()
        Me.chkIndDeposito11 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao10 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp10 = New VBLibrary.VB6TextBox()
        Me.VB6Label30 = New VBLibrary.VB6Label()
        Me.VB6Label31 = New VBLibrary.VB6Label()
        Me.chkIndDeposito10 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao9 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp9 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao9 = New VBLibrary.VB6ComboBox()
        Me.VB6Label32 = New VBLibrary.VB6Label()
        Me.VB6Label33 = New VBLibrary.VB6Label()
        Me.VB6Label34 = New VBLibrary.VB6Label()
        Me.chkIndDeposito9 = New VBLibrary.VB6CheckBox()
        Me.SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.cbIndDecisao16 = New VBLibrary.VB6ComboBox()
        Me.cbIndDecisao15 = New VBLibrary.VB6ComboBox()
        Me.cbIndDecisao14 = New VBLibrary.VB6ComboBox()
        Me.VB6Label38 = New VBLibrary.VB6Label()
        Me.VB6Label39 = New VBLibrary.VB6Label()
        Me.VB6Label40 = New VBLibrary.VB6Label()
        Me.txeDtDecisao16 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp16 = New VBLibrary.VB6TextBox()
        Me.VB6Label41 = New VBLibrary.VB6Label()
        Me.VB6Label42 = New VBLibrary.VB6Label()
        Me.chkIndDeposito16 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao15 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp15 = New VBLibrary.VB6TextBox()
        Me.VB6Label43 = New VBLibrary.VB6Label()
        Me.VB6Label44 = New VBLibrary.VB6Label()
        Me.chkIndDeposito15 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao14 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp14 = New VBLibrary.VB6TextBox()
        Me.VB6Label45 = New VBLibrary.VB6Label()
        Me.VB6Label46 = New VBLibrary.VB6Label()
        Me.chkIndDeposito14 = New VBLibrary.VB6CheckBox()
        Me.txeDtDecisao13 = New VBLibrary.VB6MaskEdBox()
        Me.txCodSusp13 = New VBLibrary.VB6TextBox()
        Me.cbIndDecisao13 = New VBLibrary.VB6ComboBox()
        Me.VB6Label47 = New VBLibrary.VB6Label()
        Me.VB6Label48 = New VBLibrary.VB6Label()
        Me.VB6Label49 = New VBLibrary.VB6Label()
        Me.chkIndDeposito13 = New VBLibrary.VB6CheckBox()
        Me.Frame7.SuspendLayout()
        Me.frTpProcesso.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.frIndAutoria.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        CType(Me.CRTBAR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1.SuspendLayout()
        Me.SSTab1_TabPage0.SuspendLayout()
        Me.SSTab1_TabPage1.SuspendLayout()
        Me.SSTab1_TabPage2.SuspendLayout()
        Me.SSTab1_TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.cboMateria)
        Me.Frame7.Controls.Add(Me.Label13)
        Me.Frame7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(8, 151)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Size = New System.Drawing.Size(685, 61)
        Me.Frame7.TabIndex = 42
        Me.Frame7.TabStop = False
        '
        'cboMateria
        '
        Me.cboMateria.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMateria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMateria.ItemDataValues = Nothing
        Me.cboMateria.Location = New System.Drawing.Point(12, 28)
        Me.cboMateria.Name = "cboMateria"
        Me.cboMateria.Size = New System.Drawing.Size(661, 21)
        Me.cboMateria.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboMateria.TabIndex = 43
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(9, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(254, 13)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "Indicativo da Matéria do Processo ou Alvará Judicial"
        '
        'frTpProcesso
        '
        Me.frTpProcesso.BackColor = System.Drawing.SystemColors.Control
        Me.frTpProcesso.Controls.Add(Me.opTpProcesso_003)
        Me.frTpProcesso.Controls.Add(Me.opTpProcesso_002)
        Me.frTpProcesso.Controls.Add(Me.opTpProcesso_000)
        Me.frTpProcesso.Controls.Add(Me.opTpProcesso_001)
        Me.frTpProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frTpProcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frTpProcesso.Location = New System.Drawing.Point(440, 90)
        Me.frTpProcesso.Name = "frTpProcesso"
        Me.frTpProcesso.Size = New System.Drawing.Size(253, 61)
        Me.frTpProcesso.TabIndex = 40
        Me.frTpProcesso.TabStop = False
        Me.frTpProcesso.Text = "Tipo de Processo"
        '
        'opTpProcesso_003
        '
        Me.opTpProcesso_003.BackColor = System.Drawing.SystemColors.Control
        Me.opTpProcesso_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opTpProcesso_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opTpProcesso_003.Location = New System.Drawing.Point(10, 39)
        Me.opTpProcesso_003.Name = "opTpProcesso_003"
        Me.opTpProcesso_003.Size = New System.Drawing.Size(101, 16)
        Me.opTpProcesso_003.TabIndex = 49
        Me.opTpProcesso_003.TabStop = True
        Me.opTpProcesso_003.Text = "Processo FAP"
        Me.opTpProcesso_003.UseVisualStyleBackColor = False
        '
        'opTpProcesso_002
        '
        Me.opTpProcesso_002.BackColor = System.Drawing.SystemColors.Control
        Me.opTpProcesso_002.Enabled = False
        Me.opTpProcesso_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opTpProcesso_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opTpProcesso_002.Location = New System.Drawing.Point(123, 39)
        Me.opTpProcesso_002.Name = "opTpProcesso_002"
        Me.opTpProcesso_002.Size = New System.Drawing.Size(130, 16)
        Me.opTpProcesso_002.TabIndex = 48
        Me.opTpProcesso_002.TabStop = True
        Me.opTpProcesso_002.Text = "Nro. Benefício INSS (NB)"
        Me.opTpProcesso_002.UseVisualStyleBackColor = False
        Me.opTpProcesso_002.Visible = False
        '
        'opTpProcesso_000
        '
        Me.opTpProcesso_000.BackColor = System.Drawing.SystemColors.Control
        Me.opTpProcesso_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opTpProcesso_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opTpProcesso_000.Location = New System.Drawing.Point(10, 18)
        Me.opTpProcesso_000.Name = "opTpProcesso_000"
        Me.opTpProcesso_000.Size = New System.Drawing.Size(97, 17)
        Me.opTpProcesso_000.TabIndex = 0
        Me.opTpProcesso_000.TabStop = True
        Me.opTpProcesso_000.Text = "Administrativo"
        Me.opTpProcesso_000.UseVisualStyleBackColor = False
        '
        'opTpProcesso_001
        '
        Me.opTpProcesso_001.BackColor = System.Drawing.SystemColors.Control
        Me.opTpProcesso_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opTpProcesso_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opTpProcesso_001.Location = New System.Drawing.Point(149, 19)
        Me.opTpProcesso_001.Name = "opTpProcesso_001"
        Me.opTpProcesso_001.Size = New System.Drawing.Size(88, 16)
        Me.opTpProcesso_001.TabIndex = 1
        Me.opTpProcesso_001.TabStop = True
        Me.opTpProcesso_001.Text = "Judicial"
        Me.opTpProcesso_001.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.cmdPList_001)
        Me.Frame5.Controls.Add(Me.Frame6)
        Me.Frame5.Controls.Add(Me.txUFVaraProcJud)
        Me.Frame5.Controls.Add(Me.cmdPList_000)
        Me.Frame5.Controls.Add(Me.txIdVaraProcJud)
        Me.Frame5.Controls.Add(Me.frIndAutoria)
        Me.Frame5.Controls.Add(Me.txeCodMunicProcJud)
        Me.Frame5.Controls.Add(Me.Label3)
        Me.Frame5.Controls.Add(Me.Label49)
        Me.Frame5.Controls.Add(Me.Label4)
        Me.Frame5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(8, 278)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Size = New System.Drawing.Size(685, 58)
        Me.Frame5.TabIndex = 32
        Me.Frame5.TabStop = False
        '
        'cmdPList_001
        '
        Me.cmdPList_001.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPList_001.DisabledPicture = CType(resources.GetObject("cmdPList_001.DisabledPicture"), System.Drawing.Image)
        Me.cmdPList_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPList_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPList_001.Location = New System.Drawing.Point(172, 27)
        Me.cmdPList_001.Name = "cmdPList_001"
        Me.cmdPList_001.Picture = CType(resources.GetObject("cmdPList_001.Picture"), System.Drawing.Image)
        Me.cmdPList_001.Size = New System.Drawing.Size(24, 22)
        Me.cmdPList_001.TabIndex = 45
        Me.cmdPList_001.Text = "..."
        Me.cmdPList_001.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.chkDesabilitado)
        Me.Frame6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(520, 12)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Size = New System.Drawing.Size(153, 36)
        Me.Frame6.TabIndex = 38
        Me.Frame6.TabStop = False
        '
        'chkDesabilitado
        '
        Me.chkDesabilitado.BackColor = System.Drawing.SystemColors.Control
        Me.chkDesabilitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDesabilitado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDesabilitado.Location = New System.Drawing.Point(9, 13)
        Me.chkDesabilitado.Name = "chkDesabilitado"
        Me.chkDesabilitado.Size = New System.Drawing.Size(136, 16)
        Me.chkDesabilitado.TabIndex = 39
        Me.chkDesabilitado.Text = "Processo Desabilitado"
        Me.chkDesabilitado.UseVisualStyleBackColor = False
        '
        'txUFVaraProcJud
        '
        Me.txUFVaraProcJud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txUFVaraProcJud.Location = New System.Drawing.Point(12, 28)
        Me.txUFVaraProcJud.MaxLength = 2
        Me.txUFVaraProcJud.Name = "txUFVaraProcJud"
        Me.txUFVaraProcJud.Size = New System.Drawing.Size(37, 20)
        Me.txUFVaraProcJud.TabIndex = 10
        '
        'cmdPList_000
        '
        Me.cmdPList_000.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPList_000.DisabledPicture = CType(resources.GetObject("cmdPList_000.DisabledPicture"), System.Drawing.Image)
        Me.cmdPList_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPList_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPList_000.Location = New System.Drawing.Point(52, 27)
        Me.cmdPList_000.Name = "cmdPList_000"
        Me.cmdPList_000.Picture = CType(resources.GetObject("cmdPList_000.Picture"), System.Drawing.Image)
        Me.cmdPList_000.Size = New System.Drawing.Size(24, 22)
        Me.cmdPList_000.TabIndex = 34
        Me.cmdPList_000.Text = "..."
        Me.cmdPList_000.UseVisualStyleBackColor = False
        '
        'txIdVaraProcJud
        '
        Me.txIdVaraProcJud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txIdVaraProcJud.Location = New System.Drawing.Point(200, 28)
        Me.txIdVaraProcJud.MaxLength = 40
        Me.txIdVaraProcJud.Name = "txIdVaraProcJud"
        Me.txIdVaraProcJud.Size = New System.Drawing.Size(97, 20)
        Me.txIdVaraProcJud.TabIndex = 12
        '
        'frIndAutoria
        '
        Me.frIndAutoria.BackColor = System.Drawing.SystemColors.Control
        Me.frIndAutoria.Controls.Add(Me.opIndAutoria_000)
        Me.frIndAutoria.Controls.Add(Me.opIndAutoria_001)
        Me.frIndAutoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frIndAutoria.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frIndAutoria.Location = New System.Drawing.Point(304, 12)
        Me.frIndAutoria.Name = "frIndAutoria"
        Me.frIndAutoria.Size = New System.Drawing.Size(205, 36)
        Me.frIndAutoria.TabIndex = 33
        Me.frIndAutoria.TabStop = False
        Me.frIndAutoria.Text = "Autoria da Ação"
        '
        'opIndAutoria_000
        '
        Me.opIndAutoria_000.BackColor = System.Drawing.SystemColors.Control
        Me.opIndAutoria_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opIndAutoria_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opIndAutoria_000.Location = New System.Drawing.Point(7, 16)
        Me.opIndAutoria_000.Name = "opIndAutoria_000"
        Me.opIndAutoria_000.Size = New System.Drawing.Size(87, 15)
        Me.opIndAutoria_000.TabIndex = 13
        Me.opIndAutoria_000.TabStop = True
        Me.opIndAutoria_000.Text = "Contribuinte"
        Me.opIndAutoria_000.UseVisualStyleBackColor = False
        '
        'opIndAutoria_001
        '
        Me.opIndAutoria_001.BackColor = System.Drawing.SystemColors.Control
        Me.opIndAutoria_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opIndAutoria_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opIndAutoria_001.Location = New System.Drawing.Point(99, 16)
        Me.opIndAutoria_001.Name = "opIndAutoria_001"
        Me.opIndAutoria_001.Size = New System.Drawing.Size(103, 15)
        Me.opIndAutoria_001.TabIndex = 14
        Me.opIndAutoria_001.TabStop = True
        Me.opIndAutoria_001.Text = "Outra Entidade"
        Me.opIndAutoria_001.UseVisualStyleBackColor = False
        '
        'txeCodMunicProcJud
        '
        Me.txeCodMunicProcJud.AllowPromptAsInput = False
        Me.txeCodMunicProcJud.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeCodMunicProcJud.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeCodMunicProcJud.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeCodMunicProcJud.HidePromptOnLeave = True
        Me.txeCodMunicProcJud.Location = New System.Drawing.Point(80, 28)
        Me.txeCodMunicProcJud.Name = "txeCodMunicProcJud"
        Me.txeCodMunicProcJud.ResetOnPrompt = False
        Me.txeCodMunicProcJud.ResetOnSpace = False
        Me.txeCodMunicProcJud.Size = New System.Drawing.Size(89, 20)
        Me.txeCodMunicProcJud.TabIndex = 11
        Me.txeCodMunicProcJud.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "UF Vara"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.SystemColors.Control
        Me.Label49.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(77, 12)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(113, 13)
        Me.Label49.TabIndex = 36
        Me.Label49.Text = "Cód. Município (IBGE)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(197, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(93, 13)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Identificação Vara"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.VB6Label1)
        Me.Frame4.Controls.Add(Me.txCodSusp)
        Me.Frame4.Controls.Add(Me.Label12)
        Me.Frame4.Controls.Add(Me.cbIndDecisao)
        Me.Frame4.Controls.Add(Me.Frame1)
        Me.Frame4.Controls.Add(Me.txeDtDecisao)
        Me.Frame4.Controls.Add(Me.Label7)
        Me.Frame4.Controls.Add(Me.Label11)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 421)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(685, 90)
        Me.Frame4.TabIndex = 28
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Informações Suspensão - Vigente/Atual (Obrigatório para o indicativo da matéria i" & _
            "gual a 1 - Exclusivamente tributária  ou tributária e FGTS)"
        '
        'VB6Label1
        '
        Me.VB6Label1.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label1.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label1.ForeColor = System.Drawing.Color.Blue
        Me.VB6Label1.Location = New System.Drawing.Point(8, 59)
        Me.VB6Label1.Name = "VB6Label1"
        Me.VB6Label1.Size = New System.Drawing.Size(664, 28)
        Me.VB6Label1.TabIndex = 44
        Me.VB6Label1.Text = resources.GetString("VB6Label1.Text")
        '
        'txCodSusp
        '
        Me.txCodSusp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp.Location = New System.Drawing.Point(7, 35)
        Me.txCodSusp.MaxLength = 14
        Me.txCodSusp.Name = "txCodSusp"
        Me.txCodSusp.Size = New System.Drawing.Size(109, 20)
        Me.txCodSusp.TabIndex = 42
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(5, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(117, 13)
        Me.Label12.TabIndex = 43
        Me.Label12.Text = "Código Ind. Suspensão"
        '
        'cbIndDecisao
        '
        Me.cbIndDecisao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao.Location = New System.Drawing.Point(131, 35)
        Me.cbIndDecisao.Name = "cbIndDecisao"
        Me.cbIndDecisao.Size = New System.Drawing.Size(314, 21)
        Me.cbIndDecisao.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao.TabIndex = 6
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.opIndDeposito_000)
        Me.Frame1.Controls.Add(Me.opIndDeposito_001)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(544, 18)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(129, 38)
        Me.Frame1.TabIndex = 29
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Indicativo de Depósito"
        '
        'opIndDeposito_000
        '
        Me.opIndDeposito_000.BackColor = System.Drawing.SystemColors.Control
        Me.opIndDeposito_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opIndDeposito_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opIndDeposito_000.Location = New System.Drawing.Point(12, 16)
        Me.opIndDeposito_000.Name = "opIndDeposito_000"
        Me.opIndDeposito_000.Size = New System.Drawing.Size(52, 16)
        Me.opIndDeposito_000.TabIndex = 8
        Me.opIndDeposito_000.TabStop = True
        Me.opIndDeposito_000.Text = "Sim"
        Me.opIndDeposito_000.UseVisualStyleBackColor = False
        '
        'opIndDeposito_001
        '
        Me.opIndDeposito_001.BackColor = System.Drawing.SystemColors.Control
        Me.opIndDeposito_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opIndDeposito_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opIndDeposito_001.Location = New System.Drawing.Point(68, 16)
        Me.opIndDeposito_001.Name = "opIndDeposito_001"
        Me.opIndDeposito_001.Size = New System.Drawing.Size(48, 16)
        Me.opIndDeposito_001.TabIndex = 9
        Me.opIndDeposito_001.TabStop = True
        Me.opIndDeposito_001.Text = "Não"
        Me.opIndDeposito_001.UseVisualStyleBackColor = False
        '
        'txeDtDecisao
        '
        Me.txeDtDecisao.AllowPromptAsInput = False
        Me.txeDtDecisao.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao.HidePromptOnLeave = True
        Me.txeDtDecisao.Location = New System.Drawing.Point(456, 35)
        Me.txeDtDecisao.Mask = "##/##/####"
        Me.txeDtDecisao.Name = "txeDtDecisao"
        Me.txeDtDecisao.ResetOnPrompt = False
        Me.txeDtDecisao.ResetOnSpace = False
        Me.txeDtDecisao.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao.TabIndex = 7
        Me.txeDtDecisao.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(453, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "Data Decisao"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(128, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(200, 13)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Indicativo de Suspensão de Exigibilidade"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.txNrProcesso)
        Me.Frame3.Controls.Add(Me.txeDtInicio)
        Me.Frame3.Controls.Add(Me.txeDtEncerramento)
        Me.Frame3.Controls.Add(Me.Label8)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Controls.Add(Me.Label6)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 215)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(685, 59)
        Me.Frame3.TabIndex = 24
        Me.Frame3.TabStop = False
        '
        'txNrProcesso
        '
        Me.txNrProcesso.Enabled = False
        Me.txNrProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txNrProcesso.Location = New System.Drawing.Point(12, 28)
        Me.txNrProcesso.MaxLength = 21
        Me.txNrProcesso.Name = "txNrProcesso"
        Me.txNrProcesso.Size = New System.Drawing.Size(269, 20)
        Me.txNrProcesso.TabIndex = 2
        '
        'txeDtInicio
        '
        Me.txeDtInicio.AllowPromptAsInput = False
        Me.txeDtInicio.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtInicio.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtInicio.HidePromptOnLeave = True
        Me.txeDtInicio.Location = New System.Drawing.Point(488, 28)
        Me.txeDtInicio.Mask = "##/##/####"
        Me.txeDtInicio.Name = "txeDtInicio"
        Me.txeDtInicio.ResetOnPrompt = False
        Me.txeDtInicio.ResetOnSpace = False
        Me.txeDtInicio.Size = New System.Drawing.Size(81, 20)
        Me.txeDtInicio.TabIndex = 4
        Me.txeDtInicio.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txeDtEncerramento
        '
        Me.txeDtEncerramento.AllowPromptAsInput = False
        Me.txeDtEncerramento.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtEncerramento.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtEncerramento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtEncerramento.HidePromptOnLeave = True
        Me.txeDtEncerramento.Location = New System.Drawing.Point(580, 28)
        Me.txeDtEncerramento.Mask = "##/##/####"
        Me.txeDtEncerramento.Name = "txeDtEncerramento"
        Me.txeDtEncerramento.ResetOnPrompt = False
        Me.txeDtEncerramento.ResetOnSpace = False
        Me.txeDtEncerramento.Size = New System.Drawing.Size(93, 20)
        Me.txeDtEncerramento.TabIndex = 5
        Me.txeDtEncerramento.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(9, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 13)
        Me.Label8.TabIndex = 27
        Me.Label8.Text = "Nro. Processo"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(485, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Data Início"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(577, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(99, 13)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Data Encerramento"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cbFilial)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 90)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(426, 61)
        Me.Frame2.TabIndex = 21
        Me.Frame2.TabStop = False
        '
        'cbFilial
        '
        Me.cbFilial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFilial.Location = New System.Drawing.Point(12, 28)
        Me.cbFilial.Name = "cbFilial"
        Me.cbFilial.Size = New System.Drawing.Size(355, 21)
        Me.cbFilial.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbFilial.TabIndex = 22
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Matriz/Responsável"
        '
        'Picture1
        '
        Me.Picture1.AutoRedraw = True
        Me.Picture1.AutoSize = True
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6FixedSingle
        Me.Picture1.Controls.Add(Me.Label9)
        Me.Picture1.Controls.Add(Me.Label10)
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(704, 49)
        Me.Picture1.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(8, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(168, 13)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Edição Cadastros Processos"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(24, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(488, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "Manutenção do cadastro de processos administrativos e judicias da empresa relacio" & _
            "nados ao eSocial."
        '
        'CRTBAR1
        '
        Me.CRTBAR1.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.CRTBAR1.BackColor = System.Drawing.SystemColors.Control
        Me.CRTBAR1.Dock = System.Windows.Forms.DockStyle.Top
        Me.CRTBAR1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CRTBAR1.Location = New System.Drawing.Point(0, 49)
        Me.CRTBAR1.Name = "CRTBAR1"
        Me.CRTBAR1.Size = New System.Drawing.Size(704, 39)
        Me.CRTBAR1.TabIndex = 20
        '
        'PL1
        '
        Me.PL1.BackColor = System.Drawing.SystemColors.Control
        Me.PL1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PL1.InvisibleAtRuntime = True
        Me.PL1.KeyPreview = True
        Me.PL1.Location = New System.Drawing.Point(660, 108)
        Me.PL1.Name = "PL1"
        Me.PL1.Size = New System.Drawing.Size(22, 22)
        Me.PL1.TabIndex = 43
        '
        'Label2
        '
        Me.Label2.Appearance = VBLibrary.VB6AppearanceConstants.vb6Flat
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(5, 339)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Observações"
        '
        'txObservacao
        '
        Me.txObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txObservacao.Location = New System.Drawing.Point(8, 355)
        Me.txObservacao.MaxLength = 255
        Me.txObservacao.Multiline = True
        Me.txObservacao.Name = "txObservacao"
        Me.txObservacao.ScrollBars = VBLibrary.VBRUN.ScrollBarConstants.vbVertical
        Me.txObservacao.Size = New System.Drawing.Size(685, 59)
        Me.txObservacao.TabIndex = 44
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage3)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(62, 20)
        Me.SSTab1.Location = New System.Drawing.Point(8, 517)
        Me.SSTab1.Multiline = True
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.ShowToolTips = True
        Me.SSTab1.Size = New System.Drawing.Size(688, 137)
        Me.SSTab1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.SSTab1.Tab = 0
        Me.SSTab1.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.SSTab1.TabIndex = 46
        Me.SSTab1.TabMaxWidth = 0.0!
        '
        'SSTab1_TabPage0
        '
        Me.SSTab1_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage0.Controls.Add(Me.chkIndDeposito4)
        Me.SSTab1_TabPage0.Controls.Add(Me.txeDtDecisao4)
        Me.SSTab1_TabPage0.Controls.Add(Me.txCodSusp4)
        Me.SSTab1_TabPage0.Controls.Add(Me.cbIndDecisao4)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label11)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label12)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label13)
        Me.SSTab1_TabPage0.Controls.Add(Me.txeDtDecisao3)
        Me.SSTab1_TabPage0.Controls.Add(Me.txCodSusp3)
        Me.SSTab1_TabPage0.Controls.Add(Me.cbIndDecisao3)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label8)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label9)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label10)
        Me.SSTab1_TabPage0.Controls.Add(Me.chkIndDeposito3)
        Me.SSTab1_TabPage0.Controls.Add(Me.txeDtDecisao2)
        Me.SSTab1_TabPage0.Controls.Add(Me.txCodSusp2)
        Me.SSTab1_TabPage0.Controls.Add(Me.cbIndDecisao2)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label5)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label6)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label7)
        Me.SSTab1_TabPage0.Controls.Add(Me.chkIndDeposito2)
        Me.SSTab1_TabPage0.Controls.Add(Me.txeDtDecisao1)
        Me.SSTab1_TabPage0.Controls.Add(Me.txCodSusp1)
        Me.SSTab1_TabPage0.Controls.Add(Me.cbIndDecisao1)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label4)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label3)
        Me.SSTab1_TabPage0.Controls.Add(Me.VB6Label2)
        Me.SSTab1_TabPage0.Controls.Add(Me.chkIndDeposito1)
        Me.SSTab1_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage0.Name = "SSTab1_TabPage0"
        Me.SSTab1_TabPage0.Size = New System.Drawing.Size(680, 109)
        Me.SSTab1_TabPage0.TabIndex = 0
        Me.SSTab1_TabPage0.Text = "Indicativos Susp. Históricos 1"
        '
        'chkIndDeposito4
        '
        Me.chkIndDeposito4.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito4.Location = New System.Drawing.Point(591, 81)
        Me.chkIndDeposito4.Name = "chkIndDeposito4"
        Me.chkIndDeposito4.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito4.TabIndex = 70
        Me.chkIndDeposito4.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito4, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito4.UseVisualStyleBackColor = False
        '
        'txeDtDecisao4
        '
        Me.txeDtDecisao4.AllowPromptAsInput = False
        Me.txeDtDecisao4.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao4.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao4.HidePromptOnLeave = True
        Me.txeDtDecisao4.Location = New System.Drawing.Point(508, 81)
        Me.txeDtDecisao4.Mask = "##/##/####"
        Me.txeDtDecisao4.Name = "txeDtDecisao4"
        Me.txeDtDecisao4.ResetOnPrompt = False
        Me.txeDtDecisao4.ResetOnSpace = False
        Me.txeDtDecisao4.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao4.TabIndex = 66
        Me.txeDtDecisao4.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp4
        '
        Me.txCodSusp4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp4.Location = New System.Drawing.Point(67, 81)
        Me.txCodSusp4.MaxLength = 14
        Me.txCodSusp4.Name = "txCodSusp4"
        Me.txCodSusp4.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp4.TabIndex = 64
        '
        'cbIndDecisao4
        '
        Me.cbIndDecisao4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao4.Location = New System.Drawing.Point(188, 82)
        Me.cbIndDecisao4.Name = "cbIndDecisao4"
        Me.cbIndDecisao4.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao4.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao4.TabIndex = 65
        '
        'VB6Label11
        '
        Me.VB6Label11.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label11.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label11.Location = New System.Drawing.Point(463, 82)
        Me.VB6Label11.Name = "VB6Label11"
        Me.VB6Label11.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label11.TabIndex = 69
        Me.VB6Label11.Text = "Decisao"
        '
        'VB6Label12
        '
        Me.VB6Label12.AutoSize = True
        Me.VB6Label12.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label12.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label12.Location = New System.Drawing.Point(164, 83)
        Me.VB6Label12.Name = "VB6Label12"
        Me.VB6Label12.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label12.TabIndex = 68
        Me.VB6Label12.Text = "Ind."
        '
        'VB6Label13
        '
        Me.VB6Label13.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label13.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label13.Location = New System.Drawing.Point(1, 82)
        Me.VB6Label13.Name = "VB6Label13"
        Me.VB6Label13.Size = New System.Drawing.Size(66, 13)
        Me.VB6Label13.TabIndex = 67
        Me.VB6Label13.Text = "4º-Cód.Susp."
        '
        'txeDtDecisao3
        '
        Me.txeDtDecisao3.AllowPromptAsInput = False
        Me.txeDtDecisao3.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao3.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao3.HidePromptOnLeave = True
        Me.txeDtDecisao3.Location = New System.Drawing.Point(508, 57)
        Me.txeDtDecisao3.Mask = "##/##/####"
        Me.txeDtDecisao3.Name = "txeDtDecisao3"
        Me.txeDtDecisao3.ResetOnPrompt = False
        Me.txeDtDecisao3.ResetOnSpace = False
        Me.txeDtDecisao3.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao3.TabIndex = 59
        Me.txeDtDecisao3.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp3
        '
        Me.txCodSusp3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp3.Location = New System.Drawing.Point(67, 57)
        Me.txCodSusp3.MaxLength = 14
        Me.txCodSusp3.Name = "txCodSusp3"
        Me.txCodSusp3.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp3.TabIndex = 57
        '
        'cbIndDecisao3
        '
        Me.cbIndDecisao3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao3.Location = New System.Drawing.Point(188, 57)
        Me.cbIndDecisao3.Name = "cbIndDecisao3"
        Me.cbIndDecisao3.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao3.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao3.TabIndex = 58
        '
        'VB6Label8
        '
        Me.VB6Label8.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label8.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label8.Location = New System.Drawing.Point(463, 58)
        Me.VB6Label8.Name = "VB6Label8"
        Me.VB6Label8.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label8.TabIndex = 63
        Me.VB6Label8.Text = "Decisao"
        '
        'VB6Label9
        '
        Me.VB6Label9.AutoSize = True
        Me.VB6Label9.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label9.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label9.Location = New System.Drawing.Point(164, 59)
        Me.VB6Label9.Name = "VB6Label9"
        Me.VB6Label9.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label9.TabIndex = 62
        Me.VB6Label9.Text = "Ind."
        '
        'VB6Label10
        '
        Me.VB6Label10.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label10.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label10.Location = New System.Drawing.Point(1, 58)
        Me.VB6Label10.Name = "VB6Label10"
        Me.VB6Label10.Size = New System.Drawing.Size(66, 13)
        Me.VB6Label10.TabIndex = 61
        Me.VB6Label10.Text = "3º-Cód.Susp."
        '
        'chkIndDeposito3
        '
        Me.chkIndDeposito3.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito3.Location = New System.Drawing.Point(591, 58)
        Me.chkIndDeposito3.Name = "chkIndDeposito3"
        Me.chkIndDeposito3.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito3.TabIndex = 60
        Me.chkIndDeposito3.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito3, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito3.UseVisualStyleBackColor = False
        '
        'txeDtDecisao2
        '
        Me.txeDtDecisao2.AllowPromptAsInput = False
        Me.txeDtDecisao2.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao2.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao2.HidePromptOnLeave = True
        Me.txeDtDecisao2.Location = New System.Drawing.Point(508, 32)
        Me.txeDtDecisao2.Mask = "##/##/####"
        Me.txeDtDecisao2.Name = "txeDtDecisao2"
        Me.txeDtDecisao2.ResetOnPrompt = False
        Me.txeDtDecisao2.ResetOnSpace = False
        Me.txeDtDecisao2.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao2.TabIndex = 52
        Me.txeDtDecisao2.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp2
        '
        Me.txCodSusp2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp2.Location = New System.Drawing.Point(67, 32)
        Me.txCodSusp2.MaxLength = 14
        Me.txCodSusp2.Name = "txCodSusp2"
        Me.txCodSusp2.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp2.TabIndex = 50
        '
        'cbIndDecisao2
        '
        Me.cbIndDecisao2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao2.Location = New System.Drawing.Point(188, 32)
        Me.cbIndDecisao2.Name = "cbIndDecisao2"
        Me.cbIndDecisao2.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao2.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao2.TabIndex = 51
        '
        'VB6Label5
        '
        Me.VB6Label5.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label5.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label5.Location = New System.Drawing.Point(463, 32)
        Me.VB6Label5.Name = "VB6Label5"
        Me.VB6Label5.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label5.TabIndex = 56
        Me.VB6Label5.Text = "Decisao"
        '
        'VB6Label6
        '
        Me.VB6Label6.AutoSize = True
        Me.VB6Label6.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label6.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label6.Location = New System.Drawing.Point(164, 33)
        Me.VB6Label6.Name = "VB6Label6"
        Me.VB6Label6.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label6.TabIndex = 55
        Me.VB6Label6.Text = "Ind."
        '
        'VB6Label7
        '
        Me.VB6Label7.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label7.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label7.Location = New System.Drawing.Point(1, 32)
        Me.VB6Label7.Name = "VB6Label7"
        Me.VB6Label7.Size = New System.Drawing.Size(66, 13)
        Me.VB6Label7.TabIndex = 54
        Me.VB6Label7.Text = "2º-Cód.Susp."
        '
        'chkIndDeposito2
        '
        Me.chkIndDeposito2.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito2.Location = New System.Drawing.Point(591, 34)
        Me.chkIndDeposito2.Name = "chkIndDeposito2"
        Me.chkIndDeposito2.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito2.TabIndex = 53
        Me.chkIndDeposito2.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito2, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito2.UseVisualStyleBackColor = False
        '
        'txeDtDecisao1
        '
        Me.txeDtDecisao1.AllowPromptAsInput = False
        Me.txeDtDecisao1.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao1.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao1.HidePromptOnLeave = True
        Me.txeDtDecisao1.Location = New System.Drawing.Point(508, 8)
        Me.txeDtDecisao1.Mask = "##/##/####"
        Me.txeDtDecisao1.Name = "txeDtDecisao1"
        Me.txeDtDecisao1.ResetOnPrompt = False
        Me.txeDtDecisao1.ResetOnSpace = False
        Me.txeDtDecisao1.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao1.TabIndex = 45
        Me.txeDtDecisao1.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp1
        '
        Me.txCodSusp1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp1.Location = New System.Drawing.Point(68, 8)
        Me.txCodSusp1.MaxLength = 14
        Me.txCodSusp1.Name = "txCodSusp1"
        Me.txCodSusp1.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp1.TabIndex = 43
        '
        'cbIndDecisao1
        '
        Me.cbIndDecisao1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao1.Location = New System.Drawing.Point(188, 8)
        Me.cbIndDecisao1.Name = "cbIndDecisao1"
        Me.cbIndDecisao1.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao1.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao1.TabIndex = 44
        '
        'VB6Label4
        '
        Me.VB6Label4.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label4.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label4.Location = New System.Drawing.Point(463, 8)
        Me.VB6Label4.Name = "VB6Label4"
        Me.VB6Label4.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label4.TabIndex = 49
        Me.VB6Label4.Text = "Decisao"
        '
        'VB6Label3
        '
        Me.VB6Label3.AutoSize = True
        Me.VB6Label3.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label3.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label3.Location = New System.Drawing.Point(164, 8)
        Me.VB6Label3.Name = "VB6Label3"
        Me.VB6Label3.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label3.TabIndex = 48
        Me.VB6Label3.Text = "Ind."
        '
        'VB6Label2
        '
        Me.VB6Label2.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label2.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label2.Location = New System.Drawing.Point(1, 8)
        Me.VB6Label2.Name = "VB6Label2"
        Me.VB6Label2.Size = New System.Drawing.Size(66, 13)
        Me.VB6Label2.TabIndex = 47
        Me.VB6Label2.Text = "1º-Cód.Susp."
        '
        'chkIndDeposito1
        '
        Me.chkIndDeposito1.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito1.Location = New System.Drawing.Point(591, 11)
        Me.chkIndDeposito1.Name = "chkIndDeposito1"
        Me.chkIndDeposito1.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito1.TabIndex = 46
        Me.chkIndDeposito1.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito1, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito1.UseVisualStyleBackColor = False
        '
        'SSTab1_TabPage1
        '
        Me.SSTab1_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage1.Controls.Add(Me.txeDtDecisao8)
        Me.SSTab1_TabPage1.Controls.Add(Me.txCodSusp8)
        Me.SSTab1_TabPage1.Controls.Add(Me.cbIndDecisao8)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label23)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label24)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label25)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkIndDeposito8)
        Me.SSTab1_TabPage1.Controls.Add(Me.txeDtDecisao7)
        Me.SSTab1_TabPage1.Controls.Add(Me.txCodSusp7)
        Me.SSTab1_TabPage1.Controls.Add(Me.cbIndDecisao7)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label20)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label21)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label22)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkIndDeposito7)
        Me.SSTab1_TabPage1.Controls.Add(Me.txeDtDecisao6)
        Me.SSTab1_TabPage1.Controls.Add(Me.txCodSusp6)
        Me.SSTab1_TabPage1.Controls.Add(Me.cbIndDecisao6)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label17)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label18)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label19)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkIndDeposito6)
        Me.SSTab1_TabPage1.Controls.Add(Me.txeDtDecisao5)
        Me.SSTab1_TabPage1.Controls.Add(Me.txCodSusp5)
        Me.SSTab1_TabPage1.Controls.Add(Me.cbIndDecisao5)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label14)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label15)
        Me.SSTab1_TabPage1.Controls.Add(Me.VB6Label16)
        Me.SSTab1_TabPage1.Controls.Add(Me.chkIndDeposito5)
        Me.SSTab1_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage1.Name = "SSTab1_TabPage1"
        Me.SSTab1_TabPage1.Size = New System.Drawing.Size(680, 109)
        Me.SSTab1_TabPage1.TabIndex = 1
        Me.SSTab1_TabPage1.Text = "Indicativos Susp. Históricos 2"
        '
        'txeDtDecisao8
        '
        Me.txeDtDecisao8.AllowPromptAsInput = False
        Me.txeDtDecisao8.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao8.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao8.HidePromptOnLeave = True
        Me.txeDtDecisao8.Location = New System.Drawing.Point(507, 80)
        Me.txeDtDecisao8.Mask = "##/##/####"
        Me.txeDtDecisao8.Name = "txeDtDecisao8"
        Me.txeDtDecisao8.ResetOnPrompt = False
        Me.txeDtDecisao8.ResetOnSpace = False
        Me.txeDtDecisao8.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao8.TabIndex = 73
        Me.txeDtDecisao8.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp8
        '
        Me.txCodSusp8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp8.Location = New System.Drawing.Point(67, 80)
        Me.txCodSusp8.MaxLength = 14
        Me.txCodSusp8.Name = "txCodSusp8"
        Me.txCodSusp8.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp8.TabIndex = 71
        '
        'cbIndDecisao8
        '
        Me.cbIndDecisao8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao8.Location = New System.Drawing.Point(187, 80)
        Me.cbIndDecisao8.Name = "cbIndDecisao8"
        Me.cbIndDecisao8.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao8.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao8.TabIndex = 72
        '
        'VB6Label23
        '
        Me.VB6Label23.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label23.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label23.Location = New System.Drawing.Point(462, 80)
        Me.VB6Label23.Name = "VB6Label23"
        Me.VB6Label23.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label23.TabIndex = 77
        Me.VB6Label23.Text = "Decisao"
        '
        'VB6Label24
        '
        Me.VB6Label24.AutoSize = True
        Me.VB6Label24.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label24.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label24.Location = New System.Drawing.Point(163, 80)
        Me.VB6Label24.Name = "VB6Label24"
        Me.VB6Label24.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label24.TabIndex = 76
        Me.VB6Label24.Text = "Ind."
        '
        'VB6Label25
        '
        Me.VB6Label25.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label25.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label25.Location = New System.Drawing.Point(0, 81)
        Me.VB6Label25.Name = "VB6Label25"
        Me.VB6Label25.Size = New System.Drawing.Size(66, 13)
        Me.VB6Label25.TabIndex = 75
        Me.VB6Label25.Text = "8º-Cód.Susp."
        '
        'chkIndDeposito8
        '
        Me.chkIndDeposito8.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito8.Location = New System.Drawing.Point(590, 83)
        Me.chkIndDeposito8.Name = "chkIndDeposito8"
        Me.chkIndDeposito8.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito8.TabIndex = 74
        Me.chkIndDeposito8.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito8, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito8.UseVisualStyleBackColor = False
        '
        'txeDtDecisao7
        '
        Me.txeDtDecisao7.AllowPromptAsInput = False
        Me.txeDtDecisao7.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao7.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao7.HidePromptOnLeave = True
        Me.txeDtDecisao7.Location = New System.Drawing.Point(507, 56)
        Me.txeDtDecisao7.Mask = "##/##/####"
        Me.txeDtDecisao7.Name = "txeDtDecisao7"
        Me.txeDtDecisao7.ResetOnPrompt = False
        Me.txeDtDecisao7.ResetOnSpace = False
        Me.txeDtDecisao7.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao7.TabIndex = 66
        Me.txeDtDecisao7.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp7
        '
        Me.txCodSusp7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp7.Location = New System.Drawing.Point(67, 56)
        Me.txCodSusp7.MaxLength = 14
        Me.txCodSusp7.Name = "txCodSusp7"
        Me.txCodSusp7.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp7.TabIndex = 64
        '
        'cbIndDecisao7
        '
        Me.cbIndDecisao7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao7.Location = New System.Drawing.Point(187, 56)
        Me.cbIndDecisao7.Name = "cbIndDecisao7"
        Me.cbIndDecisao7.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao7.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao7.TabIndex = 65
        '
        'VB6Label20
        '
        Me.VB6Label20.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label20.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label20.Location = New System.Drawing.Point(462, 56)
        Me.VB6Label20.Name = "VB6Label20"
        Me.VB6Label20.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label20.TabIndex = 70
        Me.VB6Label20.Text = "Decisao"
        '
        'VB6Label21
        '
        Me.VB6Label21.AutoSize = True
        Me.VB6Label21.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label21.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label21.Location = New System.Drawing.Point(163, 56)
        Me.VB6Label21.Name = "VB6Label21"
        Me.VB6Label21.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label21.TabIndex = 69
        Me.VB6Label21.Text = "Ind."
        '
        'VB6Label22
        '
        Me.VB6Label22.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label22.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label22.Location = New System.Drawing.Point(0, 57)
        Me.VB6Label22.Name = "VB6Label22"
        Me.VB6Label22.Size = New System.Drawing.Size(66, 13)
        Me.VB6Label22.TabIndex = 68
        Me.VB6Label22.Text = "7º-Cód.Susp."
        '
        'chkIndDeposito7
        '
        Me.chkIndDeposito7.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito7.Location = New System.Drawing.Point(590, 59)
        Me.chkIndDeposito7.Name = "chkIndDeposito7"
        Me.chkIndDeposito7.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito7.TabIndex = 67
        Me.chkIndDeposito7.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito7, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito7.UseVisualStyleBackColor = False
        '
        'txeDtDecisao6
        '
        Me.txeDtDecisao6.AllowPromptAsInput = False
        Me.txeDtDecisao6.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao6.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao6.HidePromptOnLeave = True
        Me.txeDtDecisao6.Location = New System.Drawing.Point(508, 32)
        Me.txeDtDecisao6.Mask = "##/##/####"
        Me.txeDtDecisao6.Name = "txeDtDecisao6"
        Me.txeDtDecisao6.ResetOnPrompt = False
        Me.txeDtDecisao6.ResetOnSpace = False
        Me.txeDtDecisao6.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao6.TabIndex = 59
        Me.txeDtDecisao6.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp6
        '
        Me.txCodSusp6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp6.Location = New System.Drawing.Point(67, 32)
        Me.txCodSusp6.MaxLength = 14
        Me.txCodSusp6.Name = "txCodSusp6"
        Me.txCodSusp6.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp6.TabIndex = 57
        '
        'cbIndDecisao6
        '
        Me.cbIndDecisao6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao6.Location = New System.Drawing.Point(187, 32)
        Me.cbIndDecisao6.Name = "cbIndDecisao6"
        Me.cbIndDecisao6.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao6.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao6.TabIndex = 58
        '
        'VB6Label17
        '
        Me.VB6Label17.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label17.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label17.Location = New System.Drawing.Point(463, 32)
        Me.VB6Label17.Name = "VB6Label17"
        Me.VB6Label17.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label17.TabIndex = 63
        Me.VB6Label17.Text = "Decisao"
        '
        'VB6Label18
        '
        Me.VB6Label18.AutoSize = True
        Me.VB6Label18.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label18.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label18.Location = New System.Drawing.Point(164, 33)
        Me.VB6Label18.Name = "VB6Label18"
        Me.VB6Label18.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label18.TabIndex = 62
        Me.VB6Label18.Text = "Ind."
        '
        'VB6Label19
        '
        Me.VB6Label19.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label19.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label19.Location = New System.Drawing.Point(1, 32)
        Me.VB6Label19.Name = "VB6Label19"
        Me.VB6Label19.Size = New System.Drawing.Size(66, 13)
        Me.VB6Label19.TabIndex = 61
        Me.VB6Label19.Text = "6º-Cód.Susp."
        '
        'chkIndDeposito6
        '
        Me.chkIndDeposito6.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito6.Location = New System.Drawing.Point(590, 35)
        Me.chkIndDeposito6.Name = "chkIndDeposito6"
        Me.chkIndDeposito6.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito6.TabIndex = 60
        Me.chkIndDeposito6.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito6, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito6.UseVisualStyleBackColor = False
        '
        'txeDtDecisao5
        '
        Me.txeDtDecisao5.AllowPromptAsInput = False
        Me.txeDtDecisao5.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao5.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao5.HidePromptOnLeave = True
        Me.txeDtDecisao5.Location = New System.Drawing.Point(508, 8)
        Me.txeDtDecisao5.Mask = "##/##/####"
        Me.txeDtDecisao5.Name = "txeDtDecisao5"
        Me.txeDtDecisao5.ResetOnPrompt = False
        Me.txeDtDecisao5.ResetOnSpace = False
        Me.txeDtDecisao5.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao5.TabIndex = 52
        Me.txeDtDecisao5.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp5
        '
        Me.txCodSusp5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp5.Location = New System.Drawing.Point(68, 8)
        Me.txCodSusp5.MaxLength = 14
        Me.txCodSusp5.Name = "txCodSusp5"
        Me.txCodSusp5.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp5.TabIndex = 50
        '
        'cbIndDecisao5
        '
        Me.cbIndDecisao5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao5.Location = New System.Drawing.Point(187, 8)
        Me.cbIndDecisao5.Name = "cbIndDecisao5"
        Me.cbIndDecisao5.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao5.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao5.TabIndex = 51
        '
        'VB6Label14
        '
        Me.VB6Label14.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label14.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label14.Location = New System.Drawing.Point(463, 8)
        Me.VB6Label14.Name = "VB6Label14"
        Me.VB6Label14.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label14.TabIndex = 56
        Me.VB6Label14.Text = "Decisao"
        '
        'VB6Label15
        '
        Me.VB6Label15.AutoSize = True
        Me.VB6Label15.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label15.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label15.Location = New System.Drawing.Point(164, 8)
        Me.VB6Label15.Name = "VB6Label15"
        Me.VB6Label15.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label15.TabIndex = 55
        Me.VB6Label15.Text = "Ind."
        '
        'VB6Label16
        '
        Me.VB6Label16.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label16.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label16.Location = New System.Drawing.Point(1, 8)
        Me.VB6Label16.Name = "VB6Label16"
        Me.VB6Label16.Size = New System.Drawing.Size(66, 13)
        Me.VB6Label16.TabIndex = 54
        Me.VB6Label16.Text = "5º-Cód.Susp."
        '
        'chkIndDeposito5
        '
        Me.chkIndDeposito5.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito5.Location = New System.Drawing.Point(591, 11)
        Me.chkIndDeposito5.Name = "chkIndDeposito5"
        Me.chkIndDeposito5.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito5.TabIndex = 53
        Me.chkIndDeposito5.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito5, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito5.UseVisualStyleBackColor = False
        '
        'SSTab1_TabPage2
        '
        Me.SSTab1_TabPage2.Controls.Add(Me.cbIndDecisao12)
        Me.SSTab1_TabPage2.Controls.Add(Me.cbIndDecisao11)
        Me.SSTab1_TabPage2.Controls.Add(Me.cbIndDecisao10)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label35)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label36)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label37)
        Me.SSTab1_TabPage2.Controls.Add(Me.txeDtDecisao12)
        Me.SSTab1_TabPage2.Controls.Add(Me.txCodSusp12)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label26)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label27)
        Me.SSTab1_TabPage2.Controls.Add(Me.chkIndDeposito12)
        Me.SSTab1_TabPage2.Controls.Add(Me.txeDtDecisao11)
        Me.SSTab1_TabPage2.Controls.Add(Me.txCodSusp11)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label28)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label29)
        Me.SSTab1_TabPage2.Controls.Add(Me.chkIndDeposito11)
        Me.SSTab1_TabPage2.Controls.Add(Me.txeDtDecisao10)
        Me.SSTab1_TabPage2.Controls.Add(Me.txCodSusp10)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label30)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label31)
        Me.SSTab1_TabPage2.Controls.Add(Me.chkIndDeposito10)
        Me.SSTab1_TabPage2.Controls.Add(Me.txeDtDecisao9)
        Me.SSTab1_TabPage2.Controls.Add(Me.txCodSusp9)
        Me.SSTab1_TabPage2.Controls.Add(Me.cbIndDecisao9)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label32)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label33)
        Me.SSTab1_TabPage2.Controls.Add(Me.VB6Label34)
        Me.SSTab1_TabPage2.Controls.Add(Me.chkIndDeposito9)
        Me.SSTab1_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage2.Name = "SSTab1_TabPage2"
        Me.SSTab1_TabPage2.Size = New System.Drawing.Size(680, 109)
        Me.SSTab1_TabPage2.TabIndex = 2
        Me.SSTab1_TabPage2.Text = "Indicativos Susp. Históricos 3"
        Me.SSTab1_TabPage2.UseVisualStyleBackColor = True
        '
        'cbIndDecisao12
        '
        Me.cbIndDecisao12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao12.Location = New System.Drawing.Point(189, 81)
        Me.cbIndDecisao12.Name = "cbIndDecisao12"
        Me.cbIndDecisao12.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao12.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao12.TabIndex = 98
        '
        'cbIndDecisao11
        '
        Me.cbIndDecisao11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao11.Location = New System.Drawing.Point(189, 57)
        Me.cbIndDecisao11.Name = "cbIndDecisao11"
        Me.cbIndDecisao11.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao11.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao11.TabIndex = 92
        '
        'cbIndDecisao10
        '
        Me.cbIndDecisao10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao10.Location = New System.Drawing.Point(189, 33)
        Me.cbIndDecisao10.Name = "cbIndDecisao10"
        Me.cbIndDecisao10.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao10.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao10.TabIndex = 86
        '
        'VB6Label35
        '
        Me.VB6Label35.AutoSize = True
        Me.VB6Label35.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label35.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label35.Location = New System.Drawing.Point(165, 82)
        Me.VB6Label35.Name = "VB6Label35"
        Me.VB6Label35.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label35.TabIndex = 105
        Me.VB6Label35.Text = "Ind."
        '
        'VB6Label36
        '
        Me.VB6Label36.AutoSize = True
        Me.VB6Label36.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label36.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label36.Location = New System.Drawing.Point(165, 58)
        Me.VB6Label36.Name = "VB6Label36"
        Me.VB6Label36.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label36.TabIndex = 104
        Me.VB6Label36.Text = "Ind."
        '
        'VB6Label37
        '
        Me.VB6Label37.AutoSize = True
        Me.VB6Label37.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label37.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label37.Location = New System.Drawing.Point(166, 35)
        Me.VB6Label37.Name = "VB6Label37"
        Me.VB6Label37.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label37.TabIndex = 103
        Me.VB6Label37.Text = "Ind."
        '
        'txeDtDecisao12
        '
        Me.txeDtDecisao12.AllowPromptAsInput = False
        Me.txeDtDecisao12.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao12.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao12.HidePromptOnLeave = True
        Me.txeDtDecisao12.Location = New System.Drawing.Point(509, 81)
        Me.txeDtDecisao12.Mask = "##/##/####"
        Me.txeDtDecisao12.Name = "txeDtDecisao12"
        Me.txeDtDecisao12.ResetOnPrompt = False
        Me.txeDtDecisao12.ResetOnSpace = False
        Me.txeDtDecisao12.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao12.TabIndex = 99
        Me.txeDtDecisao12.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp12
        '
        Me.txCodSusp12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp12.Location = New System.Drawing.Point(69, 81)
        Me.txCodSusp12.MaxLength = 14
        Me.txCodSusp12.Name = "txCodSusp12"
        Me.txCodSusp12.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp12.TabIndex = 97
        '
        'VB6Label26
        '
        Me.VB6Label26.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label26.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label26.Location = New System.Drawing.Point(464, 81)
        Me.VB6Label26.Name = "VB6Label26"
        Me.VB6Label26.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label26.TabIndex = 102
        Me.VB6Label26.Text = "Decisao"
        '
        'VB6Label27
        '
        Me.VB6Label27.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label27.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label27.Location = New System.Drawing.Point(-2, 82)
        Me.VB6Label27.Name = "VB6Label27"
        Me.VB6Label27.Size = New System.Drawing.Size(80, 13)
        Me.VB6Label27.TabIndex = 101
        Me.VB6Label27.Text = "12º-Cód.Susp."
        '
        'chkIndDeposito12
        '
        Me.chkIndDeposito12.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito12.Location = New System.Drawing.Point(592, 84)
        Me.chkIndDeposito12.Name = "chkIndDeposito12"
        Me.chkIndDeposito12.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito12.TabIndex = 100
        Me.chkIndDeposito12.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito12, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito12.UseVisualStyleBackColor = False
        '
        'txeDtDecisao11
        '
        Me.txeDtDecisao11.AllowPromptAsInput = False
        Me.txeDtDecisao11.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao11.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao11.HidePromptOnLeave = True
        Me.txeDtDecisao11.Location = New System.Drawing.Point(509, 57)
        Me.txeDtDecisao11.Mask = "##/##/####"
        Me.txeDtDecisao11.Name = "txeDtDecisao11"
        Me.txeDtDecisao11.ResetOnPrompt = False
        Me.txeDtDecisao11.ResetOnSpace = False
        Me.txeDtDecisao11.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao11.TabIndex = 93
        Me.txeDtDecisao11.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp11
        '
        Me.txCodSusp11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp11.Location = New System.Drawing.Point(69, 57)
        Me.txCodSusp11.MaxLength = 14
        Me.txCodSusp11.Name = "txCodSusp11"
        Me.txCodSusp11.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp11.TabIndex = 91
        '
        'VB6Label28
        '
        Me.VB6Label28.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label28.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label28.Location = New System.Drawing.Point(464, 57)
        Me.VB6Label28.Name = "VB6Label28"
        Me.VB6Label28.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label28.TabIndex = 96
        Me.VB6Label28.Text = "Decisao"
        '
        'VB6Label29
        '
        Me.VB6Label29.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label29.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label29.Location = New System.Drawing.Point(-2, 58)
        Me.VB6Label29.Name = "VB6Label29"
        Me.VB6Label29.Size = New System.Drawing.Size(77, 13)
        Me.VB6Label29.TabIndex = 95
        Me.VB6Label29.Text = "11º-Cód.Susp."
        '
        'chkIndDeposito11
        '
        Me.chkIndDeposito11.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito11.Location = New System.Drawing.Point(592, 60)
        Me.chkIndDeposito11.Name = "chkIndDeposito11"
        Me.chkIndDeposito11.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito11.TabIndex = 94
        Me.chkIndDeposito11.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito11, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito11.UseVisualStyleBackColor = False
        '
        'txeDtDecisao10
        '
        Me.txeDtDecisao10.AllowPromptAsInput = False
        Me.txeDtDecisao10.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao10.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao10.HidePromptOnLeave = True
        Me.txeDtDecisao10.Location = New System.Drawing.Point(510, 33)
        Me.txeDtDecisao10.Mask = "##/##/####"
        Me.txeDtDecisao10.Name = "txeDtDecisao10"
        Me.txeDtDecisao10.ResetOnPrompt = False
        Me.txeDtDecisao10.ResetOnSpace = False
        Me.txeDtDecisao10.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao10.TabIndex = 87
        Me.txeDtDecisao10.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp10
        '
        Me.txCodSusp10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp10.Location = New System.Drawing.Point(69, 33)
        Me.txCodSusp10.MaxLength = 14
        Me.txCodSusp10.Name = "txCodSusp10"
        Me.txCodSusp10.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp10.TabIndex = 85
        '
        'VB6Label30
        '
        Me.VB6Label30.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label30.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label30.Location = New System.Drawing.Point(465, 33)
        Me.VB6Label30.Name = "VB6Label30"
        Me.VB6Label30.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label30.TabIndex = 90
        Me.VB6Label30.Text = "Decisao"
        '
        'VB6Label31
        '
        Me.VB6Label31.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label31.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label31.Location = New System.Drawing.Point(-2, 33)
        Me.VB6Label31.Name = "VB6Label31"
        Me.VB6Label31.Size = New System.Drawing.Size(76, 13)
        Me.VB6Label31.TabIndex = 89
        Me.VB6Label31.Text = "10º-Cód.Susp."
        '
        'chkIndDeposito10
        '
        Me.chkIndDeposito10.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito10.Location = New System.Drawing.Point(592, 36)
        Me.chkIndDeposito10.Name = "chkIndDeposito10"
        Me.chkIndDeposito10.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito10.TabIndex = 88
        Me.chkIndDeposito10.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito10, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito10.UseVisualStyleBackColor = False
        '
        'txeDtDecisao9
        '
        Me.txeDtDecisao9.AllowPromptAsInput = False
        Me.txeDtDecisao9.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao9.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao9.HidePromptOnLeave = True
        Me.txeDtDecisao9.Location = New System.Drawing.Point(510, 9)
        Me.txeDtDecisao9.Mask = "##/##/####"
        Me.txeDtDecisao9.Name = "txeDtDecisao9"
        Me.txeDtDecisao9.ResetOnPrompt = False
        Me.txeDtDecisao9.ResetOnSpace = False
        Me.txeDtDecisao9.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao9.TabIndex = 80
        Me.txeDtDecisao9.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp9
        '
        Me.txCodSusp9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp9.Location = New System.Drawing.Point(69, 9)
        Me.txCodSusp9.MaxLength = 14
        Me.txCodSusp9.Name = "txCodSusp9"
        Me.txCodSusp9.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp9.TabIndex = 78
        '
        'cbIndDecisao9
        '
        Me.cbIndDecisao9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao9.Location = New System.Drawing.Point(189, 9)
        Me.cbIndDecisao9.Name = "cbIndDecisao9"
        Me.cbIndDecisao9.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao9.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao9.TabIndex = 79
        '
        'VB6Label32
        '
        Me.VB6Label32.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label32.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label32.Location = New System.Drawing.Point(465, 9)
        Me.VB6Label32.Name = "VB6Label32"
        Me.VB6Label32.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label32.TabIndex = 84
        Me.VB6Label32.Text = "Decisao"
        '
        'VB6Label33
        '
        Me.VB6Label33.AutoSize = True
        Me.VB6Label33.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label33.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label33.Location = New System.Drawing.Point(166, 9)
        Me.VB6Label33.Name = "VB6Label33"
        Me.VB6Label33.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label33.TabIndex = 83
        Me.VB6Label33.Text = "Ind."
        '
        'VB6Label34
        '
        Me.VB6Label34.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label34.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label34.Location = New System.Drawing.Point(2, 9)
        Me.VB6Label34.Name = "VB6Label34"
        Me.VB6Label34.Size = New System.Drawing.Size(69, 13)
        Me.VB6Label34.TabIndex = 82
        Me.VB6Label34.Text = "9º-Cód.Susp."
        '
        'chkIndDeposito9
        '
        Me.chkIndDeposito9.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito9.Location = New System.Drawing.Point(593, 12)
        Me.chkIndDeposito9.Name = "chkIndDeposito9"
        Me.chkIndDeposito9.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito9.TabIndex = 81
        Me.chkIndDeposito9.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito9, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito9.UseVisualStyleBackColor = False
        '
        'SSTab1_TabPage3
        '
        Me.SSTab1_TabPage3.Controls.Add(Me.cbIndDecisao16)
        Me.SSTab1_TabPage3.Controls.Add(Me.cbIndDecisao15)
        Me.SSTab1_TabPage3.Controls.Add(Me.cbIndDecisao14)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label38)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label39)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label40)
        Me.SSTab1_TabPage3.Controls.Add(Me.txeDtDecisao16)
        Me.SSTab1_TabPage3.Controls.Add(Me.txCodSusp16)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label41)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label42)
        Me.SSTab1_TabPage3.Controls.Add(Me.chkIndDeposito16)
        Me.SSTab1_TabPage3.Controls.Add(Me.txeDtDecisao15)
        Me.SSTab1_TabPage3.Controls.Add(Me.txCodSusp15)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label43)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label44)
        Me.SSTab1_TabPage3.Controls.Add(Me.chkIndDeposito15)
        Me.SSTab1_TabPage3.Controls.Add(Me.txeDtDecisao14)
        Me.SSTab1_TabPage3.Controls.Add(Me.txCodSusp14)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label45)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label46)
        Me.SSTab1_TabPage3.Controls.Add(Me.chkIndDeposito14)
        Me.SSTab1_TabPage3.Controls.Add(Me.txeDtDecisao13)
        Me.SSTab1_TabPage3.Controls.Add(Me.txCodSusp13)
        Me.SSTab1_TabPage3.Controls.Add(Me.cbIndDecisao13)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label47)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label48)
        Me.SSTab1_TabPage3.Controls.Add(Me.VB6Label49)
        Me.SSTab1_TabPage3.Controls.Add(Me.chkIndDeposito13)
        Me.SSTab1_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage3.Name = "SSTab1_TabPage3"
        Me.SSTab1_TabPage3.Size = New System.Drawing.Size(680, 109)
        Me.SSTab1_TabPage3.TabIndex = 3
        Me.SSTab1_TabPage3.Text = "Indicativos Susp. Históricos 4"
        Me.SSTab1_TabPage3.UseVisualStyleBackColor = True
        '
        'cbIndDecisao16
        '
        Me.cbIndDecisao16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao16.Location = New System.Drawing.Point(190, 80)
        Me.cbIndDecisao16.Name = "cbIndDecisao16"
        Me.cbIndDecisao16.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao16.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao16.TabIndex = 126
        '
        'cbIndDecisao15
        '
        Me.cbIndDecisao15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao15.Location = New System.Drawing.Point(190, 56)
        Me.cbIndDecisao15.Name = "cbIndDecisao15"
        Me.cbIndDecisao15.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao15.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao15.TabIndex = 120
        '
        'cbIndDecisao14
        '
        Me.cbIndDecisao14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao14.Location = New System.Drawing.Point(190, 32)
        Me.cbIndDecisao14.Name = "cbIndDecisao14"
        Me.cbIndDecisao14.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao14.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao14.TabIndex = 114
        '
        'VB6Label38
        '
        Me.VB6Label38.AutoSize = True
        Me.VB6Label38.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label38.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label38.Location = New System.Drawing.Point(166, 81)
        Me.VB6Label38.Name = "VB6Label38"
        Me.VB6Label38.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label38.TabIndex = 133
        Me.VB6Label38.Text = "Ind."
        '
        'VB6Label39
        '
        Me.VB6Label39.AutoSize = True
        Me.VB6Label39.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label39.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label39.Location = New System.Drawing.Point(166, 57)
        Me.VB6Label39.Name = "VB6Label39"
        Me.VB6Label39.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label39.TabIndex = 132
        Me.VB6Label39.Text = "Ind."
        '
        'VB6Label40
        '
        Me.VB6Label40.AutoSize = True
        Me.VB6Label40.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label40.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label40.Location = New System.Drawing.Point(167, 34)
        Me.VB6Label40.Name = "VB6Label40"
        Me.VB6Label40.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label40.TabIndex = 131
        Me.VB6Label40.Text = "Ind."
        '
        'txeDtDecisao16
        '
        Me.txeDtDecisao16.AllowPromptAsInput = False
        Me.txeDtDecisao16.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao16.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao16.HidePromptOnLeave = True
        Me.txeDtDecisao16.Location = New System.Drawing.Point(508, 80)
        Me.txeDtDecisao16.Mask = "##/##/####"
        Me.txeDtDecisao16.Name = "txeDtDecisao16"
        Me.txeDtDecisao16.ResetOnPrompt = False
        Me.txeDtDecisao16.ResetOnSpace = False
        Me.txeDtDecisao16.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao16.TabIndex = 127
        Me.txeDtDecisao16.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp16
        '
        Me.txCodSusp16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp16.Location = New System.Drawing.Point(70, 80)
        Me.txCodSusp16.MaxLength = 14
        Me.txCodSusp16.Name = "txCodSusp16"
        Me.txCodSusp16.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp16.TabIndex = 125
        '
        'VB6Label41
        '
        Me.VB6Label41.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label41.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label41.Location = New System.Drawing.Point(463, 80)
        Me.VB6Label41.Name = "VB6Label41"
        Me.VB6Label41.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label41.TabIndex = 130
        Me.VB6Label41.Text = "Decisao"
        '
        'VB6Label42
        '
        Me.VB6Label42.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label42.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label42.Location = New System.Drawing.Point(-1, 81)
        Me.VB6Label42.Name = "VB6Label42"
        Me.VB6Label42.Size = New System.Drawing.Size(80, 13)
        Me.VB6Label42.TabIndex = 129
        Me.VB6Label42.Text = "16º-Cód.Susp."
        '
        'chkIndDeposito16
        '
        Me.chkIndDeposito16.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito16.Location = New System.Drawing.Point(591, 83)
        Me.chkIndDeposito16.Name = "chkIndDeposito16"
        Me.chkIndDeposito16.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito16.TabIndex = 128
        Me.chkIndDeposito16.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito16, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito16.UseVisualStyleBackColor = False
        '
        'txeDtDecisao15
        '
        Me.txeDtDecisao15.AllowPromptAsInput = False
        Me.txeDtDecisao15.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao15.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao15.HidePromptOnLeave = True
        Me.txeDtDecisao15.Location = New System.Drawing.Point(508, 56)
        Me.txeDtDecisao15.Mask = "##/##/####"
        Me.txeDtDecisao15.Name = "txeDtDecisao15"
        Me.txeDtDecisao15.ResetOnPrompt = False
        Me.txeDtDecisao15.ResetOnSpace = False
        Me.txeDtDecisao15.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao15.TabIndex = 121
        Me.txeDtDecisao15.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp15
        '
        Me.txCodSusp15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp15.Location = New System.Drawing.Point(70, 56)
        Me.txCodSusp15.MaxLength = 14
        Me.txCodSusp15.Name = "txCodSusp15"
        Me.txCodSusp15.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp15.TabIndex = 119
        '
        'VB6Label43
        '
        Me.VB6Label43.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label43.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label43.Location = New System.Drawing.Point(463, 56)
        Me.VB6Label43.Name = "VB6Label43"
        Me.VB6Label43.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label43.TabIndex = 124
        Me.VB6Label43.Text = "Decisao"
        '
        'VB6Label44
        '
        Me.VB6Label44.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label44.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label44.Location = New System.Drawing.Point(-1, 57)
        Me.VB6Label44.Name = "VB6Label44"
        Me.VB6Label44.Size = New System.Drawing.Size(77, 13)
        Me.VB6Label44.TabIndex = 123
        Me.VB6Label44.Text = "15º-Cód.Susp."
        '
        'chkIndDeposito15
        '
        Me.chkIndDeposito15.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito15.Location = New System.Drawing.Point(591, 59)
        Me.chkIndDeposito15.Name = "chkIndDeposito15"
        Me.chkIndDeposito15.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito15.TabIndex = 122
        Me.chkIndDeposito15.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito15, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito15.UseVisualStyleBackColor = False
        '
        'txeDtDecisao14
        '
        Me.txeDtDecisao14.AllowPromptAsInput = False
        Me.txeDtDecisao14.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao14.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao14.HidePromptOnLeave = True
        Me.txeDtDecisao14.Location = New System.Drawing.Point(509, 32)
        Me.txeDtDecisao14.Mask = "##/##/####"
        Me.txeDtDecisao14.Name = "txeDtDecisao14"
        Me.txeDtDecisao14.ResetOnPrompt = False
        Me.txeDtDecisao14.ResetOnSpace = False
        Me.txeDtDecisao14.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao14.TabIndex = 115
        Me.txeDtDecisao14.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp14
        '
        Me.txCodSusp14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp14.Location = New System.Drawing.Point(70, 32)
        Me.txCodSusp14.MaxLength = 14
        Me.txCodSusp14.Name = "txCodSusp14"
        Me.txCodSusp14.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp14.TabIndex = 113
        '
        'VB6Label45
        '
        Me.VB6Label45.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label45.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label45.Location = New System.Drawing.Point(464, 32)
        Me.VB6Label45.Name = "VB6Label45"
        Me.VB6Label45.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label45.TabIndex = 118
        Me.VB6Label45.Text = "Decisao"
        '
        'VB6Label46
        '
        Me.VB6Label46.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label46.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label46.Location = New System.Drawing.Point(-1, 32)
        Me.VB6Label46.Name = "VB6Label46"
        Me.VB6Label46.Size = New System.Drawing.Size(76, 13)
        Me.VB6Label46.TabIndex = 117
        Me.VB6Label46.Text = "14º-Cód.Susp."
        '
        'chkIndDeposito14
        '
        Me.chkIndDeposito14.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito14.Location = New System.Drawing.Point(591, 35)
        Me.chkIndDeposito14.Name = "chkIndDeposito14"
        Me.chkIndDeposito14.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito14.TabIndex = 116
        Me.chkIndDeposito14.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito14, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito14.UseVisualStyleBackColor = False
        '
        'txeDtDecisao13
        '
        Me.txeDtDecisao13.AllowPromptAsInput = False
        Me.txeDtDecisao13.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeDtDecisao13.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeDtDecisao13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeDtDecisao13.HidePromptOnLeave = True
        Me.txeDtDecisao13.Location = New System.Drawing.Point(509, 8)
        Me.txeDtDecisao13.Mask = "##/##/####"
        Me.txeDtDecisao13.Name = "txeDtDecisao13"
        Me.txeDtDecisao13.ResetOnPrompt = False
        Me.txeDtDecisao13.ResetOnSpace = False
        Me.txeDtDecisao13.Size = New System.Drawing.Size(77, 20)
        Me.txeDtDecisao13.TabIndex = 108
        Me.txeDtDecisao13.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCodSusp13
        '
        Me.txCodSusp13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodSusp13.Location = New System.Drawing.Point(71, 8)
        Me.txCodSusp13.MaxLength = 14
        Me.txCodSusp13.Name = "txCodSusp13"
        Me.txCodSusp13.Size = New System.Drawing.Size(94, 20)
        Me.txCodSusp13.TabIndex = 106
        '
        'cbIndDecisao13
        '
        Me.cbIndDecisao13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbIndDecisao13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbIndDecisao13.Location = New System.Drawing.Point(190, 8)
        Me.cbIndDecisao13.Name = "cbIndDecisao13"
        Me.cbIndDecisao13.Size = New System.Drawing.Size(272, 21)
        Me.cbIndDecisao13.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbIndDecisao13.TabIndex = 107
        '
        'VB6Label47
        '
        Me.VB6Label47.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label47.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label47.Location = New System.Drawing.Point(464, 8)
        Me.VB6Label47.Name = "VB6Label47"
        Me.VB6Label47.Size = New System.Drawing.Size(46, 13)
        Me.VB6Label47.TabIndex = 112
        Me.VB6Label47.Text = "Decisao"
        '
        'VB6Label48
        '
        Me.VB6Label48.AutoSize = True
        Me.VB6Label48.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label48.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label48.Location = New System.Drawing.Point(167, 8)
        Me.VB6Label48.Name = "VB6Label48"
        Me.VB6Label48.Size = New System.Drawing.Size(25, 13)
        Me.VB6Label48.TabIndex = 111
        Me.VB6Label48.Text = "Ind."
        '
        'VB6Label49
        '
        Me.VB6Label49.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label49.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.VB6Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label49.Location = New System.Drawing.Point(0, 8)
        Me.VB6Label49.Name = "VB6Label49"
        Me.VB6Label49.Size = New System.Drawing.Size(75, 13)
        Me.VB6Label49.TabIndex = 110
        Me.VB6Label49.Text = "13º-Cód.Susp."
        '
        'chkIndDeposito13
        '
        Me.chkIndDeposito13.BackColor = System.Drawing.SystemColors.Control
        Me.chkIndDeposito13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndDeposito13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIndDeposito13.Location = New System.Drawing.Point(591, 11)
        Me.chkIndDeposito13.Name = "chkIndDeposito13"
        Me.chkIndDeposito13.Size = New System.Drawing.Size(86, 16)
        Me.chkIndDeposito13.TabIndex = 109
        Me.chkIndDeposito13.Text = "Ind.Depósito"
        Me.ToolTip1.SetToolTip(Me.chkIndDeposito13, "Indicativo de Depósito do Montante Integral")
        Me.chkIndDeposito13.UseVisualStyleBackColor = False
        '
        'f77ProcessoCadastroEdita
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(704, 659)
        Me.Controls.Add(Me.SSTab1)
        Me.Controls.Add(Me.txObservacao)
        Me.Controls.Add(Me.CRTBAR1)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.frTpProcesso)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.PL1)
        Me.Controls.Add(Me.Label2)
        Me.HelpContextID = 70304100
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(311, 120)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "f77ProcessoCadastroEdita"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "8302000"
        Me.Text = "Cadastros"
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.frTpProcesso.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.frIndAutoria.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        CType(Me.CRTBAR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1.ResumeLayout(False)
        Me.SSTab1_TabPage0.ResumeLayout(False)
        Me.SSTab1_TabPage0.PerformLayout()
        Me.SSTab1_TabPage1.ResumeLayout(False)
        Me.SSTab1_TabPage1.PerformLayout()
        Me.SSTab1_TabPage2.ResumeLayout(False)
        Me.SSTab1_TabPage2.PerformLayout()
        Me.SSTab1_TabPage3.ResumeLayout(False)
        Me.SSTab1_TabPage3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
