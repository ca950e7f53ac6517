' Shows one worker's environments and activity descriptions. The caller fills the write-only CR_
' setters, then Form_Load connects the shared oEsoCnAmTrAtiv to CR77LibLogin.HSIS and calls
' smostraAtividades. smostraAtividades rebuilds the grid through sMontaGrid, opens a full set and
' walks it with LeProximo, one grid row per record. Each row keeps its CodAmbiente in a hidden
' fifth column. A grid click reads that key back, runs MontaSet for the single record and shows
' its joined activity text in txAtivDesemp.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBRUN = VBLibrary.VBRUN
Friend Class f77EsoCondAmbFatRiscoAtiv
    Inherits VB6Form
    ''' <summary>
    ''' One query object is shared by Form_Load, smostraAtividades and grdAmbAtiv_Click; each caller
    ''' assigns the key fields again before calling MontaSet.
    ''' </summary>
    Private oEsoCnAmTrAtiv As New PrvSoc30.o77EsoCnAmTrAtiv
    Private lsUsrPrivInd As String = ""

    Private mchvIdentificacao As String = ""
    Private mCodEmpresa As String = ""
    Private mNroFilial As Short
    Private mDataGeracao As String
    Private mHoraGeracao As String = ""
    Private mNomeTrabalhador As String = ""
    Private mNroMatricula As Integer
    Private mCodAmbiente As String = ""

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' These setters are the only way to fill the fields; set them before the form loads, because
    ''' Form_Load reads them at once.
    ''' </summary>
    Public WriteOnly Property CR_CodAmbiente() As String
        Set(value As String)
            Me.mCodAmbiente = value
        End Set
    End Property

    Public WriteOnly Property CR_DataGeracao() As String
        Set(value As String)
            Me.mDataGeracao = value
        End Set
    End Property
    Public WriteOnly Property CR_HoraGeracao() As String
        Set(value As String)
            Me.mHoraGeracao = value
        End Set
    End Property
    Public WriteOnly Property CR_chvIdentificacao() As String
        Set(value As String)
            Me.mchvIdentificacao = value
        End Set
    End Property
    Public WriteOnly Property CR_CodEmpresa() As String
        Set(value As String)
            Me.mCodEmpresa = value
        End Set
    End Property
    Public WriteOnly Property CR_NomeTrabalhador() As String
        Set(value As String)
            Me.mNomeTrabalhador = value
        End Set
    End Property
    Public WriteOnly Property CR_NroFilial() As Short
        Set(value As Short)
            Me.mNroFilial = value
        End Set
    End Property
    Public WriteOnly Property CR_NroMatricula() As Integer
        Set(value As Integer)
            Me.mNroMatricula = value
        End Set
    End Property
    ''' <summary>
    ''' Only the key "SAI" does anything, closing the form; an error is shown through CR_ExibeErros
    ''' and control falls to Sai_Ok, which resets the cursor.
    ''' </summary>
    Private Sub CRTBAR1_Clicado(ByVal button As VBLibrary.VB6Button) Handles CRTBAR1.Clicado
        On Error GoTo Err_Renamed
        Dim lsBotao As String
        Dim elRetErr As Short


        lsBotao = button.Key

        Select Case lsBotao

            Case "SAI"
                Me.Close()
        End Select

Sai_Ok:

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
Err_Renamed:
        elRetErr = CR77Lib.oErr.CR_ExibeErros(Err.Number, Err.Description, 16, "Operação", 0)
        Resume Sai_Ok

    End Sub
    Private Sub Form_Load() Handles MyBase.Load
        CR77Lib.setaHelpContextID(Me)
        Me.Icon = CR77LibView.FMDI.Icon


        ' Carrega Barra de Ferramentas
        CRTBAR1.CR_MostraTitulo(CR77LibLogin.HSIS.MostraTituloTBar)
        CRTBAR1.CR_SetBarra("0000000")

        ' The connection has to be assigned here, before smostraAtividades calls MontaSet below.
        With oEsoCnAmTrAtiv
            .BDConexao = CR77LibLogin.HSIS.BDConexao
            .BDClasse = CR77LibLogin.HSIS.BDClasse

        End With

        lsUsrPrivInd = ""

        CR77LibView.CR_s76CenterForm(Me)

        stBar_Panel1.Text = "Matrícula: " & mNroMatricula
        stBar_Panel2.Text = mNomeTrabalhador

        smostraAtividades()


    End Sub

    Private Sub smostraAtividades()
        On Error GoTo Err_Carrega

        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        ' Rebuilding the grid first leaves row 0 as the header, so data rows start at 1.
        sMontaGrid()
        With oEsoCnAmTrAtiv
            .DataGeracao = mDataGeracao
            .HoraGeracao = mHoraGeracao
            .CodEmpresa = mCodEmpresa
            .NroFilial = mNroFilial
            .chvIdentificacao = mchvIdentificacao
            ' True asks for the whole set that the loop walks; the click handler passes False to
            ' get one record.
            .TotalSet = True
            .MontaSet()
        End With

        Dim liLinha As Integer

        liLinha = 1
        Dim ltexto As String = ""
        With oEsoCnAmTrAtiv
            ' Retorno is tested as a Boolean: zero means a current record (the click handler
            ' checks = 0 the same way), and any nonzero value ends the loop.
            Do Until .Retorno
                ' The grid grows only when needed: with 10 rows (1 to 9 for data), the tenth
                ' record has liLinha 10 > 9, so Rows becomes 11.
                If liLinha > (grdAmbAtiv.Rows - 1) Then
                    grdAmbAtiv.Rows = liLinha + 1
                End If
                With grdAmbAtiv
                    .Row = liLinha
                    ' Code 1 shows "1-Próprio"; any other value, 0 included, shows "2-Terceiros".
                    If oEsoCnAmTrAtiv.localAmbiente = 1 Then
                        .set_TextMatrix(liLinha, 0, "1-Próprio")
                    Else
                        .set_TextMatrix(liLinha, 0, "2-Terceiros")
                    End If

                    .set_TextMatrix(liLinha, 1, oEsoCnAmTrAtiv.tpInsc)
                    .set_TextMatrix(liLinha, 2, oEsoCnAmTrAtiv.nrInsc)
                    .set_TextMatrix(liLinha, 3, oEsoCnAmTrAtiv.dscSetor)
                    ' Column 4 has width 0, so this key is hidden but grdAmbAtiv_Click reads it
                    ' back.
                    .set_TextMatrix(liLinha, 4, oEsoCnAmTrAtiv.CodAmbiente)

                End With
                ltexto = ""
                ' The four parts are joined with no separator; the box is overwritten for each
                ' record, so after the loop it holds the last record's text.
                ltexto = .dscAtivDes
                ltexto = ltexto & .dscAtivDes1
                ltexto = ltexto & .dscAtivDes2
                ltexto = ltexto & .dscAtivDes3

                txAtivDesemp.Text = ltexto


                liLinha = liLinha + 1
                .LeProximo()
            Loop
        End With
