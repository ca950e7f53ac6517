' Handles the form's alteration options and competence fields. Clicking option 0 to 3 sets
' mTipoAlteracao to Index plus one, calls sCarregaLista, passes a fixed string to
' CRTBAR1.CR_SetBarra and sets iExclGeracao. After that, each txeCompet change calls sCarregaLista
' again. The filter competence is checked only once it holds six characters.
Partial Friend Class f77EsoS2410BeneficiosPrevid
  Inherits VBLibrary.VB6Form


  ''' <summary>
  ''' Any Index outside 0 to 3 changes nothing, so mTipoAlteracao keeps its previous value.
  ''' </summary>
  Private Sub opAlter_Click(ByRef Index As Short)
    Select Case Index

      Case 0
        mTipoAlteracao = 1
        sCarregaLista()
        Me.CRTBAR1.CR_SetBarra("2212200")
        iExclGeracao = True

      Case 1
        mTipoAlteracao = 2
        sCarregaLista()
        Me.CRTBAR1.CR_SetBarra("2212200")
        iExclGeracao = True

      Case 2
        mTipoAlteracao = 3
        sCarregaLista()
        Me.CRTBAR1.CR_SetBarra("2212200")
        iExclGeracao = True

      Case 3
        mTipoAlteracao = 4
        sCarregaLista()
        Me.CRTBAR1.CR_SetBarra("2212200")
        iExclGeracao = True

    End Select
  End Sub

  Private Sub txeCompet_Change() Handles txeCompet.Change
    ' Every alteration type reloads its list when the competence changes.
    Select Case mTipoAlteracao

      ' While mTipoAlteracao is outside 1 to 4, a competence change does not call sCarregaLista.
      Case 1
        sCarregaLista()

      Case 2
        sCarregaLista()

      Case 3
        sCarregaLista()

      Case 4
        sCarregaLista()

    End Select
  End Sub

  Private Sub txeCompetFiltro_Change() Handles txeCompetFiltro.Change
    Dim cCompet As String = ""


    'Verificamos se a Competência é válida
    If Len(oModObj.GetTextBoxValue(txeCompetFiltro)) = 6 Then
      cCompet = Left(oModObj.GetTextBoxValue(txeCompetFiltro), 4) & Right(oModObj.GetTextBoxValue(txeCompetFiltro), 2)
      ' Any non-zero result counts as invalid. It shows message 535 and returns focus to the
      ' field, and the typed text is left in place.
      If oLib.CR_fValidaCompetencia(cCompet) <> 0 Then
        X = oErr.CR_Msg(535, 16, "Crítica")
        txeCompetFiltro.SetFocus()
      End If
    End If

  End Sub

End Class
