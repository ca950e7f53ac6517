Option Strict Off
Option Explicit On

''' <summary>
''' The dependants sent with a worker's event (ESO_CAD_TRABALHADOR_DEP): the caller sets the
''' generation, branch and worker in the CR_ properties and shows it modally.
''' </summary>
Friend Class f77ESOS2100CadInicialVincDep
    Inherits VBLibrary.VB6Form

    ''' <summary>
    ''' This is set by the caller before the form loads. Form_Load converts it with CDate, so it
    ''' must hold a value that converts to a date or loading raises an error.
    ''' </summary>
    Public CR_DataGeracao As Object
    Public CR_HoraGeracao As String = ""
    Public CR_CodEmpresa As String = ""
    Public CR_NroFilial As Short
    Public CR_chvIdentificacao As String = ""
    Public CR_NroMatricula As Integer
    Public CR_NomeTrabalhador As String = ""

    ''' <summary>
    ''' Each dependant row becomes one item, under the columns added in the constructor.
    ''' </summary>
    Friend WithEvents lvDependentes As New ListView With {.View = View.Details, .FullRowSelect = True, .Dock = DockStyle.Fill}
    Friend WithEvents cmdSair As New Button With {.Text = "Sair", .Dock = DockStyle.Bottom}

    Public Sub New()
        Text = "Dependentes"
        Size = New Size(760, 320)
        StartPosition = FormStartPosition.CenterParent
        ' Nome gets width 220 and every other column 70. The column order here must match the
        ' order of values built in Form_Load.
        For Each coluna As String In {"Nº", "Tipo", "Nome", "Nascimento", "CPF", "Sexo", "IRRF", "Sal.Família", "Incapaz"}
            lvDependentes.Columns.Add(coluna, If(coluna = "Nome", 220, 70))
        Next
        Controls.Add(lvDependentes)
        Controls.Add(cmdSair)
        ' CancelButton makes Esc act like Sair.
        CancelButton = cmdSair
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        ' The title and query are built on Load rather than in New, so they use the CR_ values the
        ' caller set after construction.
        Text = "Dependentes - " & CR_NroMatricula & " - " & CR_NomeTrabalhador
        ' The four ? markers are filled in order by date, time, company and key. NroFilial and
        ' NroMatricula play no part in the filter.
        Dim Rst As ADODB.Recordset = oTabelaBD.Comando(HSIS.BDConexao, "SELECT * FROM ESO_CAD_TRABALHADOR_DEP WHERE DataGeracao = ? AND HoraGeracao = ? AND CodEmpresa = ? AND chvIdentificacao = ? ORDER BY NroDependente",
            CDate(CR_DataGeracao), CR_HoraGeracao, CR_CodEmpresa, CR_chvIdentificacao).Execute()
        Do While Not Rst.EOF
            ' Appending "" turns a null field into an empty cell, and the birth date is shown as
            ' dd/mm/yyyy.
            lvDependentes.Items.Add(New ListViewItem({Rst("NroDependente").Value & "", Rst("tpDep").Value & "", Rst("nomeDep").Value & "",
                VBLibrary.VB6Methods.Format6(Rst("dtNascto").Value, "dd/mm/yyyy"), Rst("cpfDep").Value & "", Rst("sexoDep").Value & "",
                Rst("depIRRF").Value & "", Rst("depSF").Value & "", Rst("incTrab").Value & ""}))
            Rst.MoveNext()
        Loop
    End Sub

    Private Sub cmdSair_Click() Handles cmdSair.Click
        Me.Close()
    End Sub

End Class
