' Copies a fixed list of columns from the current row of mDset into matching class members, so the
' rest of the class works with plain values instead of recordset fields. A null column becomes an
' empty string or 0, and three date columns also treat a lone "-" as empty. The row is only read
' and never advanced. The caller therefore has to move the cursor between calls and check mRetorno
' after each one to decide whether to use the members, stop at the end, or give up after an error.
' Option Strict Off lets each Object field value be assigned to its member through an implicit
' conversion.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Class o77ESOS1070Processo
    Implements System.IDisposable

    ' -----------------------------------------------------------------------------------

    Private Sub sMoveDados()

        ' Any runtime error below jumps to Trata_Erro. That includes a column name that mDset does
        ' not have, and a value that cannot be converted to its member's type. Members assigned
        ' before the failing column keep their new values, and the rest keep the previous row's
        ' values, so after an error the members can mix two rows.
        On Error GoTo Trata_Erro

        ' ----------------------------------------------------------------
        ' Inicialização dos Retornos
        ' 0 - Ok
        ' 1 - EOF
        ' 2 - Erro
        ' ----------------------------------------------------------------

        If mDset Is Nothing Then
            ' A missing recordset gets the same code as a finished one, so a caller cannot tell
            ' the two apart from mRetorno alone. No member is touched, so all of them keep the
            ' values of the last row read.
            mRetorno = 1
            Exit Sub
        End If

        ' This is a separate If because VB's And does not short-circuit. Combined with the Nothing
        ' test, mDset.EOF would be read on Nothing, and the call would end in the error branch
        ' with 2 instead of 1.
        If mDset.EOF Then
            mRetorno = 1
            Exit Sub
        End If


        ' Every column follows the same pattern. The field is looked up by name twice, once to
        ' test for DBNull and once to read it, and a null is replaced with a default so the member
        ' never holds DBNull. For these members an empty string means either a null or a column
        ' that really held an empty value.
        If IsDBNull(mDset.Fields("DataGeracao").Value) Then
            mDataGeracao = ""
        Else
            mDataGeracao = mDset.Fields("DataGeracao").Value
        End If
        If IsDBNull(mDset.Fields("HoraGeracao").Value) Then
            mHoraGeracao = ""
        Else
            mHoraGeracao = mDset.Fields("HoraGeracao").Value
        End If
        If IsDBNull(mDset.Fields("CodEmpresa").Value) Then
            mCodEmpresa = ""
        Else
            mCodEmpresa = mDset.Fields("CodEmpresa").Value
        End If
        ' NroFilial defaults to 0 rather than an empty string. So do tpAmb, procEmi, tpInscricao,
        ' indDeposito, indAuditoria, IndMatProc and the twenty numbered indDeposito columns. For
        ' all of these, 0 stands for both a stored zero and a null.
        If IsDBNull(mDset.Fields("NroFilial").Value) Then
            mNroFilial = 0
        Else
            mNroFilial = mDset.Fields("NroFilial").Value
        End If
        If IsDBNull(mDset.Fields("IdentProcesso").Value) Then
            mIdentProcesso = ""
        Else
            mIdentProcesso = mDset.Fields("IdentProcesso").Value
        End If
        If IsDBNull(mDset.Fields("idChvProcesso").Value) Then
            midChvProcesso = ""
        Else
            midChvProcesso = mDset.Fields("idChvProcesso").Value
        End If
        If IsDBNull(mDset.Fields("Operacao").Value) Then
            mOperacao = ""
        Else
            mOperacao = mDset.Fields("Operacao").Value
        End If
        If IsDBNull(mDset.Fields("IndExportacao").Value) Then
            mIndExportacao = ""
        Else
            mIndExportacao = mDset.Fields("IndExportacao").Value
        End If
        If IsDBNull(mDset.Fields("Exportado").Value) Then
            mExportado = ""
        Else
            mExportado = mDset.Fields("Exportado").Value
        End If
        If IsDBNull(mDset.Fields("Evento").Value) Then
            mEvento = ""
        Else
            mEvento = mDset.Fields("Evento").Value
        End If
        If IsDBNull(mDset.Fields("versao").Value) Then
            mversao = ""
        Else
            mversao = mDset.Fields("versao").Value
        End If
        If IsDBNull(mDset.Fields("idEvento").Value) Then
            midEvento = ""
        Else
            midEvento = mDset.Fields("idEvento").Value
        End If
        If IsDBNull(mDset.Fields("tpAmb").Value) Then
            mtpAmb = 0
        Else
            ' A non-null value is assigned as it is. With Option Strict Off, a value that does not
            ' convert to the type of mtpAmb raises a runtime error, and the row ends in the error
            ' branch with mRetorno set to 2.
            mtpAmb = mDset.Fields("tpAmb").Value
        End If
        If IsDBNull(mDset.Fields("procEmi").Value) Then
            mprocEmi = 0
        Else
            mprocEmi = mDset.Fields("procEmi").Value
        End If
        If IsDBNull(mDset.Fields("verProc").Value) Then
            mverProc = ""
        Else
            mverProc = mDset.Fields("verProc").Value
        End If
        If IsDBNull(mDset.Fields("tpInscricao").Value) Then
            mtpInscricao = 0
        Else
            mtpInscricao = mDset.Fields("tpInscricao").Value
        End If
        If IsDBNull(mDset.Fields("nrInscricao").Value) Then
            mnrInscricao = ""
        Else
            mnrInscricao = mDset.Fields("nrInscricao").Value
        End If
        ' Only null counts as missing for this date; a value of "-" is copied unchanged, unlike
        ' dtFimValidade on the next column.
        If IsDBNull(mDset.Fields("dtIniValidade").Value) Then
            mdtIniValidade = ""
        Else
            mdtIniValidade = mDset.Fields("dtIniValidade").Value
        End If
        ' Besides null, a value that is just a dash after trimming, for example "  -  ", is stored
        ' as an empty string. OrElse matters here: it skips Trim when the field is DBNull, whereas
        ' Or would evaluate Trim on the null value as well. Any other value is stored untrimmed,
        ' so " x " keeps its spaces.
        If IsDBNull(mDset.Fields("dtFimValidade").Value) OrElse Trim(mDset.Fields("dtFimValidade").Value) = "-" Then
            mdtFimValidade = ""
        Else
            mdtFimValidade = mDset.Fields("dtFimValidade").Value
        End If
        If IsDBNull(mDset.Fields("tpProcesso").Value) Then
            mtpProcesso = ""
        Else
            mtpProcesso = mDset.Fields("tpProcesso").Value
        End If
        If IsDBNull(mDset.Fields("nrProcesso").Value) Then
            mnrProcesso = ""
        Else
            mnrProcesso = mDset.Fields("nrProcesso").Value
        End If
        ' The unnumbered CodSusp, indSusp, dtDecisao and indDeposito columns go into their own
        ' members. They are independent of the numbered sets of twenty read further down, and a
        ' value in one does not fill or check the other.
        If IsDBNull(mDset.Fields("indSusp").Value) Then
            mindSusp = ""
        Else
            mindSusp = mDset.Fields("indSusp").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao").Value) Then
            mdtDecisao = ""
        Else
            mdtDecisao = mDset.Fields("dtDecisao").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito").Value) Then
            mindDeposito = 0
        Else
            mindDeposito = mDset.Fields("indDeposito").Value
        End If
        If IsDBNull(mDset.Fields("ufVara").Value) Then
            mufVara = ""
        Else
            mufVara = mDset.Fields("ufVara").Value
        End If
        ' The column is read as CodMunicipio into mcodMunicipio. The names differ only in the case
        ' of the first letter, and both spellings have to keep resolving if either is renamed.
        If IsDBNull(mDset.Fields("CodMunicipio").Value) Then
            mcodMunicipio = ""
        Else
            mcodMunicipio = mDset.Fields("CodMunicipio").Value
        End If
        If IsDBNull(mDset.Fields("idVara").Value) Then
            midVara = ""
        Else
            midVara = mDset.Fields("idVara").Value
        End If
        If IsDBNull(mDset.Fields("indAuditoria").Value) Then
            mindAuditoria = 0
        Else
            mindAuditoria = mDset.Fields("indAuditoria").Value
        End If
        If IsDBNull(mDset.Fields("nroRecibo").Value) Then
            mnroRecibo = ""
        Else
            mnroRecibo = mDset.Fields("nroRecibo").Value
        End If
        ' The same dash-or-null rule as dtFimValidade applies to both new-validity dates, so "-"
        ' or null in either one leaves its member empty.
        If IsDBNull(mDset.Fields("dtIniNovaValidadeAlt").Value) OrElse Trim(mDset.Fields("dtIniNovaValidadeAlt").Value) = "-" Then
            mdtIniNovaValidadeAlt = ""
        Else
            mdtIniNovaValidadeAlt = mDset.Fields("dtIniNovaValidadeAlt").Value
        End If
        If IsDBNull(mDset.Fields("dtFimNovaValidadeAlt").Value) OrElse Trim(mDset.Fields("dtFimNovaValidadeAlt").Value) = "-" Then
            mdtFimNovaValidadeAlt = ""
        Else
            mdtFimNovaValidadeAlt = mDset.Fields("dtFimNovaValidadeAlt").Value
        End If
        If IsDBNull(mDset.Fields("ChaveAlteracao").Value) Then
            mChaveAlteracao = ""
        Else
            mChaveAlteracao = mDset.Fields("ChaveAlteracao").Value
        End If
        If IsDBNull(mDset.Fields("IndMatProc").Value) Then
            mindMatProc = 0
        Else
            mindMatProc = mDset.Fields("IndMatProc").Value
        End If
        ' A null CodSusp becomes an empty string, so code reading mcodSusp cannot tell a null
        ' column from an empty one.
        If IsDBNull(mDset.Fields("CodSusp").Value) Then
            mcodSusp = ""
        Else
            mcodSusp = mDset.Fields("CodSusp").Value
        End If
        If IsDBNull(mDset.Fields("Observacao").Value) Then
            mObservacao = ""
        Else
            mObservacao = mDset.Fields("Observacao").Value
        End If
        ' CodSusp1 to CodSusp20, then indSusp1 to indSusp20, dtDecisao1 to dtDecisao20 and
        ' indDeposito1 to indDeposito20 are read as four blocks of twenty. Each index is handled
        ' on its own. A null at one index neither stops nor shifts the others, so index 5 can be
        ' filled while index 4 is empty.
        If IsDBNull(mDset.Fields("CodSusp1").Value) Then
            mCodSusp1 = ""
        Else
            mCodSusp1 = mDset.Fields("CodSusp1").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp2").Value) Then
            mCodSusp2 = ""
        Else
            mCodSusp2 = mDset.Fields("CodSusp2").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp3").Value) Then
            mCodSusp3 = ""
        Else
            mCodSusp3 = mDset.Fields("CodSusp3").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp4").Value) Then
            mCodSusp4 = ""
        Else
            mCodSusp4 = mDset.Fields("CodSusp4").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp5").Value) Then
            mCodSusp5 = ""
        Else
            mCodSusp5 = mDset.Fields("CodSusp5").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp6").Value) Then
            mCodSusp6 = ""
        Else
            mCodSusp6 = mDset.Fields("CodSusp6").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp7").Value) Then
            mCodSusp7 = ""
        Else
            mCodSusp7 = mDset.Fields("CodSusp7").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp8").Value) Then
            mCodSusp8 = ""
        Else
            mCodSusp8 = mDset.Fields("CodSusp8").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp9").Value) Then
            mCodSusp9 = ""
        Else
            mCodSusp9 = mDset.Fields("CodSusp9").Value
        End If
        ' Each numbered column must exist in the query behind mDset. A missing CodSusp10, for
        ' example, raises an error at this lookup and leaves CodSusp11 onward unread for this row.
        If IsDBNull(mDset.Fields("CodSusp10").Value) Then
            mCodSusp10 = ""
        Else
            mCodSusp10 = mDset.Fields("CodSusp10").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp11").Value) Then
            mCodSusp11 = ""
        Else
            mCodSusp11 = mDset.Fields("CodSusp11").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp12").Value) Then
            mCodSusp12 = ""
        Else
            mCodSusp12 = mDset.Fields("CodSusp12").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp13").Value) Then
            mCodSusp13 = ""
        Else
            mCodSusp13 = mDset.Fields("CodSusp13").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp14").Value) Then
            mCodSusp14 = ""
        Else
            mCodSusp14 = mDset.Fields("CodSusp14").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp15").Value) Then
            mCodSusp15 = ""
        Else
            mCodSusp15 = mDset.Fields("CodSusp15").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp16").Value) Then
            mCodSusp16 = ""
        Else
            mCodSusp16 = mDset.Fields("CodSusp16").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp17").Value) Then
            mCodSusp17 = ""
        Else
            mCodSusp17 = mDset.Fields("CodSusp17").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp18").Value) Then
            mCodSusp18 = ""
        Else
            mCodSusp18 = mDset.Fields("CodSusp18").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp19").Value) Then
            mCodSusp19 = ""
        Else
            mCodSusp19 = mDset.Fields("CodSusp19").Value
        End If
        If IsDBNull(mDset.Fields("CodSusp20").Value) Then
            mCodSusp20 = ""
        Else
            mCodSusp20 = mDset.Fields("CodSusp20").Value
        End If
        ' The numbered indSusp columns default to an empty string. The numbered indDeposito
        ' columns further down default to 0 instead.
        If IsDBNull(mDset.Fields("indSusp1").Value) Then
            mIndSusp1 = ""
        Else
            mIndSusp1 = mDset.Fields("indSusp1").Value
        End If
        If IsDBNull(mDset.Fields("indSusp2").Value) Then
            mIndSusp2 = ""
        Else
            mIndSusp2 = mDset.Fields("indSusp2").Value
        End If
        If IsDBNull(mDset.Fields("indSusp3").Value) Then
            mIndSusp3 = ""
        Else
            mIndSusp3 = mDset.Fields("indSusp3").Value
        End If
        If IsDBNull(mDset.Fields("indSusp4").Value) Then
            mIndSusp4 = ""
        Else
            mIndSusp4 = mDset.Fields("indSusp4").Value
        End If
        If IsDBNull(mDset.Fields("indSusp5").Value) Then
            mIndSusp5 = ""
        Else
            mIndSusp5 = mDset.Fields("indSusp5").Value
        End If
        If IsDBNull(mDset.Fields("indSusp6").Value) Then
            mIndSusp6 = ""
        Else
            mIndSusp6 = mDset.Fields("indSusp6").Value
        End If
        If IsDBNull(mDset.Fields("indSusp7").Value) Then
            mIndSusp7 = ""
        Else
            mIndSusp7 = mDset.Fields("indSusp7").Value
        End If
        If IsDBNull(mDset.Fields("indSusp8").Value) Then
            mIndSusp8 = ""
        Else
            mIndSusp8 = mDset.Fields("indSusp8").Value
        End If
        If IsDBNull(mDset.Fields("indSusp9").Value) Then
            mIndSusp9 = ""
        Else
            mIndSusp9 = mDset.Fields("indSusp9").Value
        End If
        If IsDBNull(mDset.Fields("indSusp10").Value) Then
            mIndSusp10 = ""
        Else
            mIndSusp10 = mDset.Fields("indSusp10").Value
        End If
        If IsDBNull(mDset.Fields("indSusp11").Value) Then
            mIndSusp11 = ""
        Else
            mIndSusp11 = mDset.Fields("indSusp11").Value
        End If
        If IsDBNull(mDset.Fields("indSusp12").Value) Then
            mIndSusp12 = ""
        Else
            mIndSusp12 = mDset.Fields("indSusp12").Value
        End If
        If IsDBNull(mDset.Fields("indSusp13").Value) Then
            mIndSusp13 = ""
        Else
            mIndSusp13 = mDset.Fields("indSusp13").Value
        End If
        If IsDBNull(mDset.Fields("indSusp14").Value) Then
            mIndSusp14 = ""
        Else
            mIndSusp14 = mDset.Fields("indSusp14").Value
        End If
        If IsDBNull(mDset.Fields("indSusp15").Value) Then
            mIndSusp15 = ""
        Else
            mIndSusp15 = mDset.Fields("indSusp15").Value
        End If
        If IsDBNull(mDset.Fields("indSusp16").Value) Then
            mIndSusp16 = ""
        Else
            mIndSusp16 = mDset.Fields("indSusp16").Value
        End If
        If IsDBNull(mDset.Fields("indSusp17").Value) Then
            mIndSusp17 = ""
        Else
            mIndSusp17 = mDset.Fields("indSusp17").Value
        End If
        If IsDBNull(mDset.Fields("indSusp18").Value) Then
            mIndSusp18 = ""
        Else
            mIndSusp18 = mDset.Fields("indSusp18").Value
        End If
        If IsDBNull(mDset.Fields("indSusp19").Value) Then
            mIndSusp19 = ""
        Else
            mIndSusp19 = mDset.Fields("indSusp19").Value
        End If
        If IsDBNull(mDset.Fields("indSusp20").Value) Then
            mIndSusp20 = ""
        Else
            mIndSusp20 = mDset.Fields("indSusp20").Value
        End If
        ' The numbered dtDecisao columns get only the null check. A "-" value is kept as it is,
        ' unlike the validity dates that use the dash rule.
        If IsDBNull(mDset.Fields("dtDecisao1").Value) Then
            mDtDecisao1 = ""
        Else
            mDtDecisao1 = mDset.Fields("dtDecisao1").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao2").Value) Then
            mDtDecisao2 = ""
        Else
            mDtDecisao2 = mDset.Fields("dtDecisao2").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao3").Value) Then
            mDtDecisao3 = ""
        Else
            mDtDecisao3 = mDset.Fields("dtDecisao3").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao4").Value) Then
            mDtDecisao4 = ""
        Else
            mDtDecisao4 = mDset.Fields("dtDecisao4").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao5").Value) Then
            mDtDecisao5 = ""
        Else
            mDtDecisao5 = mDset.Fields("dtDecisao5").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao6").Value) Then
            mDtDecisao6 = ""
        Else
            mDtDecisao6 = mDset.Fields("dtDecisao6").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao7").Value) Then
            mDtDecisao7 = ""
        Else
            mDtDecisao7 = mDset.Fields("dtDecisao7").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao8").Value) Then
            mDtDecisao8 = ""
        Else
            mDtDecisao8 = mDset.Fields("dtDecisao8").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao9").Value) Then
            mDtDecisao9 = ""
        Else
            mDtDecisao9 = mDset.Fields("dtDecisao9").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao10").Value) Then
            mDtDecisao10 = ""
        Else
            mDtDecisao10 = mDset.Fields("dtDecisao10").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao11").Value) Then
            mDtDecisao11 = ""
        Else
            mDtDecisao11 = mDset.Fields("dtDecisao11").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao12").Value) Then
            mDtDecisao12 = ""
        Else
            mDtDecisao12 = mDset.Fields("dtDecisao12").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao13").Value) Then
            mDtDecisao13 = ""
        Else
            mDtDecisao13 = mDset.Fields("dtDecisao13").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao14").Value) Then
            mDtDecisao14 = ""
        Else
            mDtDecisao14 = mDset.Fields("dtDecisao14").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao15").Value) Then
            mDtDecisao15 = ""
        Else
            mDtDecisao15 = mDset.Fields("dtDecisao15").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao16").Value) Then
            mDtDecisao16 = ""
        Else
            mDtDecisao16 = mDset.Fields("dtDecisao16").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao17").Value) Then
            mDtDecisao17 = ""
        Else
            mDtDecisao17 = mDset.Fields("dtDecisao17").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao18").Value) Then
            mDtDecisao18 = ""
        Else
            mDtDecisao18 = mDset.Fields("dtDecisao18").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao19").Value) Then
            mDtDecisao19 = ""
        Else
            mDtDecisao19 = mDset.Fields("dtDecisao19").Value
        End If
        If IsDBNull(mDset.Fields("dtDecisao20").Value) Then
            mDtDecisao20 = ""
        Else
            mDtDecisao20 = mDset.Fields("dtDecisao20").Value
        End If
        ' From here to the end every numbered column defaults to 0 on null, matching the
        ' unnumbered indDeposito.
        If IsDBNull(mDset.Fields("indDeposito1").Value) Then
            mIndDeposito1 = 0
        Else
            mIndDeposito1 = mDset.Fields("indDeposito1").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito2").Value) Then
            mIndDeposito2 = 0
        Else
            mIndDeposito2 = mDset.Fields("indDeposito2").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito3").Value) Then
            mIndDeposito3 = 0
        Else
            mIndDeposito3 = mDset.Fields("indDeposito3").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito4").Value) Then
            mIndDeposito4 = 0
        Else
            mIndDeposito4 = mDset.Fields("indDeposito4").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito5").Value) Then
            mIndDeposito5 = 0
        Else
            mIndDeposito5 = mDset.Fields("indDeposito5").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito6").Value) Then
            mIndDeposito6 = 0
        Else
            mIndDeposito6 = mDset.Fields("indDeposito6").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito7").Value) Then
            mIndDeposito7 = 0
        Else
            mIndDeposito7 = mDset.Fields("indDeposito7").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito8").Value) Then
            mIndDeposito8 = 0
        Else
            mIndDeposito8 = mDset.Fields("indDeposito8").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito9").Value) Then
            mIndDeposito9 = 0
        Else
            mIndDeposito9 = mDset.Fields("indDeposito9").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito10").Value) Then
            mIndDeposito10 = 0
        Else
            mIndDeposito10 = mDset.Fields("indDeposito10").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito11").Value) Then
            mIndDeposito11 = 0
        Else
            mIndDeposito11 = mDset.Fields("indDeposito11").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito12").Value) Then
            mIndDeposito12 = 0
        Else
            mIndDeposito12 = mDset.Fields("indDeposito12").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito13").Value) Then
            mIndDeposito13 = 0
        Else
            mIndDeposito13 = mDset.Fields("indDeposito13").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito14").Value) Then
            mIndDeposito14 = 0
        Else
            mIndDeposito14 = mDset.Fields("indDeposito14").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito15").Value) Then
            mIndDeposito15 = 0
        Else
            mIndDeposito15 = mDset.Fields("indDeposito15").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito16").Value) Then
            mIndDeposito16 = 0
        Else
            mIndDeposito16 = mDset.Fields("indDeposito16").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito17").Value) Then
            mIndDeposito17 = 0
        Else
            mIndDeposito17 = mDset.Fields("indDeposito17").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito18").Value) Then
            mIndDeposito18 = 0
        Else
            mIndDeposito18 = mDset.Fields("indDeposito18").Value
        End If
        If IsDBNull(mDset.Fields("indDeposito19").Value) Then
            mIndDeposito19 = 0
        Else
            mIndDeposito19 = mDset.Fields("indDeposito19").Value
        End If
        ' This is the last column read, so reaching the next statement means every lookup and
        ' conversion above succeeded.
        If IsDBNull(mDset.Fields("indDeposito20").Value) Then
            mIndDeposito20 = 0
        Else
            mIndDeposito20 = mDset.Fields("indDeposito20").Value
        End If

        ' Success is set only after all columns are copied, so a caller that sees 0 knows the
        ' members describe one complete row. A caller that sees 1 or 2 knows they may not.
        mRetorno = 0

        ' Without this exit a successful call would fall through into Trata_Erro, run the error
        ' report and overwrite the 0 with 2.
        Exit Sub

' Execution reaches this label only through On Error. Err still holds the number and description
' of the statement that failed.
Trata_Erro:

        ' The error number and description from Err are passed on together with the method label,
        ' so the report names where the failure happened. The two numeric arguments are passed as
        ' fixed values. An error raised inside this handler is not caught by it and goes to the
        ' caller.
        CR77Lib.oErr.CR_ExibeErros(Err.Number,
                                   Err.Description,
                                   16, "Método: MoveDados", 0)

        ' mRetorno is set after the report. If the report itself raises an error, this line is
        ' skipped and mRetorno keeps whatever value it held before the call.
        mRetorno = 2

        ' Leaving the procedure with Exit Sub also clears Err. The caller learns of the failure
        ' only through mRetorno and cannot read the original error number or description from Err.
        Exit Sub

    End Sub

End Class
