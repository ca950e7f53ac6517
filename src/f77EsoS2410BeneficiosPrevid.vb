<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class f77EsoS2410BeneficiosPrevid
	Inherits VBLibrary.VB6Form
#Region "Component Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
        MyBase.New()
        'This call is required by the Component Designer.
        InitializeComponents()
	End Sub 'New
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        opAlter = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opAlter_003, opAlter_002, opAlter_000, opAlter_001})
        opRet = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)(New VBLibrary.VB6OptionButton() {opRet_001, opRet_000})
        cmdTodDes = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)(New VBLibrary.VB6CommandButton() {cmdTodDes_000, cmdTodDes_001, cmdTodDes_002, cmdTodDes_003})
        cmdTodSel = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)(New VBLibrary.VB6CommandButton() {cmdTodSel_000, cmdTodSel_001, cmdTodSel_002, cmdTodSel_003})
        lstDados = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6CheckedListBox)(New VBLibrary.VB6CheckedListBox() {lstDados_000, lstDados_001, lstDados_002, lstDados_003})
        txCampo = New VBLibrary.VB6ControlArray(Of VBLibrary.VB6TextBox)(New VBLibrary.VB6TextBox() {txCampo_000, txCampo_001, txCampo_008, txCampo_009})
        MyBase.ObjectIsInitializing = False
	End Sub
	'Formis inheritado esta substituindo o Dispose para efetuar a limpeza da lista de componentes.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' Components are released only on an explicit Dispose, never from the finalizer path.
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
	End Sub
	'Requerido pelo Windows Form Designer
	Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These array fields are not WithEvents. Events are raised through the individual element
    ''' fields declared below.
    ''' </summary>
    Public opAlter As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
    Public opRet As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
    Public cmdTodDes As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)
    Public cmdTodSel As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)
    Public lstDados As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CheckedListBox)
    Public txCampo As VBLibrary.VB6ControlArray(Of VBLibrary.VB6TextBox)
    Public WithEvents opAlter_003 As VBLibrary.VB6OptionButton
#End Region

    Dim midEvento As String = ""
    ''' <summary>
    ''' One helper per event type is created with the form and reused for every export while the
    ''' form is open.
    ''' </summary>
    Dim oEsoS2410BnPrv As New o77EsoS2410BenPrevid
    Dim oEsoS2416BnPrv As New o77EsoS2416BenPrevid
    Dim oEsoS2418BnPrv As New o77EsoS2418BenPrevid
    Dim oEsoS2420BnPrv As New o77EsoS2420BenPrevid
    Dim oResumo As CRResMgr80.CRGerenciadorResumos     'instância do Smart Client Resume
    Dim lsUsrPrivInd As String = ""             'Privilegio de Inclusao
    ''' <summary>
    ''' Short limits this value to -32768..32767.
    ''' </summary>
    Dim X As Short                          'Variavel_Range (nr_Script)
    Dim oParGlo As New o77ParametroGlobalESocial
    Dim oParFil As New o77ParametroFilialEsocial
    Dim oExclEventos As New o77EsoExclEventos 'Instância para a tabela auxiliar na exclusão dos eventos
    Dim oFilial As New o76Filial

    ''' <summary>
    ''' Defaults to False, so the list is built for generation unless exclusion is chosen.
    ''' </summary>
    Dim iExclGeracao As Boolean             'Ação para montar a listbox para selecionar as linhas que será excluído os eventos 

    Dim sTipoEmpresa As String = ""         'como está preenchida a Empresa (CNPJ, CPF ou CAEPF)
    Dim sNrInEmpresa As String = ""         'variável auxiliar na montagem da string de contrato
    ''' <summary>
    ''' Both arrays are Nothing until they are sized, so check them before calling UBound or reading
    ''' an element.
    ''' </summary>
    Dim vtESTipoCategoria() As TD_ESTipoCategoria
    Dim vtESTipoVinculo() As TD_ESTipoVinculo
    Dim iFilialResp As Short                'Filial(ais) selecionada(s) no parâmetro
    Dim idEvExcl As Boolean                 'Opção para identificação do evento de exclusão
    Dim mTipoAlteracao As Short             'Seleção do tipo de alteração no momento da exportação
    ''' <summary>
    ''' Declared as Object so it can also hold Nothing when no start of validity has been set.
    ''' </summary>
    Dim dtIniValidade As Object             'Ini da Valid no momento da exportação
    ''' <summary>
    ''' Stored as text, so compare it with "1" or "2" rather than with a number.
    ''' </summary>
    Dim iIdentifAmbiente As String = ""     'identificação do ambiente 1=Produção; 2=Produção restrita
    Dim sNatJuridica As String = ""         'Utilizado no 1000; Não está sendo utilizado mais, pois foi alterado para a tabela ESTABELECIMENTO
    Dim iTipoMatricula As Short             'Tipo de Número da Matrícula 0 - CNPJ; 1 - CPF; 2 - Outro (iIndTpInsc_020)
End Class
