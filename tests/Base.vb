Imports System.IO

''' <summary>
''' Each test starts from a fresh database file made from src/PrvSoc30.sql, opens screens as the
''' menu does and answers the message boxes itself, keeping what they said.
''' </summary>
Public MustInherit Class TesteBase
    Implements IDisposable

    Protected ReadOnly Banco As String = Path.Combine(Path.GetTempPath(), "prvsoc30-" & Guid.NewGuid().ToString("N") & ".db")
    ''' <summary>The messages shown, in order.</summary>
    Protected ReadOnly Mensagens As New List(Of String)
    ''' <summary>The answer the test gives to every message box.</summary>
    Protected Resposta As MsgBoxResult = MsgBoxResult.Yes

    Protected Sub New()
        VBLibrary.VB6Methods.Responder = Function(texto, estilo, titulo)
                                             Mensagens.Add(texto)
                                             Return Resposta
                                         End Function
        CRPLst80.PL.Escolha = Nothing
        PrivSoc30.Pergunta = Function(texto, titulo) ""
        PrivSoc30.Inicia(Banco, "1", "ADMIN")
    End Sub

    ''' <summary>Runs SQL on the test's database, for its own rows.</summary>
    Protected Function Sql(ByVal texto As String) As ADODB.Recordset
        Return CR77LibLogin.HSIS.BDConexao.Execute(texto)
    End Function

    Protected Function Conta(ByVal tabela As String, Optional ByVal filtro As String = "1 = 1") As Integer
        Return CInt(Sql("SELECT count(*) AS n FROM " & tabela & " WHERE " & filtro)("n").Value)
    End Function

    ''' <summary>Shows a screen in a new main window, as the screen's opener does.</summary>
    Protected Function Mostra(ByVal f As Form) As Form
        PrivSoc30.CriaJanelaPrincipal()
        CR77LibView.FMDI.Show()
        f.MdiParent = CR77LibView.FMDI
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Opens a screen from the main window's menu, as a user would.</summary>
    Protected Function Abre(ByVal titulo As String) As Form
        PrivSoc30.CriaJanelaPrincipal()
        CR77LibView.FMDI.Show()
        For Each item As ToolStripMenuItem In CR77LibView.FMDI.mnuTelas.DropDownItems
            If item.Text = titulo Then item.PerformClick()
        Next
        Application.DoEvents()
        Return CR77LibView.FMDI.MdiChildren(0)
    End Function

    ''' <summary>Presses a key on a control, as the keyboard does.</summary>
    Protected Shared Sub Tecla(ByVal controle As Control, ByVal k As Keys)
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(controle, {New KeyEventArgs(k)})
    End Sub

    ''' <summary>Types text into a control at its cursor, as the keyboard does.</summary>
    Protected Shared Sub Digita(ByVal controle As Control, ByVal texto As String)
        Dim trata As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        For Each c As Char In texto
            trata.Invoke(controle, {Message.Create(controle.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
        Next
    End Sub

    ''' <summary>Clicks (or double-clicks) a grid cell with the mouse.</summary>
    Protected Shared Sub Clica(ByVal grade As VBLibrary.VB6MSFlexGrid, ByVal linha As Integer, Optional ByVal duplo As Boolean = False)
        Dim r As Rectangle = CType(GetType(VBLibrary.VB6MSFlexGrid).GetMethod("CellRect", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grade, {linha, 0}), Rectangle)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, r.X + 2, r.Y + r.Height \ 2, 0)
        For Each evento As String In If(duplo, {"OnMouseDown", "OnMouseUp", "OnMouseDoubleClick"}, {"OnMouseDown", "OnMouseUp"})
            GetType(VBLibrary.VB6MSFlexGrid).GetMethod(evento, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grade, {e})
        Next
    End Sub

    ''' <summary>Runs what opens a modal screen of type T, closes the screen once it shows and returns it.</summary>
    Protected Shared Function Modal(Of T As Form)(ByVal abre As Action) As T
        Dim tela As T = Nothing
        Dim fecha As EventHandler = Sub()
                                        If tela Is Nothing Then
                                            tela = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                            If tela IsNot Nothing Then tela.Close()
                                        End If
                                    End Sub
        AddHandler Application.Idle, fecha
        abre()
        RemoveHandler Application.Idle, fecha
        Return tela
    End Function

    ''' <summary>A self-signed certificate of the test's own, as a .pfx without password.</summary>
    Protected Shared Function Certificado() As String
        Dim pasta As String = Path.Combine(Path.GetTempPath(), "prvsoc30-cert-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(pasta)
        Roda("openssl", "req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -days 2 -subj /CN=Teste", pasta)
        Roda("openssl", "pkcs12 -export -out c.pfx -inkey k.pem -in c.pem -passout pass: -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1", pasta)
        Return Path.Combine(pasta, "c.pfx")
    End Function

    Protected Shared Sub Roda(ByVal programa As String, ByVal argumentos As String, ByVal pasta As String)
        Using p As Process = Process.Start(New ProcessStartInfo(programa, argumentos) With {.WorkingDirectory = pasta, .UseShellExecute = False, .RedirectStandardError = True})
            p.StandardError.ReadToEnd()
            p.WaitForExit()
        End Using
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        If CR77LibView.FMDI IsNot Nothing Then CR77LibView.FMDI.Dispose()
        CR77LibView.FMDI = Nothing
        CR77LibLogin.HSIS.BDConexao.Close()
        File.Delete(Banco)
    End Sub
End Class
