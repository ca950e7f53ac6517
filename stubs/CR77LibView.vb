' Stand-in for CR77LibView, the maker's main-window library: the MDI parent window FMDI that hosts
' the screens, with a menu the program fills, and the helper that centres a screen.
Namespace CR77LibView

    Public Class JanelaMDI
        Inherits Form

        Public ReadOnly mnuTelas As New ToolStripMenuItem("Telas")
        Public ReadOnly BarraMenu As New MenuStrip
        Public ReadOnly ImageList1 As New ImageList
        ''' <summary>
        ''' The eSocial event menus of the maker's main window, which the batch screens disable while
        ''' they are open; this window's menu is "Telas", so these entries are kept but not shown.
        ''' </summary>
        Public ReadOnly mnueSocEventos As ToolStripMenuItem() = Itens(3)
        Public ReadOnly mnueSocialTipoEventos As ToolStripMenuItem() = Itens(8)
        Public ReadOnly mnueSocialTipoEventosCadINI As ToolStripMenuItem() = Itens(3)

        Private Shared Function Itens(ByVal pQuantos As Integer) As ToolStripMenuItem()
            Return Enumerable.Range(0, pQuantos).Select(Function(i) New ToolStripMenuItem()).ToArray()
        End Function

        Public Sub New()
            Text = "PrvSoc30 - eSocial"
            IsMdiContainer = True
            Size = New Size(1200, 850)
            WindowState = FormWindowState.Maximized
            BarraMenu.Items.Add(mnuTelas)
            MainMenuStrip = BarraMenu
            Controls.Add(BarraMenu)
        End Sub

        ''' <summary>Adds a menu entry that runs abre when clicked.</summary>
        Public Function AdicionaTela(ByVal titulo As String, ByVal abre As Action) As ToolStripMenuItem
            Dim item As New ToolStripMenuItem(titulo)
            AddHandler item.Click, Sub() abre()
            mnuTelas.DropDownItems.Add(item)
            Return item
        End Function
    End Class

    Public Module modView
        Public FMDI As JanelaMDI

        Public Sub CR_s76CenterForm(ByVal pForm As Form)
            Dim area As Rectangle = If(pForm.IsMdiChild, pForm.MdiParent.ClientRectangle, Screen.PrimaryScreen.WorkingArea)
            pForm.Left = Math.Max(0, (area.Width - pForm.Width) \ 2)
            pForm.Top = Math.Max(0, (area.Height - pForm.Height) \ 2)
        End Sub
    End Module

End Namespace
