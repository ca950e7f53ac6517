Partial Class f77ESORegPrelimS2190
    Inherits VBLibrary.VB6Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(f77ESORegPrelimS2190))
        Me.picOk = New VBLibrary.VB6PictureBox
        Me.Frame2 = New VBLibrary.VB6Frame
        Me.cmdEnviaEvento = New VBLibrary.VB6CommandButton
        Me.CmdSelTodasFolhas = New VBLibrary.VB6CommandButton
        Me.CmdDesTodasFolhas = New VBLibrary.VB6CommandButton
        Me.Label8 = New VBLibrary.VB6Label
        Me.Frame1 = New VBLibrary.VB6Frame
        Me.txeCompet = New VBLibrary.VB6MaskEdBox
        Me.Label7 = New VBLibrary.VB6Label
        Me.grRegPrelim = New VBLibrary.VB6MSFlexGrid
        Me.Picture1 = New VBLibrary.VB6PictureBox
        Me.Label20 = New VBLibrary.VB6Label
        Me.Label17 = New VBLibrary.VB6Label
        Me.CRTBAR1 = New CRToolBar80.CRTBAR
        Me.PL1 = New CRPLst80.PL
        Me.frEdicao = New VBLibrary.VB6Frame
        Me.SSTab1 = New VBLibrary.VB6SSTab
        Me.SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.frRegPrelim1 = New VBLibrary.VB6Frame
        Me.chkAdmitido = New VBLibrary.VB6CheckBox
        Me.chkEvtGerado = New VBLibrary.VB6CheckBox
        Me.cbFilial = New VBLibrary.VB6ComboBox
        Me.txCodigo = New VBLibrary.VB6TextBox
        Me.txNome = New VBLibrary.VB6TextBox
        Me.chkDesabilitado = New VBLibrary.VB6CheckBox
        Me.txDtNascimento = New VBLibrary.VB6MaskEdBox
        Me.txDtAdmissao = New VBLibrary.VB6MaskEdBox
        Me.txCPF = New VBLibrary.VB6MaskEdBox
        Me.Label6 = New VBLibrary.VB6Label
        Me.Label5 = New VBLibrary.VB6Label
        Me.Label4 = New VBLibrary.VB6Label
        Me.Label1 = New VBLibrary.VB6Label
        Me.Label3 = New VBLibrary.VB6Label
        Me.Label2 = New VBLibrary.VB6Label
        Me.SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.frRegPrelim2 = New VBLibrary.VB6Frame
        Me.frCateg = New VBLibrary.VB6Frame
        Me.cmdPlist_000 = New VBLibrary.VB6CommandButton
        Me.txCatTrab = New VBLibrary.VB6TextBox
        Me.lblESCodCateg = New VBLibrary.VB6Label
        Me.Label12_012 = New VBLibrary.VB6Label
        Me.frESMatrESocial = New VBLibrary.VB6Frame
        Me.cmdGeraNvMatr = New VBLibrary.VB6CommandButton
        Me.Label11 = New VBLibrary.VB6Label
        Me.txMatrESocial = New VBLibrary.VB6TextBox
        Me.SSTab1_TabPage2 = New System.Windows.Forms.TabPage
        Me.frRegPrelim3 = New VBLibrary.VB6Frame
        Me.frTermino = New VBLibrary.VB6Frame
        Me.txDtTermino = New VBLibrary.VB6MaskEdBox
        Me.Label12_007 = New VBLibrary.VB6Label
        Me.cbTpContrato = New VBLibrary.VB6ComboBox
        Me.VB6Label1 = New VBLibrary.VB6Label
        Me.frESNatAtividade = New VBLibrary.VB6Frame
        Me.opESNatAtividade_000 = New VBLibrary.VB6OptionButton
        Me.opESNatAtividade_001 = New VBLibrary.VB6OptionButton
        Me.SSTAB1_TabPage3 = New System.Windows.Forms.TabPage
        Me.frRegPrelim4 = New VBLibrary.VB6Frame
        Me.cbUnidPagto = New VBLibrary.VB6ComboBox
        Me.VB6Label3 = New VBLibrary.VB6Label
        Me.txSalario = New VBLibrary.VB6TextBox
        Me.Label17_006 = New VBLibrary.VB6Label
        Me.txCBO = New VBLibrary.VB6TextBox
        Me.VB6Label2 = New VBLibrary.VB6Label
        Me.cmdPlist_001 = New VBLibrary.VB6CommandButton
        Me.txCodCargo = New VBLibrary.VB6TextBox
        Me.lblCargo = New VBLibrary.VB6Label
        Me.Label17_000 = New VBLibrary.VB6Label
        CType(Me.picOk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.grRegPrelim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        CType(Me.CRTBAR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PL1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frEdicao.SuspendLayout()
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab1.SuspendLayout()
        Me.SSTab1_TabPage0.SuspendLayout()
        Me.frRegPrelim1.SuspendLayout()
        Me.SSTab1_TabPage1.SuspendLayout()
        Me.frRegPrelim2.SuspendLayout()
        Me.frCateg.SuspendLayout()
        Me.frESMatrESocial.SuspendLayout()
        Me.SSTab1_TabPage2.SuspendLayout()
        Me.frRegPrelim3.SuspendLayout()
        Me.frTermino.SuspendLayout()
        Me.frESNatAtividade.SuspendLayout()
        Me.SSTAB1_TabPage3.SuspendLayout()
        Me.frRegPrelim4.SuspendLayout()
        Me.SuspendLayout()
        '
        'picOk
        '
        Me.picOk.Appearance = VBLibrary.VB6AppearanceConstants.vbFlat
        Me.picOk.BackColor = System.Drawing.SystemColors.Window
        Me.picOk.BackgroundImage = CType(resources.GetObject("picOk.BackgroundImage"), System.Drawing.Image)
        Me.picOk.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picOk.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picOk.Location = New System.Drawing.Point(732, 116)
        Me.picOk.Name = "picOk"
        Me.picOk.Size = New System.Drawing.Size(25, 17)
        Me.picOk.TabIndex = 27
        Me.picOk.Visible = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.cmdEnviaEvento)
        Me.Frame2.Controls.Add(Me.CmdSelTodasFolhas)
        Me.Frame2.Controls.Add(Me.CmdDesTodasFolhas)
        Me.Frame2.Controls.Add(Me.Label8)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(644, 359)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(408, 159)
        Me.Frame2.TabIndex = 22
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Envio dos Eventos de Registro Preliminar (S-2190) para o Ambiente do eSocial"
        '
        'cmdEnviaEvento
        '
        Me.cmdEnviaEvento.BackColor = System.Drawing.SystemColors.Control
        Me.cmdEnviaEvento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEnviaEvento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdEnviaEvento.Location = New System.Drawing.Point(222, 68)
        Me.cmdEnviaEvento.Name = "cmdEnviaEvento"
        Me.cmdEnviaEvento.Size = New System.Drawing.Size(175, 22)
        Me.cmdEnviaEvento.TabIndex = 26
        Me.cmdEnviaEvento.Text = "Envio Evento Ambiente eSocial"
        Me.cmdEnviaEvento.UseVisualStyleBackColor = False
        '
        'CmdSelTodasFolhas
        '
        Me.CmdSelTodasFolhas.BackColor = System.Drawing.SystemColors.Control
        Me.CmdSelTodasFolhas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdSelTodasFolhas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdSelTodasFolhas.Location = New System.Drawing.Point(185, 28)
        Me.CmdSelTodasFolhas.Name = "CmdSelTodasFolhas"
        Me.CmdSelTodasFolhas.Size = New System.Drawing.Size(103, 22)
        Me.CmdSelTodasFolhas.TabIndex = 25
        Me.CmdSelTodasFolhas.Text = "&Seleciona Todos"
        Me.CmdSelTodasFolhas.UseVisualStyleBackColor = False
        '
        'CmdDesTodasFolhas
        '
        Me.CmdDesTodasFolhas.BackColor = System.Drawing.SystemColors.Control
        Me.CmdDesTodasFolhas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdDesTodasFolhas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdDesTodasFolhas.Location = New System.Drawing.Point(291, 28)
        Me.CmdDesTodasFolhas.Name = "CmdDesTodasFolhas"
        Me.CmdDesTodasFolhas.Size = New System.Drawing.Size(106, 22)
        Me.CmdDesTodasFolhas.TabIndex = 24
        Me.CmdDesTodasFolhas.Text = "&Desmarca Todos"
        Me.CmdDesTodasFolhas.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Blue
        Me.Label8.Location = New System.Drawing.Point(12, 106)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(390, 46)
        Me.Label8.TabIndex = 23
        Me.Label8.Text = resources.GetString("Label8.Text")
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txeCompet)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 108)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(161, 45)
        Me.Frame1.TabIndex = 20
        Me.Frame1.TabStop = False
        '
        'txeCompet
        '
        Me.txeCompet.AllowPromptAsInput = False
        Me.txeCompet.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txeCompet.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txeCompet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txeCompet.HidePromptOnLeave = True
        Me.txeCompet.Location = New System.Drawing.Point(83, 16)
        Me.txeCompet.Mask = "####\/##"
        Me.txeCompet.Name = "txeCompet"
        Me.txeCompet.ResetOnPrompt = False
        Me.txeCompet.ResetOnSpace = False
        Me.txeCompet.Size = New System.Drawing.Size(70, 20)
        Me.txeCompet.TabIndex = 0
        Me.txeCompet.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Competência"
        '
        'grRegPrelim
        '
        Me.grRegPrelim.AllowBigSelection = False
        Me.grRegPrelim.AllowUserResizing = VBLibrary.MSFlexGridLib.AllowUserResizeSettings.flexResizeColumns
        Me.grRegPrelim.Appearance = VBLibrary.MSFlexGridLib.AppearanceSettings.flexFlat
        Me.grRegPrelim.BackColorBkg = System.Drawing.Color.Empty
        Me.grRegPrelim.BackColorFixed = System.Drawing.Color.Empty
        Me.grRegPrelim.BackColorSel = System.Drawing.Color.Empty
        Me.grRegPrelim.BorderStyle = VBLibrary.MSFlexGridLib.BorderStyleSettings.flexBorderNone
        Me.grRegPrelim.Cols = 3
        Me.grRegPrelim.FixedCols = 0
        Me.grRegPrelim.FocusRect = VBLibrary.MSFlexGridLib.FocusRectSettings.flexFocusNone
        Me.grRegPrelim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grRegPrelim.ForeColorFixed = System.Drawing.Color.Empty
        Me.grRegPrelim.ForeColorSel = System.Drawing.Color.Red
        Me.grRegPrelim.FormatString = Nothing
        Me.grRegPrelim.GridColor = System.Drawing.Color.Empty
        Me.grRegPrelim.GridColorFixed = System.Drawing.Color.Empty
        Me.grRegPrelim.GridLines = VBLibrary.MSFlexGridLib.GridLineSettings.flexGridNone
        Me.grRegPrelim.GridLinesFixed = VBLibrary.MSFlexGridLib.GridLineSettings.flexGridNone
        Me.grRegPrelim.GridLineWidth = CType(0, Short)
        Me.grRegPrelim.HighLight = VBLibrary.MSFlexGridLib.HighLightSettings.flexHighlightNever
        Me.grRegPrelim.Location = New System.Drawing.Point(8, 160)
        CType(Me.grRegPrelim, VBLibrary.VB6Control).Name = "grRegPrelim"
        Me.grRegPrelim.Redraw = False
        Me.grRegPrelim.SelectionMode = VBLibrary.MSFlexGridLib.SelectionModeSettings.flexSelectionByRow
        Me.grRegPrelim.Size = New System.Drawing.Size(1044, 193)
        Me.grRegPrelim.TabIndex = 5
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.Picture1.Controls.Add(Me.Label20)
        Me.Picture1.Controls.Add(Me.Label17)
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(1061, 69)
        Me.Picture1.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(8, 4)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(113, 13)
        Me.Label20.TabIndex = 4
        Me.Label20.Text = "Registro Preliminar"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(14, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(1033, 40)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = resources.GetString("Label17.Text")
        '
        'CRTBAR1
        '
        CType(Me.CRTBAR1, VBLibrary.VB6UserControl).Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        CType(Me.CRTBAR1, VBLibrary.VB6UserControl).BackColor = System.Drawing.SystemColors.Control
        Me.CRTBAR1.Dock = System.Windows.Forms.DockStyle.Top
        CType(Me.CRTBAR1, VBLibrary.VB6UserControl).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CRTBAR1.Location = New System.Drawing.Point(0, 69)
        CType(Me.CRTBAR1, VBLibrary.VB6UserControl).Name = "CRTBAR1"
        Me.CRTBAR1.Size = New System.Drawing.Size(1061, 39)
        Me.CRTBAR1.TabIndex = 28
        '
        'PL1
        '
        CType(Me.PL1, VBLibrary.VB6UserControl).BackColor = System.Drawing.SystemColors.Control
        CType(Me.PL1, VBLibrary.VB6UserControl).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.PL1, VBLibrary.VB6UserControl).InvisibleAtRuntime = True
        CType(Me.PL1, VBLibrary.VB6UserControl).KeyPreview = True
        Me.PL1.Location = New System.Drawing.Point(903, 108)
        CType(Me.PL1, VBLibrary.VB6UserControl).Name = "PL1"
        Me.PL1.Size = New System.Drawing.Size(22, 22)
        Me.PL1.TabIndex = 491
        '
        'frEdicao
        '
        Me.frEdicao.BackColor = System.Drawing.SystemColors.Control
        Me.frEdicao.Controls.Add(Me.SSTab1)
        Me.frEdicao.Enabled = False
        Me.frEdicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frEdicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frEdicao.Location = New System.Drawing.Point(8, 359)
        Me.frEdicao.Name = "frEdicao"
        Me.frEdicao.Size = New System.Drawing.Size(625, 159)
        Me.frEdicao.TabIndex = 492
        Me.frEdicao.TabStop = False
        Me.frEdicao.Text = "Cadastro"
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me.SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me.SSTAB1_TabPage3)
        Me.SSTab1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1.ItemSize = New System.Drawing.Size(62, 20)
        Me.SSTab1.Location = New System.Drawing.Point(9, 16)
        Me.SSTab1.Multiline = True
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.ShowToolTips = True
        Me.SSTab1.Size = New System.Drawing.Size(609, 136)
        Me.SSTab1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.SSTab1.Tab = 0
        Me.SSTab1.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.SSTab1.TabIndex = 491
        Me.SSTab1.TabMaxWidth = 0!
        '
        'SSTab1_TabPage0
        '
        Me.SSTab1_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage0.Controls.Add(Me.frRegPrelim1)
        Me.SSTab1_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage0.Name = "SSTab1_TabPage0"
        Me.SSTab1_TabPage0.Size = New System.Drawing.Size(601, 108)
        Me.SSTab1_TabPage0.TabIndex = 0
        Me.SSTab1_TabPage0.Text = "Identificação"
        '
        'frRegPrelim1
        '
        Me.frRegPrelim1.BackColor = System.Drawing.SystemColors.Control
        Me.frRegPrelim1.Controls.Add(Me.chkAdmitido)
        Me.frRegPrelim1.Controls.Add(Me.chkEvtGerado)
        Me.frRegPrelim1.Controls.Add(Me.cbFilial)
        Me.frRegPrelim1.Controls.Add(Me.txCodigo)
        Me.frRegPrelim1.Controls.Add(Me.txNome)
        Me.frRegPrelim1.Controls.Add(Me.chkDesabilitado)
        Me.frRegPrelim1.Controls.Add(Me.txDtNascimento)
        Me.frRegPrelim1.Controls.Add(Me.txDtAdmissao)
        Me.frRegPrelim1.Controls.Add(Me.txCPF)
        Me.frRegPrelim1.Controls.Add(Me.Label6)
        Me.frRegPrelim1.Controls.Add(Me.Label5)
        Me.frRegPrelim1.Controls.Add(Me.Label4)
        Me.frRegPrelim1.Controls.Add(Me.Label1)
        Me.frRegPrelim1.Controls.Add(Me.Label3)
        Me.frRegPrelim1.Controls.Add(Me.Label2)
        Me.frRegPrelim1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frRegPrelim1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frRegPrelim1.Location = New System.Drawing.Point(9, 3)
        Me.frRegPrelim1.Name = "frRegPrelim1"
        Me.frRegPrelim1.Size = New System.Drawing.Size(579, 97)
        Me.frRegPrelim1.TabIndex = 6
        Me.frRegPrelim1.TabStop = False
        '
        'chkAdmitido
        '
        Me.chkAdmitido.BackColor = System.Drawing.SystemColors.Control
        Me.chkAdmitido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdmitido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAdmitido.Location = New System.Drawing.Point(449, 19)
        Me.chkAdmitido.Name = "chkAdmitido"
        Me.chkAdmitido.Size = New System.Drawing.Size(123, 17)
        Me.chkAdmitido.TabIndex = 30
        Me.chkAdmitido.Text = "Admissão Efetuada"
        Me.chkAdmitido.UseVisualStyleBackColor = False
        '
        'chkEvtGerado
        '
        Me.chkEvtGerado.BackColor = System.Drawing.SystemColors.Control
        Me.chkEvtGerado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEvtGerado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEvtGerado.Location = New System.Drawing.Point(449, 37)
        Me.chkEvtGerado.Name = "chkEvtGerado"
        Me.chkEvtGerado.Size = New System.Drawing.Size(111, 16)
        Me.chkEvtGerado.TabIndex = 28
        Me.chkEvtGerado.Text = "Evento Gerado"
        Me.chkEvtGerado.UseVisualStyleBackColor = False
        '
        'cbFilial
        '
        Me.cbFilial.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbFilial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFilial.Location = New System.Drawing.Point(188, 19)
        Me.cbFilial.Name = "cbFilial"
        Me.cbFilial.Size = New System.Drawing.Size(93, 21)
        Me.cbFilial.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbFilial.TabIndex = 19
        '
        'txCodigo
        '
        Me.txCodigo.Enabled = False
        Me.txCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodigo.Location = New System.Drawing.Point(52, 20)
        Me.txCodigo.Multiline = True
        Me.txCodigo.Name = "txCodigo"
        Me.txCodigo.ReadOnly = True
        Me.txCodigo.Size = New System.Drawing.Size(91, 19)
        Me.txCodigo.TabIndex = 10
        '
        'txNome
        '
        Me.txNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txNome.Location = New System.Drawing.Point(52, 44)
        Me.txNome.MaxLength = 70
        Me.txNome.Name = "txNome"
        Me.txNome.Size = New System.Drawing.Size(384, 20)
        Me.txNome.TabIndex = 2
        Me.txNome.Text = " "
        '
        'chkDesabilitado
        '
        Me.chkDesabilitado.BackColor = System.Drawing.SystemColors.Control
        Me.chkDesabilitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDesabilitado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDesabilitado.Location = New System.Drawing.Point(450, 55)
        Me.chkDesabilitado.Name = "chkDesabilitado"
        Me.chkDesabilitado.Size = New System.Drawing.Size(95, 16)
        Me.chkDesabilitado.TabIndex = 7
        Me.chkDesabilitado.Text = "Desabilitado"
        Me.chkDesabilitado.UseVisualStyleBackColor = False
        '
        'txDtNascimento
        '
        Me.txDtNascimento.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txDtNascimento.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txDtNascimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDtNascimento.HidePromptOnLeave = True
        Me.txDtNascimento.Location = New System.Drawing.Point(116, 68)
        Me.txDtNascimento.Mask = "##/##/####"
        Me.txDtNascimento.Name = "txDtNascimento"
        Me.txDtNascimento.ResetOnPrompt = False
        Me.txDtNascimento.ResetOnSpace = False
        Me.txDtNascimento.Size = New System.Drawing.Size(76, 20)
        Me.txDtNascimento.TabIndex = 16
        Me.txDtNascimento.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txDtAdmissao
        '
        Me.txDtAdmissao.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txDtAdmissao.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txDtAdmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDtAdmissao.HidePromptOnLeave = True
        Me.txDtAdmissao.Location = New System.Drawing.Point(360, 68)
        Me.txDtAdmissao.Mask = "##/##/####"
        Me.txDtAdmissao.Name = "txDtAdmissao"
        Me.txDtAdmissao.ResetOnPrompt = False
        Me.txDtAdmissao.ResetOnSpace = False
        Me.txDtAdmissao.Size = New System.Drawing.Size(76, 20)
        Me.txDtAdmissao.TabIndex = 17
        Me.txDtAdmissao.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'txCPF
        '
        Me.txCPF.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txCPF.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCPF.HidePromptOnLeave = True
        Me.txCPF.Location = New System.Drawing.Point(332, 20)
        Me.txCPF.Mask = "###,###,###-##"
        Me.txCPF.Name = "txCPF"
        Me.txCPF.ResetOnPrompt = False
        Me.txCPF.ResetOnSpace = False
        Me.txCPF.Size = New System.Drawing.Size(104, 20)
        Me.txCPF.TabIndex = 18
        Me.txCPF.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(262, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Data de  Admissão"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(10, 71)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Data de Nascimento"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(301, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "CPF"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Código"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(9, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Nome"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(157, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Filial"
        '
        'SSTab1_TabPage1
        '
        Me.SSTab1_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage1.Controls.Add(Me.frRegPrelim2)
        Me.SSTab1_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage1.Name = "SSTab1_TabPage1"
        Me.SSTab1_TabPage1.Size = New System.Drawing.Size(601, 108)
        Me.SSTab1_TabPage1.TabIndex = 1
        Me.SSTab1_TabPage1.Text = "Matrícula"
        '
        'frRegPrelim2
        '
        Me.frRegPrelim2.BackColor = System.Drawing.SystemColors.Control
        Me.frRegPrelim2.Controls.Add(Me.frCateg)
        Me.frRegPrelim2.Controls.Add(Me.frESMatrESocial)
        Me.frRegPrelim2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frRegPrelim2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frRegPrelim2.Location = New System.Drawing.Point(9, 3)
        Me.frRegPrelim2.Name = "frRegPrelim2"
        Me.frRegPrelim2.Size = New System.Drawing.Size(579, 99)
        Me.frRegPrelim2.TabIndex = 47
        Me.frRegPrelim2.TabStop = False
        '
        'frCateg
        '
        Me.frCateg.BackColor = System.Drawing.SystemColors.Control
        Me.frCateg.Controls.Add(Me.cmdPlist_000)
        Me.frCateg.Controls.Add(Me.txCatTrab)
        Me.frCateg.Controls.Add(Me.lblESCodCateg)
        Me.frCateg.Controls.Add(Me.Label12_012)
        Me.frCateg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frCateg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frCateg.Location = New System.Drawing.Point(9, 54)
        Me.frCateg.Name = "frCateg"
        Me.frCateg.Size = New System.Drawing.Size(559, 36)
        Me.frCateg.TabIndex = 484
        Me.frCateg.TabStop = False
        '
        'cmdPlist_000
        '
        Me.cmdPlist_000.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPlist_000.DisabledPicture = CType(resources.GetObject("cmdPlist_000.DisabledPicture"), System.Drawing.Image)
        Me.cmdPlist_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlist_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPlist_000.Location = New System.Drawing.Point(112, 9)
        Me.cmdPlist_000.Name = "cmdPlist_000"
        Me.cmdPlist_000.Picture = CType(resources.GetObject("cmdPlist_000.Picture"), System.Drawing.Image)
        Me.cmdPlist_000.Size = New System.Drawing.Size(24, 22)
        Me.cmdPlist_000.TabIndex = 486
        Me.cmdPlist_000.Text = "..."
        Me.cmdPlist_000.UseVisualStyleBackColor = False
        '
        'txCatTrab
        '
        Me.txCatTrab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCatTrab.Location = New System.Drawing.Point(74, 10)
        Me.txCatTrab.MaxLength = 3
        Me.txCatTrab.Name = "txCatTrab"
        Me.txCatTrab.Size = New System.Drawing.Size(37, 20)
        Me.txCatTrab.TabIndex = 484
        Me.txCatTrab.Tag = "CATTRAES"
        '
        'lblESCodCateg
        '
        Me.lblESCodCateg.BackColor = System.Drawing.SystemColors.Control
        Me.lblESCodCateg.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblESCodCateg.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblESCodCateg.ForeColor = System.Drawing.Color.Blue
        Me.lblESCodCateg.Location = New System.Drawing.Point(138, 14)
        Me.lblESCodCateg.Name = "lblESCodCateg"
        Me.lblESCodCateg.Size = New System.Drawing.Size(415, 15)
        Me.lblESCodCateg.TabIndex = 487
        Me.lblESCodCateg.Text = "CategoriaTrabalhor"
        '
        'Label12_012
        '
        Me.Label12_012.Appearance = VBLibrary.VB6AppearanceConstants.vbFlat
        Me.Label12_012.AutoSize = True
        Me.Label12_012.BackColor = System.Drawing.SystemColors.Window
        Me.Label12_012.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label12_012.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12_012.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12_012.Location = New System.Drawing.Point(7, 13)
        Me.Label12_012.Name = "Label12_012"
        Me.Label12_012.Size = New System.Drawing.Size(66, 13)
        Me.Label12_012.TabIndex = 485
        Me.Label12_012.Text = "Categ. Trab."
        '
        'frESMatrESocial
        '
        Me.frESMatrESocial.BackColor = System.Drawing.SystemColors.Control
        Me.frESMatrESocial.Controls.Add(Me.cmdGeraNvMatr)
        Me.frESMatrESocial.Controls.Add(Me.Label11)
        Me.frESMatrESocial.Controls.Add(Me.txMatrESocial)
        Me.frESMatrESocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frESMatrESocial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frESMatrESocial.Location = New System.Drawing.Point(9, 10)
        Me.frESMatrESocial.Name = "frESMatrESocial"
        Me.frESMatrESocial.Size = New System.Drawing.Size(559, 42)
        Me.frESMatrESocial.TabIndex = 479
        Me.frESMatrESocial.TabStop = False
        Me.frESMatrESocial.Text = "Matrícula eSocial"
        '
        'cmdGeraNvMatr
        '
        Me.cmdGeraNvMatr.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGeraNvMatr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGeraNvMatr.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGeraNvMatr.Location = New System.Drawing.Point(243, 14)
        Me.cmdGeraNvMatr.Name = "cmdGeraNvMatr"
        Me.cmdGeraNvMatr.Size = New System.Drawing.Size(88, 22)
        Me.cmdGeraNvMatr.TabIndex = 478
        Me.cmdGeraNvMatr.Text = "Gera Matrícula"
        Me.cmdGeraNvMatr.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(336, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(221, 26)
        Me.Label11.TabIndex = 477
        Me.Label11.Text = "Automaticamente gerada quando a matrícula empregada é numérica sequencial."
        '
        'txMatrESocial
        '
        Me.txMatrESocial.Enabled = False
        Me.txMatrESocial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txMatrESocial.Location = New System.Drawing.Point(11, 15)
        Me.txMatrESocial.MaxLength = 30
        Me.txMatrESocial.Name = "txMatrESocial"
        Me.txMatrESocial.Size = New System.Drawing.Size(227, 20)
        Me.txMatrESocial.TabIndex = 44
        '
        'SSTab1_TabPage2
        '
        Me.SSTab1_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab1_TabPage2.Controls.Add(Me.frRegPrelim3)
        Me.SSTab1_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab1_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.SSTab1_TabPage2.Name = "SSTab1_TabPage2"
        Me.SSTab1_TabPage2.Size = New System.Drawing.Size(601, 108)
        Me.SSTab1_TabPage2.TabIndex = 2
        Me.SSTab1_TabPage2.Text = "Contrato"
        '
        'frRegPrelim3
        '
        Me.frRegPrelim3.BackColor = System.Drawing.SystemColors.Control
        Me.frRegPrelim3.Controls.Add(Me.frTermino)
        Me.frRegPrelim3.Controls.Add(Me.cbTpContrato)
        Me.frRegPrelim3.Controls.Add(Me.VB6Label1)
        Me.frRegPrelim3.Controls.Add(Me.frESNatAtividade)
        Me.frRegPrelim3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frRegPrelim3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frRegPrelim3.Location = New System.Drawing.Point(9, 3)
        Me.frRegPrelim3.Name = "frRegPrelim3"
        Me.frRegPrelim3.Size = New System.Drawing.Size(579, 100)
        Me.frRegPrelim3.TabIndex = 43
        Me.frRegPrelim3.TabStop = False
        '
        'frTermino
        '
        Me.frTermino.BackColor = System.Drawing.SystemColors.Control
        Me.frTermino.Controls.Add(Me.txDtTermino)
        Me.frTermino.Controls.Add(Me.Label12_007)
        Me.frTermino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frTermino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frTermino.Location = New System.Drawing.Point(299, 14)
        Me.frTermino.Name = "frTermino"
        Me.frTermino.Size = New System.Drawing.Size(265, 37)
        Me.frTermino.TabIndex = 494
        Me.frTermino.TabStop = False
        '
        'txDtTermino
        '
        Me.txDtTermino.ClipMode = VBLibrary.MSMask.ClipModeConstants.mskExcludeLiterals
        Me.txDtTermino.CutCopyMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        Me.txDtTermino.Enabled = False
        Me.txDtTermino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txDtTermino.HidePromptOnLeave = True
        Me.txDtTermino.Location = New System.Drawing.Point(143, 11)
        Me.txDtTermino.Mask = "##/##/####"
        Me.txDtTermino.Name = "txDtTermino"
        Me.txDtTermino.ResetOnPrompt = False
        Me.txDtTermino.ResetOnSpace = False
        Me.txDtTermino.Size = New System.Drawing.Size(76, 20)
        Me.txDtTermino.TabIndex = 492
        Me.txDtTermino.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals
        '
        'Label12_007
        '
        Me.Label12_007.Appearance = VBLibrary.VB6AppearanceConstants.vbFlat
        Me.Label12_007.AutoSize = True
        Me.Label12_007.BackColor = System.Drawing.SystemColors.Window
        Me.Label12_007.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label12_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12_007.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12_007.Location = New System.Drawing.Point(36, 14)
        Me.Label12_007.Name = "Label12_007"
        Me.Label12_007.Size = New System.Drawing.Size(103, 13)
        Me.Label12_007.TabIndex = 493
        Me.Label12_007.Text = "Término do Contrato"
        '
        'cbTpContrato
        '
        Me.cbTpContrato.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTpContrato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTpContrato.Location = New System.Drawing.Point(8, 69)
        Me.cbTpContrato.Name = "cbTpContrato"
        Me.cbTpContrato.Size = New System.Drawing.Size(559, 21)
        Me.cbTpContrato.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbTpContrato.TabIndex = 492
        '
        'VB6Label1
        '
        Me.VB6Label1.AutoSize = True
        Me.VB6Label1.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label1.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.VB6Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label1.Location = New System.Drawing.Point(5, 53)
        Me.VB6Label1.Name = "VB6Label1"
        Me.VB6Label1.Size = New System.Drawing.Size(146, 13)
        Me.VB6Label1.TabIndex = 493
        Me.VB6Label1.Text = "Tipo de Contrato de Trabalho"
        '
        'frESNatAtividade
        '
        Me.frESNatAtividade.BackColor = System.Drawing.SystemColors.Control
        Me.frESNatAtividade.Controls.Add(Me.opESNatAtividade_000)
        Me.frESNatAtividade.Controls.Add(Me.opESNatAtividade_001)
        Me.frESNatAtividade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frESNatAtividade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frESNatAtividade.Location = New System.Drawing.Point(7, 13)
        Me.frESNatAtividade.Name = "frESNatAtividade"
        Me.frESNatAtividade.Size = New System.Drawing.Size(284, 37)
        Me.frESNatAtividade.TabIndex = 487
        Me.frESNatAtividade.TabStop = False
        Me.frESNatAtividade.Text = "Natureza da Atividade"
        '
        'opESNatAtividade_000
        '
        Me.opESNatAtividade_000.BackColor = System.Drawing.SystemColors.Control
        Me.opESNatAtividade_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opESNatAtividade_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opESNatAtividade_000.Location = New System.Drawing.Point(34, 15)
        Me.opESNatAtividade_000.Name = "opESNatAtividade_000"
        Me.opESNatAtividade_000.Size = New System.Drawing.Size(105, 16)
        Me.opESNatAtividade_000.TabIndex = 73
        Me.opESNatAtividade_000.TabStop = True
        Me.opESNatAtividade_000.Text = "Trabalho Urbano"
        Me.opESNatAtividade_000.UseVisualStyleBackColor = False
        '
        'opESNatAtividade_001
        '
        Me.opESNatAtividade_001.BackColor = System.Drawing.SystemColors.Control
        Me.opESNatAtividade_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opESNatAtividade_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opESNatAtividade_001.Location = New System.Drawing.Point(169, 15)
        Me.opESNatAtividade_001.Name = "opESNatAtividade_001"
        Me.opESNatAtividade_001.Size = New System.Drawing.Size(97, 16)
        Me.opESNatAtividade_001.TabIndex = 453
        Me.opESNatAtividade_001.TabStop = True
        Me.opESNatAtividade_001.Text = "Trabalho Rural"
        Me.opESNatAtividade_001.UseVisualStyleBackColor = False
        '
        'SSTAB1_TabPage3
        '
        Me.SSTAB1_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.SSTAB1_TabPage3.Controls.Add(Me.frRegPrelim4)
        Me.SSTAB1_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.SSTAB1_TabPage3.Name = "SSTAB1_TabPage3"
        Me.SSTAB1_TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.SSTAB1_TabPage3.Size = New System.Drawing.Size(601, 108)
        Me.SSTAB1_TabPage3.TabIndex = 3
        Me.SSTAB1_TabPage3.Text = "Cargo"
        '
        'frRegPrelim4
        '
        Me.frRegPrelim4.BackColor = System.Drawing.SystemColors.Control
        Me.frRegPrelim4.Controls.Add(Me.cbUnidPagto)
        Me.frRegPrelim4.Controls.Add(Me.VB6Label3)
        Me.frRegPrelim4.Controls.Add(Me.txSalario)
        Me.frRegPrelim4.Controls.Add(Me.Label17_006)
        Me.frRegPrelim4.Controls.Add(Me.txCBO)
        Me.frRegPrelim4.Controls.Add(Me.VB6Label2)
        Me.frRegPrelim4.Controls.Add(Me.cmdPlist_001)
        Me.frRegPrelim4.Controls.Add(Me.txCodCargo)
        Me.frRegPrelim4.Controls.Add(Me.lblCargo)
        Me.frRegPrelim4.Controls.Add(Me.Label17_000)
        Me.frRegPrelim4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frRegPrelim4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frRegPrelim4.Location = New System.Drawing.Point(8, 3)
        Me.frRegPrelim4.Name = "frRegPrelim4"
        Me.frRegPrelim4.Size = New System.Drawing.Size(580, 98)
        Me.frRegPrelim4.TabIndex = 43
        Me.frRegPrelim4.TabStop = False
        '
        'cbUnidPagto
        '
        Me.cbUnidPagto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbUnidPagto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUnidPagto.Location = New System.Drawing.Point(166, 68)
        Me.cbUnidPagto.Name = "cbUnidPagto"
        Me.cbUnidPagto.Size = New System.Drawing.Size(400, 21)
        Me.cbUnidPagto.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cbUnidPagto.TabIndex = 494
        '
        'VB6Label3
        '
        Me.VB6Label3.AutoSize = True
        Me.VB6Label3.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label3.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.VB6Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label3.Location = New System.Drawing.Point(162, 52)
        Me.VB6Label3.Name = "VB6Label3"
        Me.VB6Label3.Size = New System.Drawing.Size(269, 13)
        Me.VB6Label3.TabIndex = 495
        Me.VB6Label3.Text = "Unidade de Pagamento da Parte Fixa da Remuneração"
        '
        'txSalario
        '
        Me.txSalario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txSalario.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txSalario.Location = New System.Drawing.Point(41, 69)
        Me.txSalario.MaxLength = 12
        Me.txSalario.Name = "txSalario"
        Me.txSalario.Size = New System.Drawing.Size(113, 20)
        Me.txSalario.TabIndex = 491
        Me.txSalario.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17_006
        '
        Me.Label17_006.AutoSize = True
        Me.Label17_006.BackColor = System.Drawing.SystemColors.Control
        Me.Label17_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17_006.Location = New System.Drawing.Point(2, 72)
        Me.Label17_006.Name = "Label17_006"
        Me.Label17_006.Size = New System.Drawing.Size(39, 13)
        Me.Label17_006.TabIndex = 490
        Me.Label17_006.Text = "Salário"
        '
        'txCBO
        '
        Me.txCBO.Enabled = False
        Me.txCBO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCBO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txCBO.Location = New System.Drawing.Point(42, 41)
        Me.txCBO.MaxLength = 12
        Me.txCBO.Name = "txCBO"
        Me.txCBO.Size = New System.Drawing.Size(80, 20)
        Me.txCBO.TabIndex = 489
        Me.txCBO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'VB6Label2
        '
        Me.VB6Label2.AutoSize = True
        Me.VB6Label2.BackColor = System.Drawing.SystemColors.Control
        Me.VB6Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VB6Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VB6Label2.Location = New System.Drawing.Point(12, 43)
        Me.VB6Label2.Name = "VB6Label2"
        Me.VB6Label2.Size = New System.Drawing.Size(29, 13)
        Me.VB6Label2.TabIndex = 488
        Me.VB6Label2.Text = "CBO"
        '
        'cmdPlist_001
        '
        Me.cmdPlist_001.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPlist_001.DisabledPicture = CType(resources.GetObject("cmdPlist_001.DisabledPicture"), System.Drawing.Image)
        Me.cmdPlist_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPlist_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPlist_001.Location = New System.Drawing.Point(123, 12)
        Me.cmdPlist_001.Name = "cmdPlist_001"
        Me.cmdPlist_001.Picture = CType(resources.GetObject("cmdPlist_001.Picture"), System.Drawing.Image)
        Me.cmdPlist_001.Size = New System.Drawing.Size(24, 22)
        Me.cmdPlist_001.TabIndex = 485
        Me.cmdPlist_001.TabStop = False
        Me.cmdPlist_001.Text = "..."
        Me.cmdPlist_001.UseVisualStyleBackColor = False
        '
        'txCodCargo
        '
        Me.txCodCargo.Enabled = False
        Me.txCodCargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txCodCargo.Location = New System.Drawing.Point(42, 13)
        Me.txCodCargo.Name = "txCodCargo"
        Me.txCodCargo.Size = New System.Drawing.Size(80, 20)
        Me.txCodCargo.TabIndex = 484
        Me.txCodCargo.TabStop = False
        '
        'lblCargo
        '
        Me.lblCargo.AutoSize = True
        Me.lblCargo.BackColor = System.Drawing.SystemColors.Control
        Me.lblCargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCargo.ForeColor = System.Drawing.Color.Blue
        Me.lblCargo.Location = New System.Drawing.Point(152, 19)
        Me.lblCargo.Name = "lblCargo"
        Me.lblCargo.Size = New System.Drawing.Size(35, 13)
        Me.lblCargo.TabIndex = 487
        Me.lblCargo.Text = "Cargo"
        '
        'Label17_000
        '
        Me.Label17_000.Appearance = VBLibrary.VB6AppearanceConstants.vbFlat
        Me.Label17_000.AutoSize = True
        Me.Label17_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label17_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label17_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17_000.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label17_000.Location = New System.Drawing.Point(7, 15)
        Me.Label17_000.Name = "Label17_000"
        Me.Label17_000.Size = New System.Drawing.Size(35, 13)
        Me.Label17_000.TabIndex = 486
        Me.Label17_000.Text = "Cargo"
        '
        'f77ESORegPrelimS2190
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(1061, 526)
        Me.Controls.Add(Me.frEdicao)
        Me.Controls.Add(Me.PL1)
        Me.Controls.Add(Me.picOk)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.grRegPrelim)
        Me.Controls.Add(Me.CRTBAR1)
        Me.Controls.Add(Me.Picture1)
        Me.HelpContextID = 10104100
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(54, 73)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "f77ESORegPrelimS2190"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "1104000"
        Me.Text = "Cadastros"
        CType(Me.picOk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.grRegPrelim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        CType(Me.CRTBAR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PL1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frEdicao.ResumeLayout(False)
        CType(Me.SSTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab1.ResumeLayout(False)
        Me.SSTab1_TabPage0.ResumeLayout(False)
        Me.frRegPrelim1.ResumeLayout(False)
        Me.frRegPrelim1.PerformLayout()
        Me.SSTab1_TabPage1.ResumeLayout(False)
        Me.frRegPrelim2.ResumeLayout(False)
        Me.frCateg.ResumeLayout(False)
        Me.frCateg.PerformLayout()
        Me.frESMatrESocial.ResumeLayout(False)
        Me.frESMatrESocial.PerformLayout()
        Me.SSTab1_TabPage2.ResumeLayout(False)
        Me.frRegPrelim3.ResumeLayout(False)
        Me.frRegPrelim3.PerformLayout()
        Me.frTermino.ResumeLayout(False)
        Me.frTermino.PerformLayout()
        Me.frESNatAtividade.ResumeLayout(False)
        Me.SSTAB1_TabPage3.ResumeLayout(False)
        Me.frRegPrelim4.ResumeLayout(False)
        Me.frRegPrelim4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
