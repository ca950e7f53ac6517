' Handles the form's selection events and the helpers that manage its text fields and the
' oEsoS2100 object. The option buttons set mTipoAlteracao to 1, 2 or 3 and load the matching list,
' and a change in txeCompet reloads the list using that same value, so the chosen option persists
' across competence edits. Clicking a list entry resets the fields, returns to the first tab and
' disables the exclusion and export buttons, and only then runs the search if the list has
' entries. mTipoAlteracao, iExclGeracao, idEvExcl and oEsoS2100 are shared with other members of
' the class.
Imports CR_IntegraSoc_S

Partial Class f77ESOS2205AltCadVinc
    Inherits VBLibrary.VB6Form

    'Alterada 18/11/2021
    Private Sub lstLista_Click() Handles lstLista.Click
        ' Clearing comes first because sLimpaCampos also disables cmdDependentes, so nothing from
        ' the previous entry stays active while the new search runs.
        Call sLimpaCampos()
        Me.SSTab1.Tab = 0
        ' The exclusion flag and all five buttons are reset before the search, so whatever
        ' CmdBusca_Click enables afterwards starts from a disabled state.
        idEvExcl = False
        Me.cmdExcluiEvento.Enabled = False
        Me.cmdSelecionaTodos.Enabled = False
        Me.cmdDesmarcaTodos.Enabled = False
        Me.cmdGeraExclEvento.Enabled = False
        Me.cmdExportacao.Enabled = False
        ' On an empty list the search is skipped, every button below stays disabled and
        ' iExclGeracao is left unchanged.
        If lstLista.ListCount > 0 Then
            Call CmdBusca_Click()
            ' The same bar string is set here and in each branch of opAlter_Click, together with
            ' iExclGeracao = True.
            Me.CRTBAR1.CR_SetBarra("2212200")
            iExclGeracao = True
        End If
    End Sub

    'Alterada 18/11/2021
    Private Sub opAlter_Click(ByRef Index As Short)
        ' Index maps to mTipoAlteracao as 0 to 1, 1 to 2, and anything else to 3. For example,
        ' Index 2 selects 3 and calls sCarregaListaAltContrSemVinc, and so would any other value
        ' such as 5.
        If Index = 0 Then
            mTipoAlteracao = 1
            Call sCarregaListaAltCad()
            Me.CRTBAR1.CR_SetBarra("2212200")
            iExclGeracao = True
            Me.cmdDependentes.Enabled = False
        ElseIf Index = 1 Then
            mTipoAlteracao = 2
            Call sCarregaListaAltContrComVinc()
            Me.CRTBAR1.CR_SetBarra("2212200")
            iExclGeracao = True
            Me.cmdDependentes.Enabled = False
        Else
            mTipoAlteracao = 3
            Call sCarregaListaAltContrSemVinc()
            Me.CRTBAR1.CR_SetBarra("2212200")
            iExclGeracao = True
            Me.cmdDependentes.Enabled = False
        End If
    End Sub

    'Alterada 18/11/2021
    Private Sub sBloqueiaCampos(ByVal pTipo As Boolean)
        Dim X As Short
        ' Only indexes 0 to 3 are locked or unlocked, so txCampo(4) keeps whatever Locked state it
        ' already had, even though the clear and size routines do cover index 4.
        For X = 0 To 3
            txCampo.Item(X).Locked = pTipo
        Next
    End Sub

    'Alterada 18/11/2021
    Public Sub sDefineTamCampo()
        ' MaxLength limits typed input: indexes 0, 1 and 3 take a single character, while 2 and 4
        ' take up to 40.
        Me.txCampo.Item(0).MaxLength = 1
        Me.txCampo.Item(1).MaxLength = 1
        Me.txCampo.Item(2).MaxLength = 40
        Me.txCampo.Item(3).MaxLength = 1
        Me.txCampo.Item(4).MaxLength = 40
    End Sub

    'Alterada 18/11/2021
    Private Sub sLimpaCampos()
        Dim X As Integer
        ' Index 4 is included here, so all five fields are emptied.
        For X = 0 To 4
            txCampo.Item(X).Text = ""
        Next
        Me.cmdDependentes.Enabled = False
    End Sub

    'Alterada 18/11/2021
    Private Sub sLimpaPropriedades()
        ' Resets each listed property of oEsoS2100 to an empty string or zero, so values loaded
        ' for one record do not carry into the next event built from this object.
        With oEsoS2100
            .cpfTrab = ""
            .nisTrab = ""
            .CodPessoa = 0
            .chvIdentificacao = ""
            .matricula = ""
            .ESTipoCategoria = 0
            .ESTipoVinculo = 0

            .DtInicioIntervGeracao = ""
            .DtFinalIntervGeracao = ""
            .DtGeracao = ""
            .IndExportacao = ""
            .Exportado = ""


            .Evento = ""
            .versao = ""
            .idEvento = ""
            .indRetificacao = 0
            .nrRecibo = ""
            .tpAmb = 0
            .procEmi = 0
            .verProc = ""
            .tpInscricao = 0
            .nrInscricao = ""
            .nomeTrab = ""
            .dtAlteracao = ""
            .Sexo = ""
            .RacaCor = 0
            .EstadoCivil = 0
            .grauInstrucao = 0
            .paisNacionalidade = ""
            .tpLogradouroEndBR = ""
            .descLogradouroEndBR = ""
            .nrLogradouroEndBR = ""
            .complementoEndBR = ""
            .bairroEndBR = ""
            .cepEndBR = ""
            .codMunicipioEndBR = ""
            .ufEndBR = ""
            .paisResidenciaEndExt = ""
            .descLogradouroEndExt = ""
            .nrLogradouroEndExt = ""
            .complementoEndExt = ""
            .bairroEndExt = ""
            .nomeCidadeEndExt = ""
            .codPostalEndExt = ""

            .classTrabEstrang = 0
            .defMotoraInfoDefic = ""
            .defVisualInfoDefic = ""
            .defAuditivaInfoDefic = ""
            .defMentalInfoDefic = ""
            .defIntelectualInfoDefic = ""
            .reabilitacaoInfoDefic = ""
            .ObservacaoInfoDefic = ""
            .fonePrincipalContato = ""
            .emaiPrincipalContato = ""
            .tpRegimePrev = 0
            .tpRegimeJor = 0
            .natAtividade = 0
            .mesdataBase = 0
            .cnpjSindCategProf = ""
            .justProrr = ""
            .tpInscrAprend = 0
            .nrInscrAprend = ""
            .objDet = ""
            .indTetoRGPS = ""
            .indAbonoPerm = ""
            .nmCargo = ""
            .CBOCargo = ""
            .nmFuncao = ""
            .CBOFuncao = ""
            .acumCargo = ""
            .indRemunCargo = ""
            .codTreiCap1 = ""
            .codTreiCap2 = ""
            .dscJorn1 = ""
            .dscJorn2 = ""
            .dscJorn3 = ""
            .dscJorn4 = ""
            .horNoturno = ""
            .tmpParc = ""
            .codCateg = ""
            .vlrSalFixo = 0
            .unidSalFixo = 0
            .descSalVariavel = ""
            .descSalVariavel1 = ""
            .descSalVariavel2 = ""
            .descSalVariavel3 = ""

            .TpContrato = 0
            .dtTermino = ""
            .tpInscricaoLocTrab = 0
            .nrInscricaoLocTrab = ""
            .tpLogradLocTrabDom = ""
            .dscLogradLocTrabDom = ""
            .nrLogradLocTrabDom = ""
            .complementoLocTrabDom = ""
            .bairroLocTrabDom = ""
            .cepLocTrabDom = ""
            .codMunicLocTrabDom = ""
            .ufLocTrabDom = ""
            .cpfSubstituidoDom = ""
            .matricAntDom = ""
            .dtTransfDom = ""
            .qtdHorasTF = 0
            .tpJornadaTF = 0
            .nrProcJudAlvJud = ""
            'Alteraçẽos S-1.2
            .natEstagioTSVES = ""
            .nivEstagioTSVES = ""
            .areaAtuacaoTSVES = ""
            .nrApoliceTSVES = ""
            .dtPrevistoTerminoTSVES = ""
            .cnpjInstEnsinoTSVES = ""
            .nomeRazaoInstEnsTSVES = ""
            .descLogradouroInstEnsTSVES = ""
            .nrLogradouroInstEnsTSVES = ""
            .bairroInstEnsTSVES = ""
            .cepInstEnsTSVES = ""
            .codMunicipioInstEnsTSVES = ""
            .ufInstEnsTSVES = ""
            .cnpjAgIntTSVES = ""
            .cpfCoordenadorTSVES = ""
            'Fim de alteraçẽos S-1.2
            .nrReciboRetorno = ""
            .dtIniAfast = ""
            .dtDeslig = ""
            .nmSoc = ""
            .infoCota = ""
            .dtEf = ""
            .dscAlt = ""
            .objDet = ""
            .tmpResid = 0
        End With
    End Sub

    'Alterada 18/11/2021
    Private Sub txeCompet_Change() Handles txeCompet.Change
        ' Any mTipoAlteracao other than 1 or 2 falls to the third loader, including a value never
        ' set by opAlter_Click, so every competence edit reloads some list.
        If mTipoAlteracao = 1 Then
            Call sCarregaListaAltCad()
        ElseIf mTipoAlteracao = 2 Then
            Call sCarregaListaAltContrComVinc()
        Else
            Call sCarregaListaAltContrSemVinc()
        End If
    End Sub
End Class
