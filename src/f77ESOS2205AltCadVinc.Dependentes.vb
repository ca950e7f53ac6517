' Builds the dependent records for one person's registration change and looks up whether that
' person is on leave at a given date. Dependentes walks the person's dependents through the shared
' Me.oDep cursor and fills Me.oEsoS2100Dep for each one that has a type. It compares each record
' with the previously stored version to set a change key, and saves only when vConcatSalva is
' non-empty. Afterwards it may clear the stored dependents under the person's key. pSePessTemAfast
' queries the database for an active leave, or otherwise an active situation '2', and returns the
' start date and a code.
Imports VBLibrary.ClassInterfaces
Imports ADODB

Partial Friend Class f77ESOS2205AltCadVinc
    Inherits VBLibrary.VB6Form

#Region "Dependentes"
    ''' <summary>
    ''' bAlteracaoDep and bNaoApagaDep are outputs. bAlteracao and vConcatSalva decide the starting
    ''' delete guard, and dtRefComp is the reference date for the IRRF and SF age limits.
    ''' </summary>
    Private Sub Dependentes(ByVal dset As Recordset, _
                           ByRef bAlteracaoDep As Boolean, _
                           ByRef bNaoApagaDep As Boolean, _
                           ByRef bAlteracao As Boolean, _
                           ByRef vConcatSalva As String, _
                           ByRef dtRefComp As Date)
        '------------------------------------------------
        Dim oDep As o76Dependente

        Dim dtData As Object
        Dim iIdade As Short

        ' The local is the same object as Me.oDep, which is read at 53 and advanced at 133.
        ' Setting the local to Nothing at the end does not clear the form's field.
        oDep = Me.oDep
        oDep.CodPessoa = dset.Fields("mteCodPessoa").Value
        oDep.TotalSet = True
        ' MontaSet loads the dependents for CodPessoa; the loop runs while Retorno stays 0.
        oDep.MontaSet()

        bAlteracaoDep = False
        bNaoApagaDep = False
        ' The guard starts True only when bAlteracao is set and vConcatSalva is non-empty; with an
        ' empty vConcatSalva it is always False.
        If bAlteracao Then
            bNaoApagaDep = True
        End If
        If vConcatSalva = "" Then
            bNaoApagaDep = False
        End If
        Do While oDep.Retorno = 0

            ' Dependents with an empty or "00" type get no record but are still stepped past by
            ' LeProximo.
            If oDep.ESTpDepESocial <> "" And oDep.ESTpDepESocial <> "00" Then
                With Me.oEsoS2100Dep

                    .DataGeracao = DataChave
                    .HoraGeracao = HoraChave
                    .CodEmpresa = oFilial.CodEmpresa
                    .NroFilial = oFilial.NroFilial
                    .cpfTrab = oCadPes.CR_PFICPFNumeroDigito
                    Select Case oCadPes.CR_PFUESCodCateg
                        Case "901", "903", "904" ' Estrangeiro Nao tem NIS
                            .nisTrab = ""
                        Case Else
                            .nisTrab = oCadPes.CR_PFIPISNumeroDigito
                    End Select
                    .CodPessoa = dset.Fields("mteCodPessoa").Value
                    ' An empty vConcatSalva becomes "__", so person 123 gives key "123__";
                    ' otherwise it gives "123" followed by vConcatSalva.
                    .chvIdentificacao = dset.Fields("mteCodPessoa").Value & If(vConcatSalva = "", "__", vConcatSalva)
                    .matricula = dset.Fields("mteNroMatrExterno").Value
                    .NroDependente = Me.oDep.NroDepend
                    .tpDep = ESO_Valida_Texto(VBLibrary.VB6SpecialMethods.ByVal6(oDep.ESTpDepESocial), 2)
                    .nomeDep = ESO_Valida_Texto(VBLibrary.VB6SpecialMethods.ByVal6(oDep.NomeDepend), 60)
                    .dtNascto = oDep.DataNascDep
                    .cpfDep = ESO_Valida_Texto(VBLibrary.VB6SpecialMethods.ByVal6(oDep.CPFNumeroDigito), 11)
                    ' Only "1" maps to "F"; any other value, including empty, maps to "M".
                    .sexoDep = If(oDep.SexoDepend = "1", "F", "M")
                    .depRPPS = ""
                    If oDep.ValidoIRRF Then
                        ' A limit of 0 or less means no age cap, so the flag is "S".
                        If oDep.IdadeLimiteIRRF > 0 Then
                            ' Valido enquanto for menor de xx anos na data base
                            iIdade = oDep.IdadeLimiteIRRF
                            ' The cutoff is dtRefComp minus the limit in years, for example 21
                            ' years. Dates are compared as zero-padded "yyyy/mm/dd" strings, so
                            ' text order equals date order. A dependent born on or after the
                            ' cutoff, including on the same day, gets "S".
                            dtData = VBLibrary.VB6VariantMethods.DateAdd6("yyyy", iIdade * -1, dtRefComp)
                            If VBLibrary.VB6Methods.Format6(oDep.DataNascDep, "yyyy/mm/dd", 0, 0) >= VBLibrary.VB6Methods.Format6(dtData, "yyyy/mm/dd", 0, 0) Then
                                .depIRRF = "S"
                            Else
                                .depIRRF = "N"
                            End If
                        Else
                            .depIRRF = "S"
                        End If
                    Else
                        .depIRRF = "N"
                    End If
                    If oDep.ValidoSalFam Then
                        ' Uses the same age-cutoff rule as depIRRF, with IdadeLimiteSF as the
                        ' limit.
                        If oDep.IdadeLimiteSF > 0 Then
                            ' Valido enquanto for menor de xx anos na data base
                            iIdade = oDep.IdadeLimiteSF
                            dtData = VBLibrary.VB6VariantMethods.DateAdd6("yyyy", iIdade * -1, dtRefComp)
                            If VBLibrary.VB6Methods.Format6(oDep.DataNascDep, "yyyy/mm/dd", 0, 0) >= VBLibrary.VB6Methods.Format6(dtData, "yyyy/mm/dd", 0, 0) Then
                                .depSF = "S"
                            Else
                                .depSF = "N"
                            End If
                        Else
                            .depSF = "S"
                        End If
                    Else
                        .depSF = "N"
                    End If
                    .depFinsPrev = ""
                    .depPlan = ""
                    .incTrab = If(oDep.ESIncapFisicaMental = 1, "S", "N")
                    ' Todos dependentes irao para a nova versao...
                    .MontaSetAnt()
                    .ChaveAlteracao = ""
                    If .Retorno <> 0 Then
                        bAlteracaoDep = True
                        .ChaveAlteracao = "1"
                    Else
                        If .tpDep <> .HtpDep Then
                            bAlteracaoDep = True
                        End If
                        If .nomeDep <> .HnomeDep Then
                            bAlteracaoDep = True
                        End If
                        If .dtNascto <> .HdtNascto Then
                            bAlteracaoDep = True
                        End If
                        If .cpfDep <> .HcpfDep Then
                            bAlteracaoDep = True
                        End If
                        If .depIRRF <> .HdepIRRF Then
                            bAlteracaoDep = True
                        End If
                        If .depSF <> .HdepSF Then
                            bAlteracaoDep = True
                        End If
                        If .sexoDep <> .HsexoDep Then
                            bAlteracaoDep = True
                        End If
                        ' bAlteracaoDep is not reset between dependents. Once one dependent
                        ' differs, every later dependent with a stored version also gets "2".
                        If bAlteracaoDep Then
                            .ChaveAlteracao = "2"
                        End If
                    End If
                    ' BuscaChave runs before Salva(1); when vConcatSalva is empty, records are
                    ' built and compared but not saved.
                    If vConcatSalva <> "" Then
                        .BuscaChave()
                        .Salva(1)
                    End If
                End With
            End If
            Me.oDep.LeProximo()
        Loop
        ' Deletion runs when vConcatSalva is empty. With a non-empty value, it runs only if
        ' bAlteracao was False and no dependent was new or changed.
        If bAlteracaoDep Then bNaoApagaDep = True
        If bNaoApagaDep = False Or vConcatSalva = "" Then
            With Me.oEsoS2100Dep
                .DataGeracao = DataChave
                .HoraGeracao = HoraChave
                .CodEmpresa = oFilial.CodEmpresa
                .NroFilial = oFilial.NroFilial
                ' This key has no "__" substitution, so with an empty vConcatSalva it is just the
                ' person code.
                .chvIdentificacao = dset.Fields("mteCodPessoa").Value & vConcatSalva
                .ExcluiDependentes()
            End With
        End If
        oDep = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' On entry pCodAfastRetorno is an optional filter on tafTipoAfastamento. On exit it holds the
    ''' eSocial code, or "" when nothing is active.
    ''' </summary>
    Private Sub pSePessTemAfast(ByVal pCodPessoa As Integer, _
                             ByVal pDataI As String, _
                             ByRef pDataAfastRetorno As String, _
                             ByRef pCodAfastRetorno As String)
        Dim dset As ADODB.Recordset
        Dim vSql As String = ""
        Dim vTipoAfastFiltro As String = ""
        On Error GoTo TrataErro

        ' Este rotina verificar se a pessoa tem afastamento e se esta afastado esta podendo ser 
        ' considerado um afastamento de eSocial ou Situacao 2
        ' Verifica Afastamento
        vTipoAfastFiltro = pCodAfastRetorno
        pCodAfastRetorno = ""
        pDataAfastRetorno = ""
        ' A leave counts when it started on or before pDataI and returns after it or has no return
        ' date. Only types flagged tafESIntegraeSocial = 1 qualify, and the newest start comes
        ' first, so only that row is read.
        vSql = " SELECT tafESCodESocial, hafDataInicioAfast "
        vSql = vSql & " From HIST_AFASTAMENTO, TIPO_AFASTAMENTO "
        vSql = vSql & " WHERE HIST_AFASTAMENTO.hafTipoAfastamento = TIPO_AFASTAMENTO.tafTipoAfastamento "
        vSql = vSql & " AND TIPO_AFASTAMENTO.tafESIntegraeSocial = 1"
        vSql = vSql & " AND hafCodPessoa = " & pCodPessoa
        vSql = vSql & " AND hafDataInicioAfast <=" & oLib.CR_FormatData(pDataI, HSIS.BDClasse)
        If vTipoAfastFiltro <> "" Then
            ' Single quotes are doubled so the filter value stays inside the SQL literal.
            vSql = vSql & " AND TIPO_AFASTAMENTO.tafTipoAfastamento = '" & Replace(vTipoAfastFiltro, "'", "''") & "'"
        End If
        vSql = vSql & " AND (hafDataRetorno >" & oLib.CR_FormatData(pDataI, HSIS.BDClasse)
        vSql = vSql & " OR hafDataRetorno is Null)"
        vSql = vSql & " ORDER BY hafDataInicioAfast DESC"
        dset = HSIS.BDConexao.Execute(vSql)
        If Not dset.EOF Then
            ' A start value that is not a date is returned as "".
            pDataAfastRetorno = If(VBLibrary.VB6Methods.IsDate6(dset.Fields("hafDataInicioAfast").Value), dset.Fields("hafDataInicioAfast").Value, "")
            pCodAfastRetorno = If(IsDBNull(dset.Fields("tafESCodESocial").Value), "", dset.Fields("tafESCodESocial").Value)
        Else
            ' The situation fallback is used only when no leave-type filter was given.
            If vTipoAfastFiltro = "" Then
                ' Se Nao existe Afastamento valido do tipo eSocial
                ' Verifica Itipo 2
                vSql = "SELECT * FROM SITUACAO_PESSOA"
                vSql = vSql & " WHERE"
                vSql = vSql & " sitCodPessoa = " & pCodPessoa
                ' Both '2' and '02' are matched; the same active-on-pDataI rule applies to the
                ' situation dates.
                vSql = vSql & " AND (sitCodSituacao = '2' OR sitCodSituacao = '02')"
                vSql = vSql & " AND sitDataInicio <=" & oLib.CR_FormatData(pDataI, HSIS.BDClasse)
                vSql = vSql & " AND (sitDataFim >" & oLib.CR_FormatData(pDataI, HSIS.BDClasse)
                vSql = vSql & " OR sitDataFim is Null)"
                dset.Close()
                dset = HSIS.BDConexao.Execute(vSql)
                If Not dset.EOF Then
                    pDataAfastRetorno = dset.Fields("sitDatainicio").Value
                    ' The situation start date is returned with the fixed code "15".
                    pCodAfastRetorno = "15"
                End If
            End If
        End If
Fechar:
        If Not dset Is Nothing Then dset.Close()
        dset = Nothing
        vSql = ""
        Exit Sub
TrataErro:
        ' After the error is reported, control resumes at Fechar. The outputs may then still be
        ' the empty values set at 164 and 165.
        oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "Verifica Afastamento")
        Resume Fechar
    End Sub


End Class