Sai_Carrega:
        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault


        Exit Sub
Err_Carrega:
        Dim liRetorno As Short
        liRetorno = CR77Lib.oErr.CR_TrataErros(Err.Number, ErrorToString(), 0, "CarregaAtividades")
        ' Return 5 resumes at the statement after the failing one and keeps loading; any other
        ' value leaves through Sai_Carrega.
        If liRetorno = 5 Then
            Resume Next
        End If

        Resume Sai_Carrega


    End Sub

    Sub sMontaGrid()

        With grdAmbAtiv
            .Clear()
            ' Under Option Strict Off the Double quotient is rounded to the nearest integer, with
            ' ties going to even: Height 2300 gives 10 rows, and 2415 (10.5) also gives 10.
            .Rows = .Height / 230
            .Row = 0
            .Cols = 5
            .Col = 0
            .set_ColWidth(0, 1800)
            .set_FixedAlignment(0, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(0, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            ' .Text writes the cell at the current Row and Col, so each header needs its Col set
            ' first.
            .Text = "Local Ambiente"
            .Col = 1
            .set_ColWidth(1, 1200)
            .set_FixedAlignment(1, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(1, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .Text = "Tp.Inscrição"
            .Col = 2
            .set_ColWidth(2, 1600)
            .set_FixedAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(2, MSFlexGridLib.AlignmentSettings.flexAlignCenterCenter)
            .Text = "Nr.Inscrição"
            .Col = 3
            .set_ColWidth(3, 7200)
            .set_FixedAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignLeftBottom)
            .set_ColAlignment(3, MSFlexGridLib.AlignmentSettings.flexAlignLeftBottom)
            .Text = "Descrição Setor"
            .Col = 4
            .set_ColWidth(4, 0)
            .set_FixedAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignLeftBottom)
            .set_ColAlignment(4, MSFlexGridLib.AlignmentSettings.flexAlignLeftBottom)
            .Text = ""
        End With
    End Sub
    Private Sub grdAmbAtiv_Click() Handles grdAmbAtiv.Click
        On Error GoTo Err_Click
        Dim lsdata As String = ""
        With grdAmbAtiv
            ' An empty first column marks a padding row from sMontaGrid that has no record; the
            ' click then only resets the toolbar arrow and clears the text.
            If grdAmbAtiv.get_TextMatrix(grdAmbAtiv.RowSel, 0) = "" Then
                .Col = 0
                CRTBAR1.CR_ClicaBotao(CRToolBar80.crEnumTBBotoes.crToolSetArrow)
                txAtivDesemp.Text = ""
                Exit Sub
            End If
        End With
        With oEsoCnAmTrAtiv
            .DataGeracao = mDataGeracao
            .HoraGeracao = mHoraGeracao
            .CodEmpresa = mCodEmpresa
            .NroFilial = mNroFilial
            .chvIdentificacao = mchvIdentificacao
            ' The hidden column 4 supplies the key of the single record to fetch.
            .CodAmbiente = grdAmbAtiv.get_TextMatrix(grdAmbAtiv.RowSel, 4)
            .TotalSet = False
            .MontaSet()
            lsdata = ""
            ' If no record comes back, the text box keeps its previous content.
            If .Retorno = 0 Then

                lsdata = .dscAtivDes
                lsdata = lsdata & .dscAtivDes1
                lsdata = lsdata & .dscAtivDes2
                lsdata = lsdata & .dscAtivDes3


                txAtivDesemp.Text = lsdata
            End If

        End With
LE_Ok:
        MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub
' Errors are dropped silently; control goes to LE_Ok, which only resets the cursor.
Err_Click:
        Resume LE_Ok
        Resume
    End Sub


    Private Sub Me_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Set after the form is first shown, so from then on the form grows or shrinks to fit its
        ' controls.
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    End Sub

End Class
