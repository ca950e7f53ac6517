' Stand-in for CRSelMat80, the maker's person selector: a list of the company's people from
' MATRICULA_EXTERNA; choosing one raises Resposta.
Imports CR77LibLogin
Imports VBLibrary

Namespace CRSelMat80

    Public Class CRMATR
        Inherits VB6UserControl

        Public Event Erro(ByVal CodErro As Integer, ByVal Descricao As String, ByVal Onde As String, ByVal Tipo As Short)
        Public Event Resposta(ByVal Status As Boolean)

        ''' <summary>The list the user picks from: "matrícula - name", one person each.</summary>
        Public ReadOnly cbPessoa As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
        Private ReadOnly mCodigos As New List(Of Integer)
        Private mPorCodigo As Boolean

        Public Sub New()
            Controls.Add(cbPessoa)
            Controls.Add(New Label With {.Text = "Matrícula / Nome", .Dock = DockStyle.Top, .AutoSize = True})
            AddHandler cbPessoa.SelectedIndexChanged, AddressOf Escolhido
        End Sub

        ''' <summary>Reads the people of the session's company; Situacao 1 leaves out those dismissed.</summary>
        Friend Sub Carrega(ByVal pSomenteAtivos As Boolean)
            mPorCodigo = True
            cbPessoa.Items.Clear()
            mCodigos.Clear()
            Dim rs As ADODB.Recordset = CR77Lib.Consulta("SELECT mteCodPessoa, mteNroMatrExterno, mteNomeExtenso FROM MATRICULA_EXTERNA WHERE mteCodEmpresa = ? AND (mteCandidato = 0 OR mteCandidato IS NULL)" & If(pSomenteAtivos, " AND (mteUltSituacao <> '3' OR mteUltSituacao IS NULL)", "") & " ORDER BY mteNomeExtenso", HSIS.CodEmpresa)
            Do While Not rs.EOF
                cbPessoa.Items.Add(rs("mteNroMatrExterno").Value & " - " & rs("mteNomeExtenso").Value)
                mCodigos.Add(CInt(rs("mteCodPessoa").Value))
                rs.MoveNext()
            Loop
            mPorCodigo = False
        End Sub

        Private Sub Escolhido(ByVal sender As Object, ByVal e As EventArgs)
            If mPorCodigo Then Exit Sub
            RaiseEvent Resposta(cbPessoa.SelectedIndex >= 0)
        End Sub

        Public ReadOnly Property CR_oCodPessoa As Integer
            Get
                Return If(cbPessoa.SelectedIndex < 0, 0, mCodigos(cbPessoa.SelectedIndex))
            End Get
        End Property

        Public WriteOnly Property CR_iBloqueado As Integer
            Set(ByVal value As Integer)
                cbPessoa.Enabled = value = 0
            End Set
        End Property

        Public Sub CR_Reset()
            mPorCodigo = True
            cbPessoa.SelectedIndex = -1
            mPorCodigo = False
        End Sub

        ''' <summary>A column of the chosen person (MATRICULA_EXTERNA with PESSOA_PESS); Nothing when none is chosen.</summary>
        Private Function Dado(ByVal pColuna As String) As Object
            Dim rs As ADODB.Recordset = CR77Lib.Consulta("SELECT mteNroMatrExterno, mteNomeExtenso, mteNroFilial, pesTipoPessoa FROM MATRICULA_EXTERNA LEFT JOIN PESSOA_PESS ON pesCodPessoa = mteCodPessoa WHERE mteCodPessoa = ?", CR_oCodPessoa)
            Return If(rs.EOF, Nothing, rs(pColuna).Value)
        End Function

        Public ReadOnly Property CR_oMatricula As String
            Get
                Return Dado("mteNroMatrExterno") & ""
            End Get
        End Property

        Public ReadOnly Property CR_oNomePessoa As String
            Get
                Return Dado("mteNomeExtenso") & ""
            End Get
        End Property

        Public ReadOnly Property CR_oNroFilial As Short
            Get
                Return CShort(Val(Dado("mteNroFilial") & ""))
            End Get
        End Property

        Public ReadOnly Property CR_oTpPessoaCodigo As String
            Get
                Return Dado("pesTipoPessoa") & ""
            End Get
        End Property

        Public Sub CR_SetPessoa(ByVal pCodPessoa As Integer)
            mPorCodigo = True
            cbPessoa.SelectedIndex = mCodigos.IndexOf(pCodPessoa)
            mPorCodigo = False
        End Sub
    End Class

    Public Enum crEnumTipoCadastro
        crCadTodos = 0
        cadTodos = 0
        crSomenteAtivos = 1
    End Enum

    Public Enum crEnumTipoPessoa
        crTipoPessoaTodos = 0
        pesTodos = 0
        crSomenteFisica = 1
    End Enum

    ''' <summary>0 lists everyone; 1 leaves out the people dismissed.</summary>
    Public Enum crEnumUltimaSituacao
        crListaTodos = 0
        crUltSitTodos = 0
        sitTodos = 0
    End Enum

End Namespace
