' Stand-in for CRErro80, the maker's message and error library (oErr): each message number has its
' text in a small table here, and every box goes through VBLibrary's MsgBox6.
Imports VBLibrary

Namespace CRErro80

    Public Class CRErros
        ''' <summary>The texts of the message numbers the program uses.</summary>
        Private Shared ReadOnly Mensagens As New Dictionary(Of Integer, String) From {
            {1, "Os dados foram alterados. Deseja salvá-los?"},
            {12, "Confirma a exclusão?"},
            {22, "Informe as duas datas do período."},
            {24, "UF não cadastrada."},
            {30, "Máscara de edição de CNPJ não cadastrada."},
            {32, "Máscara de edição de CPF não cadastrada."},
            {34, "Máscara de edição do código de município não cadastrada."},
            {238, "A data final não pode ser anterior à data inicial."},
            {275, "CPF inválido."},
            {535, "Competência inválida."}}

        ''' <summary>The texts of the error codes the code shows with no description of its own.</summary>
        Private Shared ReadOnly Erros As New Dictionary(Of Integer, String) From {
            {15, "Registro já cadastrado."},
            {45, "Registro não cadastrado."},
            {1002, "Conexão com o banco de dados não informada."},
            {1019, "Erro na tradução do SQL."},
            {1020, "Tipo do banco de dados não informado."},
            {1024, "Chave não pesquisada antes da gravação."}}

        ''' <summary>Shows message n and returns the user's answer.</summary>
        Public Function CR_Msg(ByVal Numero As Integer, Optional ByVal Estilo As Integer = 0, Optional ByVal Titulo As String = "") As Integer
            Dim texto As String = Nothing
            If Not Mensagens.TryGetValue(Numero, texto) Then texto = "Mensagem " & Numero
            Return MsgBox6(texto, CType(Estilo, MsgBoxStyle), Titulo)
        End Function

        ''' <summary>Shows an error and returns the answer: Retry (4) or Ignore (5) when the style offers them.</summary>
        Public Function CR_ExibeErros(ByVal Codigo As Integer, ByVal Descricao As String, Optional ByVal Estilo As Integer = 16, Optional ByVal Titulo As String = "", Optional ByVal Tipo As Integer = 0) As Integer
            If Descricao = "" Then Erros.TryGetValue(Codigo, Descricao)
            Return MsgBox6("Erro " & Codigo & ": " & Descricao, CType(Estilo, MsgBoxStyle), Titulo)
        End Function

        ''' <summary>Shows a run-time error with Abort, Retry and Ignore.</summary>
        Public Function CR_TrataErros(ByVal Codigo As Integer, ByVal Descricao As String, Optional ByVal Estilo As Integer = 0, Optional ByVal Titulo As String = "") As Integer
            Return MsgBox6("Erro " & Codigo & ": " & Descricao, MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Critical, Titulo)
        End Function
    End Class

    ''' <summary>Error numbers and box styles by name.</summary>
    Public Module modErros
        Public Const crErrSQLTraduz As Integer = 1019
        Public Const crErrAviso As Integer = 48
    End Module

    Public Enum crTipoMsgOp
        crErro = 16
    End Enum

    Public Enum crEnumERRTipoMsgExib
        crerrTipoMsgCritica = 16
    End Enum

    ''' <summary>Who raised the error: the program's own (VB) code.</summary>
    Public Enum crEnumERRObjGerou
        crerrObjVB = 0
    End Enum

End Namespace
