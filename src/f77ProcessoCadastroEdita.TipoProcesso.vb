Imports VB = Microsoft.VisualBasic
Imports CRCadPes80.CLS.CCRCadPes
Imports CRCadPes80.CLS.CCRCadPes.CCRCadPesci
Imports ADODB
Imports CRSelMat80.CRSelMat
Imports CRRelMgr80.CRRelMgr
Imports CRCadPes80.CLS.CCRCadPes.CCRCadPespf
Imports CRCalUnv80.CRCalUnv
Imports System.Data.SqlClient

Partial Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form


#Region "'Declarações'"


#End Region

#Region "'Inicializações e Finalizações'"


#End Region

#Region "'Métodos Herdados'"



#End Region

#Region "'Procedures e Functions'"


    ''' <summary>
    ''' Handles a click on the process-type option array. It marks the record as changed when
    ''' allowed, empties the seventeen suspension-indicator lists and refills them with the codes of
    ''' the selected type. It also sets the maximum length of the process number. It runs again on
    ''' every click, so every list is rebuilt from scratch each time.
    ''' </summary>
    Private Sub opTpProcesso_Click(ByRef Index As Short)

        ' The record is marked as changed only when lfModoEdicao is not 1 and lfLoading is 0.
        ' While lfLoading is nonzero, the lists are still refilled but the mode and the toolbar
        ' are left alone. When lfModoEdicao is 1, it is kept as 1 and not overwritten by 2.
        If lfModoEdicao <> 1 AndAlso lfLoading = 0 Then
            ' Mode 2 goes together with enabling Save and Restore below, so the user can save or
            ' undo the type change.
            lfModoEdicao = 2
            ' Save is enabled only on this path, so a click during loading does not offer Save.
            Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.TBBotaoGravar, CRToolBar80.crEnumTBBotaoStatus.TBBotaoHabilitado)
            ' Restore is enabled together with Save, so the pending change can also be discarded.
            Me.CRTBAR1.CR_SetBotao(CRToolBar80.crEnumTBBotoes.TBBotaoRestaurar, CRToolBar80.crEnumTBBotaoStatus.TBBotaoHabilitado)
        End If

        ' Every list must be emptied before the branch below refills it, because AddItem only
        ' appends. Without this, switching type would stack the new codes under the old ones, and
        ' clicking the same type twice would list each code twice. Clearing also drops whatever
        ' indicator was selected, so changing the type loses the current choice in all seventeen
        ' lists.
        Me.cbIndDecisao.Clear()
        ' Lists 1 to 16 are also cleared again inside the administrative branch, but the judicial
        ' and FAP branches have no Clear of their own. For those two types these sixteen calls are
        ' the only thing that empties the lists before new entries are appended.
        Me.cbIndDecisao1.Clear()
        Me.cbIndDecisao2.Clear()
        Me.cbIndDecisao3.Clear()
        Me.cbIndDecisao4.Clear()
        Me.cbIndDecisao5.Clear()
        Me.cbIndDecisao6.Clear()
        Me.cbIndDecisao7.Clear()
        Me.cbIndDecisao8.Clear()
        Me.cbIndDecisao9.Clear()
        Me.cbIndDecisao10.Clear()
        Me.cbIndDecisao11.Clear()
        Me.cbIndDecisao12.Clear()
        Me.cbIndDecisao13.Clear()
        Me.cbIndDecisao14.Clear()
        Me.cbIndDecisao15.Clear()
        ' After this line ListCount is 0 in all seventeen lists. The branch below brings each list
        ' back to 3, 12 or 1 entries, depending on whether option 0, 1 or 3 is the first one found
        ' set.
        Me.cbIndDecisao16.Clear()

        ' The option values are tested in the order 0, 1, 3, and the first one set wins. Index is
        ' never read, so the handler works from the current state of the options and not from the
        ' option that was clicked. Each type also sets its own MaxLength on txNrProcesso: 21 for
        ' administrative, 20 for judicial and 16 for option 3. If none of these three options is
        ' set, every list stays empty and MaxLength keeps its previous value.
        If Me.opTpProcesso(0).Value = True Then
            'Processo Administrativo
            Me.txNrProcesso.MaxLength = 21
            ' Option 0 gets three codes in this order: 3, 14 and 92. Positions 0, 1 and 2 of each
            ' list hold them in that order, so a ListIndex of 2 means code 92.
            Me.cbIndDecisao.AddItem("03 - Depósito Administrativo do Montante Integral")
            ' ItemData must follow its AddItem directly, because NewIndex holds the position of
            ' the most recently added item. If another AddItem ran in between, the code would be
            ' stored on the wrong entry. The text prefix is only what the user sees, while
            ' ItemData carries the numeric code, for example 3 for the first entry here.
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 3
            ' Code 14 lands at position 1 here but at position 0 under option 3. When the type
            ' changes, a chosen code has to be found again by its ItemData value, not by its
            ' ListIndex.
            Me.cbIndDecisao.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 14
            ' Code 92 sits at position 2 under option 0 and at position 11 under option 1. The
            ' same code moves when the type changes, yet searching ItemData for 92 finds it in
            ' both.
            Me.cbIndDecisao.AddItem("92 - Sem suspensão da exigibilidade")
            ' Form_Load fills every list with these same three codes in the same order, so with
            ' option 0 the lists end up matching what the load produced. This branch differs from
            ' the load in that it also sets MaxLength to 21.
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 92

            ' The same three entries are added to every list from cbIndDecisao to cbIndDecisao16,
            ' in the same order. Adding a code here means adding it to all seventeen lists, or the
            ' lists will offer different choices.
            Me.cbIndDecisao1.Clear()
            ' The top of the method already emptied this list, so ListCount is 0 both before and
            ' after this second Clear. cbIndDecisao above has no such second Clear and depends
            ' only on the one at the top.
            Me.cbIndDecisao1.AddItem("03 - Depósito Administrativo do Montante Integral")
            ' The first AddItem into an empty list has NewIndex 0, so this stores 3 at position 0.
            ' The next two pairs put 14 at position 1 and 92 at position 2.
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 3
            Me.cbIndDecisao1.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 14
            Me.cbIndDecisao1.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 92

            ' Take option 0 clicked while it is already the selected type. cbIndDecisao2 goes from
            ' 3 entries to 0 at the top of the method, stays at 0 after this Clear, and returns to
            ' 3, whatever the number of times the handler runs.
            Me.cbIndDecisao2.Clear()
            Me.cbIndDecisao2.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 3
            Me.cbIndDecisao2.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 14
            Me.cbIndDecisao2.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 92

            ' Code 3 appears only in this branch; neither the judicial nor the FAP list offers it.
            ' After a type click, position 0 of an administrative list is therefore the only place
            ' a user can pick 3.
            Me.cbIndDecisao3.Clear()
            Me.cbIndDecisao3.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 3
            Me.cbIndDecisao3.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 14
            Me.cbIndDecisao3.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 92

            Me.cbIndDecisao4.Clear()
            Me.cbIndDecisao4.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 3
            Me.cbIndDecisao4.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 14
            Me.cbIndDecisao4.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 92

            Me.cbIndDecisao5.Clear()
            Me.cbIndDecisao5.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 3
            Me.cbIndDecisao5.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 14
            Me.cbIndDecisao5.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 92

            ' With option 0 each list holds three entries, so once the user picks one in
            ' cbIndDecisao6, its ListIndex can only be 0, 1 or 2, reading back 3, 14 or 92 in that
            ' order.
            Me.cbIndDecisao6.Clear()
            Me.cbIndDecisao6.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 3
            Me.cbIndDecisao6.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 14
            Me.cbIndDecisao6.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 92

            Me.cbIndDecisao7.Clear()
            Me.cbIndDecisao7.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 3
            Me.cbIndDecisao7.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 14
            Me.cbIndDecisao7.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 92

            Me.cbIndDecisao8.Clear()
            Me.cbIndDecisao8.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 3
            Me.cbIndDecisao8.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 14
            Me.cbIndDecisao8.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 92

            Me.cbIndDecisao9.Clear()
            Me.cbIndDecisao9.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 3
            Me.cbIndDecisao9.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 14
            Me.cbIndDecisao9.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 92

            ' The pattern per list in this branch is one Clear, three AddItem and three ItemData
            ' calls. Across cbIndDecisao1 to cbIndDecisao16 that comes to 16 Clear calls and 96
            ' fill calls.
            Me.cbIndDecisao10.Clear()
            Me.cbIndDecisao10.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 3
            Me.cbIndDecisao10.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 14
            Me.cbIndDecisao10.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 92

            Me.cbIndDecisao11.Clear()
            Me.cbIndDecisao11.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 3
            Me.cbIndDecisao11.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 14
            Me.cbIndDecisao11.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 92

            Me.cbIndDecisao12.Clear()
            Me.cbIndDecisao12.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 3
            Me.cbIndDecisao12.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 14
            Me.cbIndDecisao12.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 92

            Me.cbIndDecisao13.Clear()
            Me.cbIndDecisao13.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 3
            Me.cbIndDecisao13.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 14
            Me.cbIndDecisao13.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 92

            Me.cbIndDecisao14.Clear()
            Me.cbIndDecisao14.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 3
            Me.cbIndDecisao14.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 14
            Me.cbIndDecisao14.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 92

            Me.cbIndDecisao15.Clear()
            Me.cbIndDecisao15.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 3
            Me.cbIndDecisao15.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 14
            Me.cbIndDecisao15.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 92

            Me.cbIndDecisao16.Clear()
            Me.cbIndDecisao16.AddItem("03 - Depósito Administrativo do Montante Integral")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 3
            Me.cbIndDecisao16.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 14
            Me.cbIndDecisao16.AddItem("92 - Sem suspensão da exigibilidade")
            ' When this line finishes, all seventeen lists carry the administrative codes and
            ' MaxLength is 21. The method then returns without selecting an entry in any list.
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 92

        ElseIf Me.opTpProcesso(1).Value = True Then
            'Processo Judicial
            Me.txNrProcesso.MaxLength = 20
            ' Option 1 gets twelve entries, at positions 0 to 11. Code 92 sits last at position
            ' 11, and code 1 sits first at position 0. Code 92 is offered by both option 0 and
            ' option 1. Code 14 is offered by option 0 and option 3.
            Me.cbIndDecisao.AddItem("01 - Liminar em Mandado de Segurança")
            ' The text prefix "01" carries a leading zero, while ItemData stores the plain integer
            ' 1. Code that checks the chosen indicator should compare against 1, not against the
            ' string "01".
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 1
            Me.cbIndDecisao.AddItem("02 - Depósito Judicial do Montante Integral")
            ' Code 2 goes to position 1, and from here positions and codes drift apart. Code 3,
            ' offered under option 0, is absent, so the next entry, code 4, sits at position 2.
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 2
            Me.cbIndDecisao.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 4
            Me.cbIndDecisao.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 5
            ' Codes 6 and 7 are not offered either, so code 8 lands at position 4. Reading
            ' ListIndex plus one as the code would give 5 here instead of 8, which is why ItemData
            ' is stored.
            Me.cbIndDecisao.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 8
            Me.cbIndDecisao.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 9
            Me.cbIndDecisao.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 10
            ' Codes 10, 11 and 12 sit at positions 6, 7 and 8. Their text prefixes match the
            ' ItemData digit for digit, unlike "01" to "09", which carry a leading zero.
            Me.cbIndDecisao.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 11
            Me.cbIndDecisao.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 12
            ' Code 13 is at position 9, the end of the consecutive run 8 to 13 that fills
            ' positions 4 to 9. Within that run the code is the position plus four.
            Me.cbIndDecisao.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 13
            ' The jump from 13 to 90 puts code 90 at position 10. No code between 14 and 89 is
            ' added to this list.
            Me.cbIndDecisao.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 90
            Me.cbIndDecisao.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 92


            ' This branch has no Clear of its own and relies on the Clear calls at the start of
            ' the method. Those calls must stay ahead of the If, or this list would keep the
            ' entries from the previous type.
            Me.cbIndDecisao1.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 1
            ' cbIndDecisao1 starts empty, so its twelve AddItem calls give NewIndex 0 through 11
            ' in turn. Each ItemData line writes to the slot just created.
            Me.cbIndDecisao1.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 2
            Me.cbIndDecisao1.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 4
            Me.cbIndDecisao1.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 5
            Me.cbIndDecisao1.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 8
            Me.cbIndDecisao1.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 9
            Me.cbIndDecisao1.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 10
            Me.cbIndDecisao1.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 11
            Me.cbIndDecisao1.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 12
            Me.cbIndDecisao1.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 13
            Me.cbIndDecisao1.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 90
            Me.cbIndDecisao1.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 92

            ' Each list gets the same twelve entries in the same order, so any position means the
            ' same code in every list. Any change to this sequence has to be repeated in all
            ' seventeen lists to keep that true.
            Me.cbIndDecisao2.AddItem("01 - Liminar em Mandado de Segurança")
            ' From cbIndDecisao2 on, each judicial block copies the one above with only the list
            ' name changed. Editing one label in one list would leave that list showing a
            ' different text for the same ItemData than its neighbours.
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 1
            Me.cbIndDecisao2.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 2
            Me.cbIndDecisao2.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 4
            Me.cbIndDecisao2.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 5
            Me.cbIndDecisao2.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 8
            Me.cbIndDecisao2.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 9
            Me.cbIndDecisao2.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 10
            Me.cbIndDecisao2.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 11
            Me.cbIndDecisao2.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 12
            Me.cbIndDecisao2.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 13
            Me.cbIndDecisao2.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 90
            Me.cbIndDecisao2.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 92

            ' In cbIndDecisao3, ListIndex 5 reads back 9 and ListIndex 6 reads back 10. These are
            ' two cases of the plus-four offset that holds from position 4, code 8, to position 9,
            ' code 13.
            Me.cbIndDecisao3.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 1
            Me.cbIndDecisao3.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 2
            Me.cbIndDecisao3.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 4
            Me.cbIndDecisao3.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 5
            Me.cbIndDecisao3.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 8
            Me.cbIndDecisao3.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 9
            Me.cbIndDecisao3.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 10
            Me.cbIndDecisao3.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 11
            Me.cbIndDecisao3.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 12
            Me.cbIndDecisao3.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 13
            Me.cbIndDecisao3.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 90
            Me.cbIndDecisao3.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 92

            ' Of the three administrative codes only 92 reappears in this judicial list. A choice
            ' of 3 or 14 made under option 0 has no entry here to be matched by ItemData.
            Me.cbIndDecisao4.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 1
            Me.cbIndDecisao4.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 2
            Me.cbIndDecisao4.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 4
            Me.cbIndDecisao4.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 5
            Me.cbIndDecisao4.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 8
            Me.cbIndDecisao4.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 9
            Me.cbIndDecisao4.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 10
            Me.cbIndDecisao4.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 11
            Me.cbIndDecisao4.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 12
            Me.cbIndDecisao4.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 13
            Me.cbIndDecisao4.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 90
            Me.cbIndDecisao4.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 92

            ' cbIndDecisao5 ends with ItemData 90 at position 10 and 92 at position 11. These two
            ' are the only positions in a judicial list whose code lies outside the range 1 to 13.
            Me.cbIndDecisao5.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 1
            Me.cbIndDecisao5.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 2
            Me.cbIndDecisao5.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 4
            Me.cbIndDecisao5.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 5
            Me.cbIndDecisao5.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 8
            Me.cbIndDecisao5.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 9
            Me.cbIndDecisao5.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 10
            Me.cbIndDecisao5.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 11
            Me.cbIndDecisao5.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 12
            Me.cbIndDecisao5.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 13
            Me.cbIndDecisao5.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 90
            Me.cbIndDecisao5.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 92

            ' Each list is filled only through its own control, and no call here reads another
            ' list. Moving a block for one list ahead of or behind another does not change what
            ' any list ends up holding.
            Me.cbIndDecisao6.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 1
            Me.cbIndDecisao6.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 2
            Me.cbIndDecisao6.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 4
            Me.cbIndDecisao6.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 5
            Me.cbIndDecisao6.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 8
            Me.cbIndDecisao6.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 9
            Me.cbIndDecisao6.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 10
            Me.cbIndDecisao6.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 11
            Me.cbIndDecisao6.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 12
            Me.cbIndDecisao6.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 13
            Me.cbIndDecisao6.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 90
            Me.cbIndDecisao6.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 92

            ' Take position 2 in cbIndDecisao7. It holds code 4 under the judicial type, 92 under
            ' option 0, and under option 3 there is no position 2, since that list has a single
            ' entry.
            Me.cbIndDecisao7.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 1
            Me.cbIndDecisao7.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 2
            Me.cbIndDecisao7.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 4
            Me.cbIndDecisao7.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 5
            Me.cbIndDecisao7.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 8
            Me.cbIndDecisao7.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 9
            Me.cbIndDecisao7.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 10
            Me.cbIndDecisao7.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 11
            Me.cbIndDecisao7.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 12
            Me.cbIndDecisao7.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 13
            Me.cbIndDecisao7.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 90
            Me.cbIndDecisao7.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 92

            ' Moving from FAP to the judicial type, cbIndDecisao8 goes from 1 entry to 0 at the
            ' top of the method and then to 12 here. The FAP code 14 is not among the twelve.
            Me.cbIndDecisao8.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 1
            Me.cbIndDecisao8.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 2
            Me.cbIndDecisao8.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 4
            Me.cbIndDecisao8.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 5
            Me.cbIndDecisao8.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 8
            Me.cbIndDecisao8.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 9
            Me.cbIndDecisao8.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 10
            Me.cbIndDecisao8.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 11
            Me.cbIndDecisao8.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 12
            Me.cbIndDecisao8.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 13
            Me.cbIndDecisao8.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 90
            Me.cbIndDecisao8.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 92

            ' In cbIndDecisao9, position 7 holds 11 and position 8 holds 12, an offset of four.
            ' The offset is one at position 0, code 1, and 80 at position 10, code 90.
            Me.cbIndDecisao9.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 1
            Me.cbIndDecisao9.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 2
            Me.cbIndDecisao9.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 4
            Me.cbIndDecisao9.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 5
            Me.cbIndDecisao9.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 8
            Me.cbIndDecisao9.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 9
            Me.cbIndDecisao9.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 10
            Me.cbIndDecisao9.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 11
            Me.cbIndDecisao9.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 12
            Me.cbIndDecisao9.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 13
            Me.cbIndDecisao9.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 90
            Me.cbIndDecisao9.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 92


            ' If the user picks the ninth entry of cbIndDecisao10, at position 8, ItemData gives
            ' 12, not 9. The value read back depends on this exact order of AddItem calls.
            Me.cbIndDecisao10.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 1
            Me.cbIndDecisao10.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 2
            Me.cbIndDecisao10.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 4
            Me.cbIndDecisao10.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 5
            Me.cbIndDecisao10.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 8
            Me.cbIndDecisao10.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 9
            Me.cbIndDecisao10.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 10
            Me.cbIndDecisao10.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 11
            Me.cbIndDecisao10.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 12
            Me.cbIndDecisao10.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 13
            Me.cbIndDecisao10.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 90
            Me.cbIndDecisao10.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 92

            ' Twelve entries in each of seventeen lists means this branch adds 204 items and sets
            ' 204 ItemData values on each judicial click. The administrative branch adds 51 items
            ' and the FAP branch 17.
            Me.cbIndDecisao11.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 1
            Me.cbIndDecisao11.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 2
            Me.cbIndDecisao11.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 4
            Me.cbIndDecisao11.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 5
            Me.cbIndDecisao11.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 8
            Me.cbIndDecisao11.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 9
            Me.cbIndDecisao11.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 10
            Me.cbIndDecisao11.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 11
            Me.cbIndDecisao11.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 12
            Me.cbIndDecisao11.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 13
            Me.cbIndDecisao11.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 90
            Me.cbIndDecisao11.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 92

            ' Entry text and ItemData are written separately. Rewording the description after "12
            ' - " leaves the stored code at 12; only the ItemData line decides the value read
            ' back.
            Me.cbIndDecisao12.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 1
            Me.cbIndDecisao12.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 2
            Me.cbIndDecisao12.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 4
            Me.cbIndDecisao12.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 5
            Me.cbIndDecisao12.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 8
            Me.cbIndDecisao12.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 9
            Me.cbIndDecisao12.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 10
            Me.cbIndDecisao12.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 11
            Me.cbIndDecisao12.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 12
            Me.cbIndDecisao12.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 13
            Me.cbIndDecisao12.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 90
            Me.cbIndDecisao12.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 92

            ' cbIndDecisao13 receives the same closing pair as the other lists in this branch, 90
            ' then 92. The last entry of any judicial list therefore reads back 92.
            Me.cbIndDecisao13.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 1
            Me.cbIndDecisao13.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 2
            Me.cbIndDecisao13.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 4
            Me.cbIndDecisao13.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 5
            Me.cbIndDecisao13.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 8
            Me.cbIndDecisao13.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 9
            Me.cbIndDecisao13.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 10
            Me.cbIndDecisao13.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 11
            Me.cbIndDecisao13.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 12
            Me.cbIndDecisao13.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 13
            Me.cbIndDecisao13.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 90
            Me.cbIndDecisao13.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 92

            ' This method sets no ListIndex on any list. Once cbIndDecisao14 is refilled, picking
            ' an entry is left to the user or to code outside this method.
            Me.cbIndDecisao14.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 1
            Me.cbIndDecisao14.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 2
            Me.cbIndDecisao14.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 4
            Me.cbIndDecisao14.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 5
            Me.cbIndDecisao14.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 8
            Me.cbIndDecisao14.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 9
            Me.cbIndDecisao14.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 10
            Me.cbIndDecisao14.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 11
            Me.cbIndDecisao14.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 12
            Me.cbIndDecisao14.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 13
            Me.cbIndDecisao14.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 90
            Me.cbIndDecisao14.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 92

            ' The codes here run in ascending order: 1, 2, 4, 5, 8 to 13, 90, 92. Nothing in this
            ' method sorts them; the positions come only from the order of these AddItem calls.
            Me.cbIndDecisao15.AddItem("01 - Liminar em Mandado de Segurança")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 1
            Me.cbIndDecisao15.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 2
            Me.cbIndDecisao15.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 4
            Me.cbIndDecisao15.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 5
            Me.cbIndDecisao15.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 8
            Me.cbIndDecisao15.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 9
            Me.cbIndDecisao15.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 10
            Me.cbIndDecisao15.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 11
            Me.cbIndDecisao15.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 12
            Me.cbIndDecisao15.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 13
            Me.cbIndDecisao15.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 90
            Me.cbIndDecisao15.AddItem("92 - Sem suspensão da exigibilidade")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 92

            ' This is the last of the seventeen lists. A list added to the form also needs a Clear
            ' at the start of the method and entries in each branch.
            Me.cbIndDecisao16.AddItem("01 - Liminar em Mandado de Segurança")
            ' Position 0 of cbIndDecisao16 now holds code 1. If a code were inserted before it,
            ' every later position in this list, and in the sixteen others to stay aligned, would
            ' shift up by one.
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 1
            Me.cbIndDecisao16.AddItem("02 - Depósito Judicial do Montante Integral")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 2
            Me.cbIndDecisao16.AddItem("04 - Antecipação de Tutela")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 4
            Me.cbIndDecisao16.AddItem("05 - Liminar em Medida Cautelar")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 5
            Me.cbIndDecisao16.AddItem("08 - Sentença em Mandado de Segurança Favorável ao Contribuinte")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 8
            Me.cbIndDecisao16.AddItem("09 - Sentença em Ação Ordinária Favorável ao Contribuinte e Confirmada pelo TRF")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 9
            Me.cbIndDecisao16.AddItem("10 - Acórdão do TRF Favorável ao Contribuinte")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 10
            Me.cbIndDecisao16.AddItem("11 - Acórdão do STJ em Recurso Especial Favorável ao Contribuinte")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 11
            Me.cbIndDecisao16.AddItem("12 - Acórdão do STF em Recurso Extraordinário Favorável ao Contribuinte")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 12
            Me.cbIndDecisao16.AddItem("13 - Sentença 1ª instância não transitada em julgado com efeito suspensivo")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 13
            Me.cbIndDecisao16.AddItem("90 - Decisão Definitiva a favor do contribuinte")
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 90
            Me.cbIndDecisao16.AddItem("92 - Sem suspensão da exigibilidade")
            ' This pair stores the last judicial code and ends the judicial branch. Because an
            ' ElseIf chain stops at its first true test, the FAP test below is not evaluated once
            ' option 1 has matched.
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 92


        ElseIf Me.opTpProcesso(3).Value = True Then
            'Processo Fap
            Me.txNrProcesso.MaxLength = 16
            '14 - Contestação Administrativa FAP

            Me.cbIndDecisao.AddItem("14 - Contestação Administrativa FAP")
            ' Option 3 offers a single code, 14, in each list. Each list ends up with exactly one
            ' entry, at position 0.
            Me.cbIndDecisao.ItemData(Me.cbIndDecisao.NewIndex) = 14
            ' Every list from cbIndDecisao1 to cbIndDecisao16 gets the same single entry with
            ' ItemData 14, so the lists stay aligned with cbIndDecisao.
            Me.cbIndDecisao1.AddItem("14 - Contestação Administrativa FAP")
            ' Each FAP click leaves one entry per list however many times it runs. cbIndDecisao1
            ' has 1 entry before the click, 0 after the Clear at the top and 1 after this AddItem.
            Me.cbIndDecisao1.ItemData(Me.cbIndDecisao1.NewIndex) = 14
            Me.cbIndDecisao2.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao2.ItemData(Me.cbIndDecisao2.NewIndex) = 14
            Me.cbIndDecisao3.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao3.ItemData(Me.cbIndDecisao3.NewIndex) = 14
            Me.cbIndDecisao4.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao4.ItemData(Me.cbIndDecisao4.NewIndex) = 14
            Me.cbIndDecisao5.AddItem("14 - Contestação Administrativa FAP")
            ' Picking the only entry of cbIndDecisao5 under option 3 reads back 14. Position 0
            ' means 14 here, 3 under option 0 and 1 under option 1.
            Me.cbIndDecisao5.ItemData(Me.cbIndDecisao5.NewIndex) = 14
            Me.cbIndDecisao6.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao6.ItemData(Me.cbIndDecisao6.NewIndex) = 14
            Me.cbIndDecisao7.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao7.ItemData(Me.cbIndDecisao7.NewIndex) = 14
            Me.cbIndDecisao8.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao8.ItemData(Me.cbIndDecisao8.NewIndex) = 14
            Me.cbIndDecisao9.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao9.ItemData(Me.cbIndDecisao9.NewIndex) = 14
            ' The FAP branch calls neither Clear nor a selection on any list. For cbIndDecisao10
            ' to cbIndDecisao16, as for the rest, the emptying comes only from the calls at the
            ' top of the method.
            Me.cbIndDecisao10.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao10.ItemData(Me.cbIndDecisao10.NewIndex) = 14
            Me.cbIndDecisao11.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao11.ItemData(Me.cbIndDecisao11.NewIndex) = 14
            Me.cbIndDecisao12.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao12.ItemData(Me.cbIndDecisao12.NewIndex) = 14
            Me.cbIndDecisao13.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao13.ItemData(Me.cbIndDecisao13.NewIndex) = 14
            Me.cbIndDecisao14.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao14.ItemData(Me.cbIndDecisao14.NewIndex) = 14
            Me.cbIndDecisao15.AddItem("14 - Contestação Administrativa FAP")
            Me.cbIndDecisao15.ItemData(Me.cbIndDecisao15.NewIndex) = 14
            Me.cbIndDecisao16.AddItem("14 - Contestação Administrativa FAP")
            ' After this pair the method returns. MaxLength is 16, every list offers only code 14,
            ' and no entry is selected by this method.
            Me.cbIndDecisao16.ItemData(Me.cbIndDecisao16.NewIndex) = 14

        End If

    End Sub

#End Region

End Class
