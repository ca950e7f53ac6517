' Helper members of the form scan a folder for XML files, run parameterized ADO queries and write
' timestamped progress lines to a list box. The folder scans use the Scripting.FileSystemObject
' COM object and select files by their last three characters. The person lookup counts matching
' rows for a CPF before deciding whether the registration number is also needed to single out one
' person. The two history date fields reload the grid on every edit.
Imports VB = Microsoft.VisualBasic
Partial Friend Class f77ESOIntegraSST
	Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' Counts the XML files whose event name, as read by IntegraSOC.PegaNomeEvento, equals
    ''' vTipoEvento. The folder path is joined to the file name with no separator, so vCaminho must
    ''' already end with one. On any error a message is shown and the result stays 0.
    ''' </summary>
    Private Function CR_77ContaArquivosXMLEvento(vCaminho As String, vTipoEvento As String) As Integer
        Dim fs As Object
        Dim f As Object
        Dim f1 As Object
        Dim vQdeArq As Integer
        Dim I As Short
        On Error GoTo TrataErro
        vQdeArq = 0
        I = 0
        Dim vVetor() As Object
        ReDim vVetor(0)
        fs = VBLibrary.VB6Methods.CreateObject6("Scripting.FileSystemObject", "")
        f = fs.GetFolder(vCaminho)
        For Each f1 In f.Files
            If LCase(Microsoft.VisualBasic.Strings.Right(f1.name, 3)) = "xml" Then
                If IntegraSOC.PegaNomeEvento(vCaminho & f1.name) = vTipoEvento Then
                    vQdeArq = vQdeArq + 1
                End If
                I = I + 1
                ReDim Preserve vVetor(I)
                vVetor(I) = f1
            End If
        Next f1
        CR_77ContaArquivosXMLEvento = vQdeArq
        fs = Nothing
        f = Nothing
TerminaFuncao:
        Exit Function
TrataErro:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)
        Resume TerminaFuncao
        Resume
    End Function

    Public WriteOnly Property CR_IdEvento() As String
        Set(vID As String)
            midEvento = vID
        End Set
    End Property

    ''' <summary>
    ''' Adds a line such as "dd/mm/yy hh:mm:ss - text" to the end of the list. It waits through an
    ''' empty loop of four million passes, then selects the last item so the newest entry is in
    ''' view. DoEvents lets the form repaint while processing continues.
    ''' </summary>
    Private Function ListLog(ptexto As String) As Object
        Dim J As Integer
        lstProcessamento.AddItem(VBLibrary.VB6Methods.Format6(VB.Now, "dd/mm/yy hh:mm:ss", 0, 0) & " - " & ptexto, -1)
        For J = 0 To 3999999
        Next
        lstProcessamento.Selected(lstProcessamento.ListCount - 1) = True
        VBLibrary.VB6Methods.DoEvents6()
    End Function

    Private Function CR_77CarregaVetorFiles(vCaminho As String) As Object
        Dim fs As Object
        Dim f As Object
        Dim f1 As Object
        Dim I As Short

        On Error GoTo TrataErro

        I = 0
        Dim vVetor() As Object
        Dim ArqConsulta() As Object
        ReDim vVetor(-1)
        ReDim ArqConsulta(-1)

        fs = VBLibrary.VB6Methods.CreateObject6("Scripting.FileSystemObject", "")
        f = fs.GetFolder(vCaminho)
        For Each f1 In f.Files
            If LCase(VB.Right(f1.name, 3)) = "xml" Then
                I = I + 1

                ReDim Preserve vVetor(I)
                vVetor(I) = f1

                ReDim Preserve ArqConsulta(I)
                ' After the ReDim, UBound equals I, so each name lands at the same index as its
                ' file object in vVetor.
                ArqConsulta(VBLibrary.VB6ArrayMethods.UBound6(ArqConsulta, 1)) = VB.Trim(f1.name)
            End If
        Next f1

        CR_77CarregaVetorFiles = VBLibrary.VB6Support.CloneArray6(Of Object)(ArqConsulta, False)

        fs = Nothing
        f = Nothing
TerminaFuncao:

        Exit Function
