' Reacts to edits in the form's fields by calling CRTBAR1.CR_SetBarra with the same code,
' "2221101", from every handler, but only while lfLoading is False. The contract-type list also
' controls whether the end-date field can be used. The handlers share only lfLoading and CRTBAR1,
' and none relies on another running first.
Partial Class f77ESORegPrelimS2190
	Inherits VBLibrary.VB6Form
	
	Private Sub opESNatAtividade_Click(ByRef Index As Short)
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
	End Sub
	Private Sub txCatTrab_Change() Handles txCatTrab.Change
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
	End Sub
	Private Sub txMatrESocial_Change() Handles txMatrESocial.Change
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
	End Sub
	Private Sub opESNatAtividade_001_Click() Handles opESNatAtividade_001.Click
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
	End Sub
	Private Sub txDtTermino_Change() Handles txDtTermino.Change
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
	End Sub
	Private Sub cbTpContrato_click() Handles cbTpContrato.Click
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
            'Indeterminado
            If cbTpContrato.ItemData(cbTpContrato.ListIndex) = 1 Then
                txDtTermino.Text = ""
                CType(txDtTermino, System.Windows.Forms.Control).Enabled = False
            Else
                ' Any other type re-enables the field but does not restore its text, so a date
                ' cleared earlier must be typed again.
                CType(txDtTermino, System.Windows.Forms.Control).Enabled = True
            End If
        End If
	End Sub
	Private Sub txCodCargo_Change() Handles txCodCargo.Change
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
	End Sub
	Private Sub txCBO_Change() Handles txCBO.Change
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
	End Sub
	Private Sub cbUnidPagto_Click() Handles cbUnidPagto.Click
        If Not lfLoading Then
            CRTBAR1.CR_SetBarra("2221101")
        End If
	End Sub
End Class
