Option Strict Off
Option Explicit On

Imports System.Configuration
Imports System.Globalization
Imports System.IO

' The program's start: settings, database, session, and the main window with its menu.
Partial Module PrivSoc30

    ''' <summary>A screen on the main window's menu: its title, its class name and how it opens (a routine gives no screen).</summary>
    Friend Class Tela
        Public Titulo As String
        Public Nome As String
        Public Abre As Func(Of Form)
    End Class

    ''' <summary>The screens a user opens directly, in menu order.</summary>
    Friend ReadOnly Telas As New List(Of Tela) From {
        New Tela With {.Titulo = "Cadastro de Benefícios Previdenciários", .Nome = "f77CadBenefPrevid", .Abre = Function() New f77CadBenefPrevid},
        New Tela With {.Titulo = "S-1070 - Tabela de Processos", .Nome = "f77ESOS1070TabProcessos", .Abre = Function() New f77ESOS1070TabProcessos},
        New Tela With {.Titulo = "S-2190 - Registro Preliminar de Admissão", .Nome = "f77ESORegPrelimS2190", .Abre = Function() New f77ESORegPrelimS2190},
        New Tela With {.Titulo = "S-2200 - Carga Inicial", .Nome = "f77ESOS2100CadInicialVinc", .Abre = Function() AbreVinculo(1)},
        New Tela With {.Titulo = "S-2200 - Admissões", .Nome = "f77ESOS2100CadInicialVinc", .Abre = Function() AbreVinculo(2)},
        New Tela With {.Titulo = "S-2300 - Trabalhador Sem Vínculo - Início", .Nome = "f77ESOS2100CadInicialVinc", .Abre = Function() AbreVinculo(3)},
        New Tela With {.Titulo = "S-2190 - Admissão Preliminar (geração)", .Nome = "f77ESOS2100CadInicialVinc", .Abre = Function() AbreVinculo(4)},
        New Tela With {.Titulo = "S-2300 - Carga Inicial", .Nome = "f77ESOS2100CadInicialVinc", .Abre = Function() AbreVinculo(8)},
        New Tela With {.Titulo = "S-2205/S-2206/S-2306 - Alterações Cadastrais e Contratuais", .Nome = "f77ESOS2205AltCadVinc", .Abre = Function() New f77ESOS2205AltCadVinc},
        New Tela With {.Titulo = "S-2410/2416/2418/2420 - Benefícios Previdenciários", .Nome = "f77EsoS2410BeneficiosPrevid", .Abre = Function() New f77EsoS2410BeneficiosPrevid},
        New Tela With {.Titulo = "Integração dos eventos de SST", .Nome = "f77ESOIntegraSST", .Abre = Function() New f77ESOIntegraSST},
        New Tela With {.Titulo = "S-2210/S-2230 - Acidentes e Afastamentos Importados", .Nome = "f77ESOSAfastLegais", .Abre = Function() My.Forms.f77ESOSAfastLegais},
        New Tela With {.Titulo = "S-2220 - Monitoramento da Saúde Importado", .Nome = "f77ESOMonitSauTrab", .Abre = Function() My.Forms.f77ESOMonitSauTrab},
        New Tela With {.Titulo = "S-2240 - Condições Ambientais Importadas", .Nome = "f77ESOCondAmbFatRisco", .Abre = Function() My.Forms.f77ESOCondAmbFatRisco},
        New Tela With {.Titulo = "Certificado da Seguridade Social", .Nome = "frmEmite_Certificado_SS", .Abre = Function() My.Forms.frmEmite_Certificado_SS},
        New Tela With {.Titulo = "Processo eSocial - Novo", .Nome = "f77ProcessoCadastroEdita", .Abre = Function() AbreProcesso(0, 0, "")},
        New Tela With {.Titulo = "Processo eSocial - Abrir", .Nome = "f77ProcessoCadastroEdita", .Abre = AddressOf AbreProcessoPerguntado},
        New Tela With {.Titulo = "Mapa de Riscos Detalhado - NDE 01/2018 V2", .Nome = "CR_sGeraMapaRiscosNDE012018V2Detalhado", .Abre = Function() GeraMapa(Sub(r) F_LEGAIS.CR_sGeraMapaRiscosNDE012018V2Detalhado(r(0), r(1), r(2), r(3), r(4)), PerguntaEvento)},
        New Tela With {.Titulo = "Mapa de Riscos Detalhado - eSocial 2.5", .Nome = "CR_sGeraMapaRiscos_eSocial_25Detalhado", .Abre = Function() GeraMapa(Sub(r) F_LEGAIS.CR_sGeraMapaRiscos_eSocial_25Detalhado(r(0), r(1), r(2), r(3), r(4)), PerguntaEvento)},
        New Tela With {.Titulo = "Mapa de Riscos Detalhado - eSocial 3.0", .Nome = "CR_sGeraMapaRiscos_eSocial_30Detalhado", .Abre = Function() GeraMapa(Sub(r) F_LEGAIS.CR_sGeraMapaRiscos_eSocial_30Detalhado(r(0), r(1), r(2), r(3), r(4)), "Pessoas (códigos separados por vírgula; vazio: todas)")},
        New Tela With {.Titulo = "Mapa de Riscos Detalhado - Detalhado", .Nome = "CR_sGeraMapaRiscosDetalhado", .Abre = Function() GeraMapa(Sub(r) F_LEGAIS.CR_sGeraMapaRiscosDetalhado(r(0), r(1), r(2), r(3)))},
        New Tela With {.Titulo = "Mapa de Riscos Detalhado - NDE 01/2018", .Nome = "CR_sGeraMapaRiscosNDE012018Detalhado", .Abre = Function() GeraMapa(Sub(r) F_LEGAIS.CR_sGeraMapaRiscosNDE012018Detalhado(r(0), r(1), r(2), r(3)))},
        New Tela With {.Titulo = "Emissão RAIS/Seguridade Social - Parcela do 13º", .Nome = "frmEmite_RAIS_SS", .Abre = Function() My.Forms.frmEmite_RAIS_SS}}

    ''' <summary>Asks the user for a value: Nothing when the user cancels. The tests answer it themselves.</summary>
    Friend Pergunta As Func(Of String, String, String) = AddressOf CaixaPergunta

    Private Function CaixaPergunta(ByVal pTexto As String, ByVal pTitulo As String) As String
        Using f As New Form With {.Text = pTitulo, .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterScreen, .ClientSize = New Size(380, 110), .MinimizeBox = False, .MaximizeBox = False}
            Dim caixa As New TextBox With {.Location = New Point(12, 45), .Width = 356}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(212, 75)}
            Dim cancela As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(293, 75)}
            f.Controls.AddRange({New Label With {.Text = pTexto, .Location = New Point(12, 9), .Size = New Size(356, 32)}, caixa, ok, cancela})
            f.AcceptButton = ok
            f.CancelButton = cancela
            Return If(f.ShowDialog() = DialogResult.OK, caixa.Text, Nothing)
        End Using
    End Function

    ''' <summary>Asks each question in turn; Nothing when the user cancels one.</summary>
    Friend Function Perguntas(ByVal pTitulo As String, ByVal ParamArray pTextos() As String) As String()
        Dim r(pTextos.Length - 1) As String
        For i As Integer = 0 To pTextos.Length - 1
            r(i) = Pergunta(pTextos(i), pTitulo)
            If r(i) Is Nothing Then Return Nothing
        Next
        Return r
    End Function

    Private Const MapaRiscos As String = "Mapa de Riscos Detalhado"
    Private Const PerguntaEvento As String = "Evento (S-1060: só os ambientes que faltam, sem equipamentos; vazio: todos)"

    ''' <summary>Runs a risk-map generator with the company of the medical exams, the period, the company type and the generator's own question typed; not when one is cancelled.</summary>
    Private Function GeraMapa(ByVal pGerador As Action(Of String()), Optional ByVal pPergunta As String = Nothing) As Form
        Dim textos As New List(Of String) From {"Empresa dos exames médicos", "Data inicial (dd/mm/aaaa)", "Data final (dd/mm/aaaa)", "Tipo de empresa (1 CNPJ, outro CPF/CAEPF)"}
        If pPergunta IsNot Nothing Then textos.Add(pPergunta)
        Dim r As String() = Perguntas(MapaRiscos, textos.ToArray())
        If r IsNot Nothing Then pGerador(r)
        Return Nothing
    End Function

    ''' <summary>The branch number typed; 0, a branch that does not exist, when it is not one.</summary>
    Private Function NumeroFilial(ByVal pTexto As String) As Short
        Dim n As Short
        Short.TryParse(pTexto, n)
        Return n
    End Function

    ''' <summary>The workers' events screen in a mode: 1 S-2200 initial load, 2 admissions, 3 S-2300 starts, 4 S-2190, 8 S-2300 initial load.</summary>
    Friend Function AbreVinculo(ByVal pTipoEvento As Short) As Form
        Dim f As New f77ESOS2100CadInicialVinc
        f.CR_TipoEvento = pTipoEvento
        Return f
    End Function

    ''' <summary>Opens the process screen as its opener does: mode 0 a new process, other the process of the branch and number.</summary>
    Friend Function AbreProcesso(ByVal pModo As Short, ByVal pNroFilial As Short, ByVal pNrProcesso As String) As Form
        L_LIB.P_eprModoAbre = pModo
        L_LIB.P_eprNroFilial = pNroFilial
        L_LIB.P_eprNrProcesso = pNrProcesso
        Return New f77ProcessoCadastroEdita
    End Function

    ''' <summary>The process of the branch and number asked; no screen when either question is cancelled.</summary>
    Private Function AbreProcessoPerguntado() As Form
        Dim r As String() = Perguntas("Processo eSocial", "Filial", "Número do processo")
        If r Is Nothing Then Return Nothing
        Return AbreProcesso(1, NumeroFilial(r(0)), r(1))
    End Function

    <STAThread()>
    Public Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Dim cfg As Specialized.NameValueCollection = ConfigurationManager.AppSettings
        Inicia(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, cfg("BancoDados")), cfg("CodEmpresa"), cfg("Usuario"))
        vCaminhoCertificado = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, cfg("Certificado"))
        stCgrCodigo = cfg("CgrCodigo")
        CriaJanelaPrincipal()
        If args.Length > 0 Then AbreTela(args(0), If(args.Length > 1, args(1), ""))
        Application.Run(FMDI)
    End Sub

    ''' <summary>
    ''' Makes the database file from PrvSoc30.sql when it is absent, opens it, fills the session and
    ''' creates the shared objects of CR77Lib. The program works in Brazilian Portuguese.
    ''' </summary>
    Public Sub Inicia(ByVal pBanco As String, ByVal pCodEmpresa As String, ByVal pUsuario As String)
        CultureInfo.DefaultThreadCurrentCulture = New CultureInfo("pt-BR")
        Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.DefaultThreadCurrentCulture
        Dim novo As Boolean = Not File.Exists(pBanco)
        HSIS.BDConexao = New ADODB.Connection
        HSIS.BDConexao.Open(pBanco)
        If novo Then HSIS.BDConexao.Execute(File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PrvSoc30.sql")))
        HSIS.BDClasse = 2
        HSIS.CodEmpresa = pCodEmpresa
        HSIS.Usuario = pUsuario
        Dim rs As ADODB.Recordset = oTabelaBD.Comando(HSIS.BDConexao, "SELECT empNome FROM EMPRESA WHERE empCodEmpresa = ?", pCodEmpresa).Execute()
        HSIS.NomeEmpresa = If(rs.EOF, "", rs("empNome").Value & "")
        oErr = New CRErro80.CRErros
        oLib = New CRLib80.CRBiblioteca
        oModObj = New CR77Lib.ModObj
        oSQL = New CRSql80.CRSql
        oAudit = New CR77Lib.Auditoria
        oFAD = New CR77Lib.OpcoesModulo
        oEmp = New CR77Lib.Empresa
        oProgresso = New CR77Lib.Progresso
        F_LEGAIS.oCadPes = New CRCadPes80.CRCadastroDePessoal With {.CR_BDConexao = HSIS.BDConexao, .CR_BDClasse = HSIS.BDClasse}
        F_LEGAIS.PS_sCarregaOpcoes()
    End Sub

    ''' <summary>Creates the main window with one menu entry for each screen of Telas.</summary>
    Public Sub CriaJanelaPrincipal()
        FMDI = New JanelaMDI
        For Each t As Tela In Telas
            Dim tela As Tela = t
            FMDI.AdicionaTela(t.Titulo, Sub() Mostra(tela))
        Next
    End Sub

    ''' <summary>Opens the screen whose class name or title is given, inside the main window; a screen that takes one event (CR_IdEvento) opens on pIdEvento.</summary>
    Public Function AbreTela(ByVal pNome As String, Optional ByVal pIdEvento As String = "") As Form
        Dim t As Tela = Telas.Find(Function(x) String.Equals(x.Nome, pNome, StringComparison.OrdinalIgnoreCase) OrElse x.Titulo = pNome)
        If t Is Nothing Then Return Nothing
        Return Mostra(t, pIdEvento)
    End Function

    Private Function Mostra(ByVal t As Tela, Optional ByVal pIdEvento As String = "") As Form
        Dim f As Form = t.Abre()
        If f Is Nothing Then Return Nothing
        If pIdEvento <> "" AndAlso f.GetType().GetProperty("CR_IdEvento") IsNot Nothing Then
            ' As the caller that opens a screen on one event, the one-event filter is switched on too.
            CR77LibWS_eSocial.gAbrirSomenteEvento = True
            CallByName(f, "CR_IdEvento", CallType.Let, pIdEvento)
        End If
        f.MdiParent = FMDI
        f.Show()
        Return f
    End Function

End Module