TrataErro:
        Call CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)
        Resume TerminaFuncao
        Resume

    End Function

    ''' <summary>
    ''' Each extra value becomes an unnamed 255-character varchar input parameter, appended in
    ''' order, so the values must match the "?" placeholders from left to right. Errors are not
    ''' handled here and pass to the caller.
    ''' </summary>
    Private Function CR_77AbreConsulta(pSql As String, ParamArray pValores() As Object) As ADODB.Recordset
        Dim vComando As New ADODB.Command
        Dim vValor As Object
        vComando.ActiveConnection = CR77LibLogin.HSIS.BDConexao
        vComando.CommandText = pSql
        For Each vValor In pValores
            vComando.Parameters.Append(vComando.CreateParameter("", ADODB.DataTypeEnum.adVarChar, ADODB.ParameterDirectionEnum.adParamInput, 255, vValor))
        Next
        CR_77AbreConsulta = vComando.Execute()
    End Function

    Private Function CR_77BuscaCodPessoaPeloCPFeMatricula(pCPFNumeroDigito As String, pNroMatr As String) As Integer

        'Busca o código da Pessoa com base no CPF e Matricula informado

        On Error GoTo TrataErro

        Dim R_Pessoa As ADODB.Recordset
        Dim vSqlPF2F As String
        Dim vSqlPF As String
        Dim vTotReg As Double

        ' One FROM/WHERE fragment serves both the count query and the select queries, so both read
        ' the same join on the person code.
        vSqlPF2F = " FROM PESSOA_FISICA, MATRICULA_EXTERNA, PESSOA_FIS_FUNC "
        vSqlPF = ""

        vSqlPF2F = vSqlPF2F & " WHERE mteCodPessoa = pfiCodPessoa "
        vSqlPF2F = vSqlPF2F & " AND mteCodPessoa = pffCodPessoa "
        vSqlPF2F = vSqlPF2F & " AND pfiCPFNumeroDigito = ?"

        vSqlPF = "SELECT COUNT(1) AS TotReg" & vSqlPF2F

        R_Pessoa = CR_77AbreConsulta(vSqlPF, pCPFNumeroDigito & "")

        ' Prefixing "0" turns a Null count into 0 instead of raising an error in Val.
        vTotReg = Val(0 & R_Pessoa.Fields("TotReg").Value)
        R_Pessoa.Close()

        If vTotReg = 0 Then
            'Não existe o CPF no Sistema de RH, retorna 0
            CR_77BuscaCodPessoaPeloCPFeMatricula = 0
        ElseIf vTotReg > 1 Then
            'Existe mais de uma pessoa com o CPF, analisar o numero da Matricula
            'Se o tipo de matrícula for 1, a matrícula está no campo pffESMatrESocial;
            'nos outros casos, no campo pffESMatrESocialTx
            If CR77Lib.I_TpMatrESocial = 1 Then
                ' The registration number goes into the second placeholder, so it is passed after
                ' the CPF.
                vSqlPF2F = vSqlPF2F & " AND pffESMatrESocial = ?"
            Else
                vSqlPF2F = vSqlPF2F & " AND pffESMatrESocialTx = ?"
            End If
            vSqlPF = "SELECT pfiCodPessoa" & vSqlPF2F
            R_Pessoa = CR_77AbreConsulta(vSqlPF, pCPFNumeroDigito & "", pNroMatr & "")
            ' If no row matches both the CPF and the registration number, the function returns its
            ' default of 0.
            If Not R_Pessoa.EOF Then
                CR_77BuscaCodPessoaPeloCPFeMatricula = R_Pessoa.Fields("pfiCodPessoa").Value
            End If
        Else
            'Existe apenas uma pessoa com o CPF
            vSqlPF = "SELECT pfiCodPessoa" & vSqlPF2F
            R_Pessoa = CR_77AbreConsulta(vSqlPF, pCPFNumeroDigito & "")
            If Not R_Pessoa.EOF Then
                CR_77BuscaCodPessoaPeloCPFeMatricula = R_Pessoa.Fields("pfiCodPessoa").Value
            End If
        End If

TerminaFuncao:

        ' Errors are ignored here because the recordset may already be closed, as it is when the
        ' count was zero.
        On Error Resume Next
        If Not R_Pessoa Is Nothing Then R_Pessoa.Close()
        R_Pessoa = Nothing
        Exit Function
TrataErro:
        ' An error also returns 0, so the caller cannot tell a failure from a CPF that was not
        ' found.
        Call CR77Lib.oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "CR_f77BuscaCodPessoaPeloCPF")
        CR_77BuscaCodPessoaPeloCPFeMatricula = 0
        Resume TerminaFuncao
    End Function


    ''' <summary>
    ''' Each keystroke in either date field reloads the grid.
    ''' </summary>
    Private Sub txeDataFinalHist_Change() Handles txeDataFinalHist.Change
        Call CarregaGrid()
    End Sub

    Private Sub txeDataInicialHist_Change() Handles txeDataInicialHist.Change
        Call CarregaGrid()
    End Sub

    Private Sub Me_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Auto-sizing is switched on only after the form is first shown.
        CType(Me, System.Windows.Forms.Form).AutoSize = True
        Me.AutoSizeMode = AutoSizeMode.GrowAndShrink
    End Sub
End Class
