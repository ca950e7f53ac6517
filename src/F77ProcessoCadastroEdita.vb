' Declares part of a designer-generated form class built on VB6Form, holding Short-typed state
' fields and public arrays that group its option buttons and command buttons.
#Region "Imports"
Imports VB = Microsoft.VisualBasic
Imports VBLibrary

Imports CRCalUnv80.CALUNV
Imports CRCustom80.c80
Imports HGeraXML_S1_0.clPLanoSaude
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
#End Region
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class f77ProcessoCadastroEdita
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' The three flags are Short rather than Boolean and share one declaration; each holds zero
    ''' until assigned.
    ''' </summary>
    Private lfModoEdicao, lfTbVz, lfLoading As Short
    Private iNroFilial As Short
    Private iFilialResp As Short
    Private iMunicipioCorreios As Short

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These arrays are Public, so code outside the class can reach them.
    ''' </summary>
    Public opTpProcesso As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
    Public cmdPList As VBLibrary.VB6ControlArray(Of VBLibrary.VB6CommandButton)
    Public opIndAutoria As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
    Public opIndDeposito As VBLibrary.VB6ControlArray(Of VBLibrary.VB6OptionButton)
End Class
