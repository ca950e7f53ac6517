' Stand-in for CRCadPes80, the maker's person register over the personnel tables: the program
' creates one CRCadastroDePessoal at its start and connects it to the database. CR_EEMCodEmpresa
' and CR_EEMCodPessoa choose the person; CR_BuscaDadosPessoais reads PESSOA_PESS (CR_PES*),
' PESSOA_FISICA (CR_PFI*) and the name (CR_EEMNomeExtenso), CR_BuscaDadosFuncionais
' MATRICULA_EXTERNA (CR_EEM*), PESSOA_FIS_FUNC (CR_PFF*) and PESSOA_FUNC (CR_PFU*): each field is
' the column of its table's prefix and name; dates come as dd/mm/yyyy text.
Imports System.Reflection

Namespace CRCadPes80

    Public Class CRCadastroDePessoal
        Public CR_BDConexao As ADODB.Connection
        Public CR_BDClasse As Short
        Public CR_iPessoaFisica As Boolean
        Public CR_EEMCodEmpresa As String = ""
        Public CR_EEMCodPessoa As Integer
        ''' <summary>0 when the person was found in every table read; 1 otherwise.</summary>
        Public CR_oRetorno As Integer

        Public CR_EEMNroFilial As Short
        Public CR_PESESResidExterior, CR_PFFESESNatEstagio, CR_PFFESIdAbPerman, CR_PFFESIdRemCrgCedente, CR_PFFESIdTetoRegGeral, CR_PFFESIndAdmissao, CR_PFFESNatAtividade, CR_PFFESTpAdmissao As Short
        Public CR_PFFESTpProvim, CR_PFFESTpRegimeJor, CR_PFFESTpRegimePrev, CR_PFFESTpRegimeTrab, CR_PFFESmotivoContratacao, CR_PFIESDeficDeAuditiva, CR_PFIESDeficDeIntelectual, CR_PFIESDeficDeMental As Short
        Public CR_PFIESDeficDeMotora, CR_PFIESDeficDeVisual, CR_PFIESDeficReabilitado, CR_PFIESEstrClassifCond, CR_PFIESEstrTmpResid, CR_pffESTTpPlanRP, CR_pffESTpInscrEstabVinc As Short
        Public CR_EEMNomeExtenso As String
        Public CR_PESESEndCodMunicipio, CR_PESESEndTpLogradouro, CR_PESESExtBairro, CR_PESESExtCodPostal As String
        Public CR_PESESExtComplemento, CR_PESESExtDescLogradouro, CR_PESESExtNomeCidade, CR_PESESExtNrLogradouro As String
        Public CR_PESESExtPaisResidencia, CR_PESEmail, CR_PESEndBairro, CR_PESEndCEP As String
        Public CR_PESEndComplem, CR_PESEndEstado, CR_PESEndNumero, CR_PESEndRua, CR_PESTelefone, CR_PESTipoPessoa As String
        Public CR_PFFValorSalario As Double
        Public CR_PFFNroRegistro As Integer
        Public CR_PFFDtRescisao, CR_PFFESAdmissaoCedente, CR_PFFESInicioVinculo, CR_PFFESMSDtAdmissaoOrigem As Object
        Public CR_PFFFGTSDataOpcao, CR_PFFESDtAbPerman, CR_PFFESDtExercicio, CR_PFFESESDtPrevistaTermino As Object
        Public CR_PFFESdtAltCPFMdCpf As Object
        Public CR_PFFCodCargo, CR_PFFCodHorario, CR_PFFCodSindicato, CR_PFFESCECategOrigem, CR_PFFESCNPJCedente As String
        Public CR_PFFESCNPJEmpregadorAnterior, CR_PFFESESAreaAtuacao, CR_PFFESESCodAgenteIntegracao, CR_PFFESESCodInstEnsino As String
        Public CR_PFFESESCoordEstagioCPF, CR_PFFESESNivEstagio, CR_PFFESESNrApolice As String
        Public CR_PFFESMSCNPJOrigem, CR_PFFESMSCategOrigem, CR_PFFESMSMatricOrigem, CR_PFFESMatriculaAnterior As String
        Public CR_PFFESMatriculaCedente, CR_PFFESObsVincAnterior, CR_PFFESProcJud As String
        Public CR_PFFESUnidSalVariavel, CR_PFFEScpfAntMdCpf, CR_PFFEScpfSubstituido, CR_PFFESmatricAntMdCpf As String
        Public CR_PFFESobservacaoMdCpf, CR_PFFRacaCor, CR_pffESJustifContr As String
        Public CR_pffESNrInscrEstabVinc, CR_pffESNrProcJudEstat, CR_pffESTAprdNrInscr, CR_pffESTAprdTpInscr As String
        Public CR_pffESJustifProrrogContr As String
        Public CR_PFIDataNascimento As Object
        Public CR_PFIPISNumeroDigito, CR_PFICPFNumeroDigito As String
        Public CR_PFIESDeficObservacao As String
        Public CR_PFIESNascCodPaisNascto, CR_PFIEstadoCivil As String
        Public CR_PFIGrauInstrucao, CR_PFINacionalidade, CR_PFISexo, CR_pfiNomeSocial As String
        Public CR_PFUDtInicioContrato, CR_PFUDtTermProrrogContr, CR_PFUDtTerminoContrato As Object
        Public CR_PFUCodGRPS As Short
        Public CR_PFUESCodCateg, CR_PFUESDesMotCtrPrazo, CR_PFUObservacao, CR_PFUTipoContrato, CR_PFUTipoSalario As String
        Public CR_PFUCodLotacao As String

        Public Sub CR_BuscaDadosPessoais()
            CR_oRetorno = 0
            Carrega("PES", "PESSOA_PESS", "pesCodPessoa = ?", CR_EEMCodPessoa)
            Carrega("PFI", "PESSOA_FISICA", "pfiCodPessoa = ?", CR_EEMCodPessoa)
            ' The name is personal data too: the person's name in the register.
            Dim rs As ADODB.Recordset = CR77Lib.Consulta(CR_BDConexao, "SELECT mteNomeExtenso FROM MATRICULA_EXTERNA WHERE mteCodPessoa = ?", CR_EEMCodPessoa)
            CR_EEMNomeExtenso = If(rs.EOF OrElse IsDBNull(rs(0).Value), "", CStr(rs(0).Value))
        End Sub

        Public Sub CR_BuscaDadosFuncionais()
            Carrega("EEM", "MATRICULA_EXTERNA", "mteCodPessoa = ? AND mteCodEmpresa = ?", CR_EEMCodPessoa, CR_EEMCodEmpresa)
            Carrega("PFF", "PESSOA_FIS_FUNC", "pffCodPessoa = ?", CR_EEMCodPessoa)
            Carrega("PFU", "PESSOA_FUNC", "pfuCodPessoa = ?", CR_EEMCodPessoa)
        End Sub

        ''' <summary>Fills the fields CR_&lt;prefix&gt;* from the table's row (column: the prefix in small letters and the rest of the name); NULL gives "" or 0.</summary>
        Private Sub Carrega(ByVal pPrefixo As String, ByVal pTabela As String, ByVal pFiltro As String, ByVal ParamArray pValores() As Object)
            Dim rs As ADODB.Recordset = CR77Lib.Consulta(CR_BDConexao, "SELECT * FROM " & pTabela & " WHERE " & pFiltro, pValores)
            If rs.EOF Then CR_oRetorno = 1
            Dim coluna As String = If(pPrefixo = "EEM", "mte", pPrefixo.ToLower())
            For Each f As FieldInfo In GetType(CRCadastroDePessoal).GetFields()
                If f.Name.Length <= 6 OrElse Not f.Name.Substring(3, 3).Equals(pPrefixo, StringComparison.OrdinalIgnoreCase) OrElse f.Name = "CR_EEMCodEmpresa" OrElse f.Name = "CR_EEMCodPessoa" Then Continue For
                Dim v As Object = If(rs.EOF, DBNull.Value, rs(coluna & f.Name.Substring(6)).Value)
                If IsDBNull(v) Then
                    f.SetValue(Me, If(f.FieldType Is GetType(String) OrElse f.FieldType Is GetType(Object), CObj(""), Activator.CreateInstance(f.FieldType)))
                Else
                    f.SetValue(Me, If(f.FieldType Is GetType(Object), If(TypeOf v Is Date, CObj(Format(v, "dd/MM/yyyy")), v), Convert.ChangeType(v, f.FieldType)))
                End If
            Next
        End Sub
    End Class

End Namespace
