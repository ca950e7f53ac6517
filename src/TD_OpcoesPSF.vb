Option Strict Off
Option Explicit On

''' <summary>The program's options (module 19) that PS_sCarregaOpcoes loads.</summary>
Friend Structure TD_OpcoesPSF
    ''' <summary>How the eSocial registration number is composed (module 19, option 0).</summary>
    Public IdComposicaoMatricula As Short
End Structure

''' <summary>Where a collaborator works: branch, lotação and cargo.</summary>
Friend Structure TD_InfLocColab
    Public NroFilial As Short
    Public CodLotacao As String
    Public CodCargo As String
End Structure
