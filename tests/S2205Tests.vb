Imports System.IO
Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>The registration and contract changes screen, f77ESOS2205AltCadVinc, opened from the menu.</summary>
Public Class S2205Tests
    Inherits TesteBase

    Private Const Titulo As String = "S-2205/S-2206/S-2306 - Alterações Cadastrais e Contratuais"
    Private ReadOnly PastaXml As String = Path.Combine(Path.GetTempPath(), "prvsoc30-xml-" & Guid.NewGuid().ToString("N")) & "/"

    ''' <summary>The two employees, sent once by the initial load (their history), then Ana renamed.</summary>
    Public Sub New()
        PessoasDeTeste.Insere(AddressOf Sql, PastaXml, Format(Today, "yyyy-MM"))
        Dim carga As f77ESOS2100CadInicialVinc = CType(Abre("S-2200 - Carga Inicial"), f77ESOS2100CadInicialVinc)
        carga.SSTab1.Tab = 1
        carga.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        carga.cmdAtualizacao.PerformClick()
        carga.Close()
        Threading.Thread.Sleep(1100)
        Sql("UPDATE MATRICULA_EXTERNA SET mteNomeExtenso = 'Ana Souza Lima' WHERE mteCodPessoa = 10")
    End Sub

    Private Function Gera() As f77ESOS2205AltCadVinc
        Dim f As f77ESOS2205AltCadVinc = CType(Abre(Titulo), f77ESOS2205AltCadVinc)
        f.SSTab1.Tab = 1
        f.txeDataReferencia.Text = Format(Today, "dd/MM/yyyy")
        f.cmdAtualizacao.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub Geracao_WritesAnS2205ForTheWorkerWhoseDataChanged()
        Dim f As f77ESOS2205AltCadVinc = Gera()
        Assert.Equal(1, Conta("ESO_CAD_TRABALHADOR", "Evento = 'S-2205'"))
        Dim rs As ADODB.Recordset = Sql("SELECT * FROM ESO_CAD_TRABALHADOR WHERE Evento = 'S-2205'")
        Assert.Equal("Ana Souza Lima", rs("nomeTrab").Value)
        Assert.Contains("1", CStr(rs("ChaveAlteracao").Value))
    End Sub
End Class
