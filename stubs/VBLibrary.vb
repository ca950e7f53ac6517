' Stand-in for VBLibrary, the VB6 migration library the upgraded screens are built on: VB6Form, the
' VB6* controls over their Windows Forms counterparts, control arrays, and the VB6-style functions
' and enums the code calls.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace VBLibrary

    Public Enum VB6BackStyleConstants
        Transparent = 0
        vb6Transparent = 0
        vbTransparent = 0
    End Enum

    Public Enum VB6AppearanceConstants
        Flat = 0
        vb6AppearanceFlat = 0
        VB6Flat = 0
        vbFlat = 0
    End Enum

    Public Enum VB6BorderStyleConstants
        VB6None = 0
        FixedSingle = 1
        vb6BSFixedSingle = 1
        VB6FixedSingle = 1
        vbFixedSingle = 1
    End Enum

    ''' <summary>A toolbar button, as CRTBAR's Clicado hands it over.</summary>
    Public Class VB6Button
        Public Key As String

        Public Sub New(ByVal pKey As String)
            Key = pKey
        End Sub
    End Class

    ''' <summary>Base of every screen: VB6 form events and members over a Windows Forms Form.</summary>
    Public Class VB6Form
        Inherits Form

        Protected ObjectIsInitializing As Boolean
        Public ToolTip1 As New ToolTip
        Public HelpContextID As Integer
        Public MDIChild As Boolean

        Public Shadows Event Activate()
        Public Event QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)
        Public Event Unload(ByRef Cancel As Short)
        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        ''' <summary>Builds the controls; the derived screen's New calls it.</summary>
        Protected Overridable Sub InitializeComponents()
        End Sub

        Protected Overrides Sub OnActivated(ByVal e As EventArgs)
            MyBase.OnActivated(e)
            RaiseEvent Activate()
        End Sub

        Private lCarregando As Boolean
        Private lFechaAposCarregar As Boolean

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            lCarregando = True
            MyBase.OnLoad(e)
            lCarregando = False
            If lFechaAposCarregar Then BeginInvoke(New MethodInvoker(AddressOf Close))
        End Sub

        ''' <summary>VB6 Unload: a screen that closes itself while loading closes once it is shown.</summary>
        Public Shadows Sub Close()
            If lCarregando Then
                lFechaAposCarregar = True
            Else
                MyBase.Close()
            End If
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Dim codigo As Short = CShort(e.KeyCode)
            Dim shift As Short = CShort(CInt(e.Modifiers) >> 16)
            RaiseEvent KeyDown(codigo, shift)
            If codigo = 0 Then e.Handled = True
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            Dim cancel As Short = 0
            ' Every close reason except UserClosing gives 1 here. VB6 instead passes 2 when
            ' Windows ends the session, 3 for Task Manager, 4 when the MDI parent closes and 5
            ' when the owner form closes.
            Dim modo As Short = If(e.CloseReason = CloseReason.UserClosing, 0S, 1S)
            RaiseEvent QueryUnload(cancel, modo)
            If cancel = 0 Then RaiseEvent Unload(cancel)
            e.Cancel = cancel <> 0
            MyBase.OnFormClosing(e)
        End Sub

        ''' <summary>VB6 Show: 1 shows the form modally.</summary>
        Public Overloads Sub Show(ByVal Modal As Integer, Optional ByVal OwnerForm As Object = Nothing)
            ' OwnerForm is ignored, so the form gets no owner. VB6's Show with an owner form keeps
            ' the shown form in front of its owner.
            If Modal = 1 Then
                ShowDialog()
            ElseIf Not Visible Then
                MyBase.Show()
            End If
        End Sub

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        ''' <summary>Unqualified Left(s, n) inside a screen: the string function, not Form.Left.</summary>
        Public Overloads ReadOnly Property Left(ByVal Texto As String, ByVal Tamanho As Integer) As String
            Get
                Return Strings.Left(Texto, Tamanho)
            End Get
        End Property

        ''' <summary>Unqualified Right(s, n) inside a screen: the string function, not Form.Right.</summary>
        Public Overloads ReadOnly Property Right(ByVal Texto As String, ByVal Tamanho As Integer) As String
            Get
                Return Strings.Right(Texto, Tamanho)
            End Get
        End Property

        Public Property MousePointer As VBRUN.MousePointerConstants
            Get
                ' Only the hourglass survives a round trip. Any other pointer value is set as the
                ' default cursor, and any cursor except the wait cursor reads back as vbDefault.
                ' VB6 keeps every pointer constant.
                Return If(Cursor Is Cursors.WaitCursor, VBRUN.MousePointerConstants.vbHourglass, VBRUN.MousePointerConstants.vbDefault)
            End Get
            Set(ByVal value As VBRUN.MousePointerConstants)
                Cursor = If(value = VBRUN.MousePointerConstants.vbHourglass, Cursors.WaitCursor, Cursors.Default)
            End Set
        End Property

        Public WriteOnly Property MaxButton As Boolean
            Set(ByVal value As Boolean)
                MaximizeBox = value
            End Set
        End Property

        Public WriteOnly Property MinButton As Boolean
            Set(ByVal value As Boolean)
                MinimizeBox = value
            End Set
        End Property

        Public Shadows WriteOnly Property BorderStyle As VBRUN.FormBorderStyleConstants
            Set(ByVal value As VBRUN.FormBorderStyleConstants)
                ' Every value except vbSizable gives a fixed single border. VB6's 0 (none) and 3
                ' (fixed dialog) therefore still show a single border here.
                FormBorderStyle = If(value = VBRUN.FormBorderStyleConstants.vbSizable, FormBorderStyle.Sizable, FormBorderStyle.FixedSingle)
            End Set
        End Property
    End Class

    ''' <summary>Base of the maker's user controls (toolbar, selector, pick list).</summary>
    Public Class VB6UserControl
        Inherits UserControl
        Implements ISupportInitialize

        ''' <summary>
        ''' Align, KeyPreview, AutoRedraw, BackStyle and ScaleMode are only stored. In VB6, Align
        ''' docks the control to an edge of its form and KeyPreview lets the control see keys before
        ''' its child controls do.
        ''' </summary>
        Public Align As VBRUN.AlignConstants
        Public InvisibleAtRuntime As Boolean
        Public KeyPreview As Boolean
        Public AutoRedraw As Boolean
        Public BackStyle As VB6BackStyleConstants
        Public ScaleMode As VBRUN.ScaleModeConstants

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If InvisibleAtRuntime Then Visible = False
        End Sub
    End Class

    ''' <summary>
    ''' Controls of one name: Item(i) is the element whose Name ends in _NNN with NNN = i. Each
    ''' element's Click and DblClick reach the form's method &lt;Name&gt;_Click(Index) or _DblClick(Index).
    ''' </summary>
    Public Class VB6ControlArray(Of T As Control)
        Private ReadOnly mItens As New Dictionary(Of Integer, T)

        Public Sub New(ByVal Controles As T())
            For Each c As T In Controles
                Dim p As Integer = c.Name.LastIndexOf("_"c)
                Dim indice As Short = CShort(c.Name.Substring(p + 1))
                mItens(indice) = c
                ' Only Click and DblClick reach the form with the element's index. VB6 passes
                ' Index with every event of a control array element.
                For Each evento As String In {"Click", "DblClick"}
                    Dim ev As EventInfo = c.GetType().GetEvent(evento)
                    If ev Is Nothing Then Continue For
                    Dim r As New Repasse With {.Controle = c, .Metodo = c.Name.Substring(0, p) & "_" & evento, .Indice = indice}
                    ev.AddEventHandler(c, [Delegate].CreateDelegate(ev.EventHandlerType, r, "Dispara"))
                Next
            Next
        End Sub

        ''' <summary>
        ''' A missing index throws KeyNotFoundException here, where VB6 raises error 340 (control
        ''' array element does not exist).
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As T
            Get
                Return mItens(Index)
            End Get
        End Property

        Private Class Repasse
            Public Controle As Control
            Public Metodo As String
            Public Indice As Short

            Public Sub Dispara()
                Dim f As Form = Controle.FindForm()
                If f Is Nothing Then Exit Sub
                Dim m As MethodInfo = f.GetType().GetMethod(Metodo, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase)
                If m IsNot Nothing Then m.Invoke(f, New Object() {Indice})
            End Sub

            Public Sub Dispara(ByVal sender As Object, ByVal e As EventArgs)
                Dispara()
            End Sub
        End Class
    End Class

    Public Class VB6TextBox
        Inherits TextBox

        Public Event Change()
        Public Shadows Event KeyPress(ByRef KeyAscii As Short)
        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent Change()
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim tecla As Short = CShort(AscW(e.KeyChar))
            RaiseEvent KeyPress(tecla)
            If tecla = 0 Then e.Handled = True Else e.KeyChar = ChrW(tecla)
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Dim codigo As Short = CShort(e.KeyCode)
            Dim shift As Short = CShort(CInt(e.Modifiers) >> 16)
            RaiseEvent KeyDown(codigo, shift)
            MyBase.OnKeyDown(e)
        End Sub

        Public Sub SetFocus()
            Focus()
        End Sub

        Public Property Locked As Boolean
            Get
                Return [ReadOnly]
            End Get
            Set(ByVal value As Boolean)
                [ReadOnly] = value
            End Set
        End Property

        Public Property SelStart As Integer
            Get
                Return SelectionStart
            End Get
            Set(ByVal value As Integer)
                SelectionStart = value
            End Set
        End Property

        Public Property SelLength As Integer
            Get
                Return SelectionLength
            End Get
            Set(ByVal value As Integer)
                SelectionLength = value
            End Set
        End Property
    End Class

    ''' <summary>A masked box: Text follows TextMaskFormat, FormattedText keeps the literals.</summary>
    Public Class VB6MaskEdBox
        Inherits MaskedTextBox

        ''' <summary>
        ''' ClipMode is only stored. In VB6, mskExcludeLiterals makes cut and copy leave out the
        ''' mask's literal characters.
        ''' </summary>
        Public ClipMode As MSMask.ClipModeConstants
        ''' <summary>VB6's display format when the box has no focus; kept, the mask shows the value.</summary>
        Public Format As String

        Public Event Change()
        Public Shadows Event KeyPress(ByRef KeyAscii As Short)
        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        ''' <summary>Typing replaces the characters at the cursor, as in VB6's masked edit box.</summary>
        Public Sub New()
            InsertKeyMode = InsertKeyMode.Overwrite
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            Dim tecla As Short = CShort(AscW(e.KeyChar))
            RaiseEvent KeyPress(tecla)
            If tecla = 0 Then e.Handled = True Else e.KeyChar = ChrW(tecla)
            MyBase.OnKeyPress(e)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent Change()
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Dim codigo As Short = CShort(e.KeyCode)
            Dim shift As Short = CShort(CInt(e.Modifiers) >> 16)
            RaiseEvent KeyDown(codigo, shift)
            MyBase.OnKeyDown(e)
        End Sub

        Public Property SelStart As Integer
            Get
                Return SelectionStart
            End Get
            Set(ByVal value As Integer)
                SelectionStart = value
            End Set
        End Property

        Public Property SelLength As Integer
            Get
                Return SelectionLength
            End Get
            Set(ByVal value As Integer)
                SelectionLength = value
            End Set
        End Property

        ''' <summary>The text with its literals; "" when nothing was typed.</summary>
        Public ReadOnly Property FormattedText As String
            Get
                If MaskedTextProvider Is Nothing Then Return MyBase.Text
                If MaskedTextProvider.AssignedEditPositionCount = 0 Then Return ""
                Return MaskedTextProvider.ToString(False, True)
            End Get
        End Property

        Public Sub SetFocus()
            Focus()
        End Sub
    End Class

    Public Class VB6Label
        Inherits Label

        ''' <summary>
        ''' BackStyle and Appearance are only stored, so the label keeps its opaque background. In
        ''' VB6, a transparent BackStyle lets whatever lies behind the label show through.
        ''' </summary>
        Public BackStyle As VB6BackStyleConstants
        Public Appearance As VB6AppearanceConstants

        ''' <summary>Top in twips, as the VB6 code sets it.</summary>
        Public Shadows Property Top As Integer
            Get
                ' Twips are taken as 15 to a pixel, which holds only at 96 DPI; VB6 uses
                ' Screen.TwipsPerPixelX/Y, for example 12 at 120 DPI. Integer division drops the
                ' remainder, so setting 310 stores 20 pixels and reads back as 300.
                Return MyBase.Top * 15
            End Get
            Set(value As Integer)
                MyBase.Top = value \ 15
            End Set
        End Property

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property

        Public Shadows Property BorderStyle As VB6BorderStyleConstants
            Get
                Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, VB6BorderStyleConstants.VB6None, VB6BorderStyleConstants.VB6FixedSingle)
            End Get
            Set(ByVal value As VB6BorderStyleConstants)
                MyBase.BorderStyle = If(value = VB6BorderStyleConstants.VB6None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
    End Class

    ''' <summary>The data of a VB6 OLE drag and drop.</summary>
    Public Class VB6DataObject
    End Class

    Public Class VB6CommandButton
        Inherits Button

        Public Shadows Event Click()
        ''' <summary>VB6 OLE drop; these buttons accept no drop, so it is never raised.</summary>
        Public Event OLEDragDrop(ByRef data As VB6DataObject, ByRef effect As Integer, ByRef button As Short, ByRef shift As Short, ByRef x As Single, ByRef y As Single)

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent Click()
        End Sub

        ''' <summary>
        ''' The picture shows whatever the button's style. VB6 shows a command button's Picture only
        ''' when Style is 1 (graphical).
        ''' </summary>
        Public Property Picture As Image
            Get
                Return Image
            End Get
            Set(ByVal value As Image)
                Image = value
            End Set
        End Property

        ''' <summary>
        ''' DisabledPicture is only stored. VB6 shows it on a graphical button while the button is
        ''' disabled.
        ''' </summary>
        Public DisabledPicture As Image

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
    End Class

    ''' <summary>Value is 0 (unchecked), 1 (checked) or 2 (grayed); Click follows every change of Value.</summary>
    Public Class VB6CheckBox
        Inherits CheckBox

        Public Shadows Event Click()

        Protected Overrides Sub OnCheckStateChanged(ByVal e As EventArgs)
            MyBase.OnCheckStateChanged(e)
            RaiseEvent Click()
        End Sub

        Public Property Value As Short
            Get
                Return CShort(CheckState)
            End Get
            Set(ByVal v As Short)
                CheckState = CType(v, CheckState)
            End Set
        End Property
    End Class

    ''' <summary>Value is Checked; Click follows the option becoming chosen, by the user or by code.</summary>
    Public Class VB6OptionButton
        Inherits RadioButton

        Public Shadows Event Click()
        Public Event DblClick()

        Public Sub New()
            SetStyle(ControlStyles.StandardClick Or ControlStyles.StandardDoubleClick, True)
        End Sub

        Protected Overrides Sub OnCheckedChanged(ByVal e As EventArgs)
            MyBase.OnCheckedChanged(e)
            If Checked Then RaiseEvent Click()
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            RaiseEvent DblClick()
        End Sub

        Public Property Value As Boolean
            Get
                Return Checked
            End Get
            Set(ByVal v As Boolean)
                Checked = v
            End Set
        End Property
    End Class

    ''' <summary>A list with ItemData per item; Click follows every change of ListIndex.</summary>
    Public Class VB6ComboBox
        Inherits ComboBox

        Private ReadOnly mItemData As New List(Of Integer)
        Public NewIndex As Integer = -1
        Public ItemDataValues As Integer()

        Public Shadows Event Click()

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent Click()
        End Sub

        ''' <summary>
        ''' Only 2 (dropdown list) is honoured. VB6's 1 (simple combo, with its list always open)
        ''' becomes an ordinary drop-down here.
        ''' </summary>
        Public WriteOnly Property Style As VBRUN.ComboBoxConstants
            Set(ByVal value As VBRUN.ComboBoxConstants)
                DropDownStyle = If(value = VBRUN.ComboBoxConstants.vbComboDropdownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        Public Sub AddItem(ByVal Item As String, Optional ByVal Index As Integer = -1)
            If Index < 0 Then Index = Items.Count
            Items.Insert(Index, Item)
            mItemData.Insert(Index, 0)
            NewIndex = Index
        End Sub

        ''' <summary>
        ''' NewIndex keeps its last value after Clear. VB6 returns -1 for NewIndex once the list is
        ''' empty.
        ''' </summary>
        Public Sub Clear()
            Items.Clear()
            mItemData.Clear()
        End Sub

        Public Property ItemData(ByVal Index As Integer) As Integer
            Get
                Return mItemData(Index)
            End Get
            Set(ByVal value As Integer)
                mItemData(Index) = value
            End Set
        End Property

        ''' <summary>As in VB6, setting it in code raises Click, also when the entry was already selected.</summary>
        Public Property ListIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
                If value = SelectedIndex AndAlso value >= 0 Then RaiseEvent Click()
                SelectedIndex = value
            End Set
        End Property

        Public ReadOnly Property ListCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public ReadOnly Property List(ByVal Index As Integer) As String
            Get
                Return CStr(Items(Index))
            End Get
        End Property
    End Class

    ''' <summary>A list; Click follows every change of the selected item, by the user or by code.</summary>
    ''' <summary>A VB6 list box with check boxes: Selected is checked, and each item keeps its ItemData.</summary>
    Public Class VB6CheckedListBox
        Inherits CheckedListBox

        Private ReadOnly mDados As New List(Of Integer)
        Public NewIndex As Integer = -1

        ''' <summary>Adds an item; a Boolean second argument is its checked state, a number its position.</summary>
        Public Sub AddItem(ByVal Item As String, Optional ByVal Index As Object = -1)
            NewIndex = If(TypeOf Index Is Boolean OrElse CInt(Index) < 0, Items.Count, CInt(Index))
            Items.Insert(NewIndex, Item)
            mDados.Insert(NewIndex, 0)
            If TypeOf Index Is Boolean Then SetItemChecked(NewIndex, CBool(Index))
        End Sub

        ''' <summary>
        ''' NewIndex is left as it was here, while VB6 gives -1 for an emptied list.
        ''' </summary>
        Public Sub Clear()
            Items.Clear()
            mDados.Clear()
        End Sub

        Public ReadOnly Property ListCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>
        ''' Setting ListIndex raises no VB6 Click here, because this class declares none. A VB6
        ''' ListBox raises Click whenever ListIndex changes, including changes made in code.
        ''' </summary>
        Public Property ListIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Public ReadOnly Property List(ByVal Index As Integer) As String
            Get
                Return CStr(Items(Index))
            End Get
        End Property

        Public Property ItemData(ByVal Index As Integer) As Integer
            Get
                Return mDados(Index)
            End Get
            Set(ByVal value As Integer)
                mDados(Index) = value
            End Set
        End Property

        Public Property Selected(ByVal Index As Integer) As Boolean
            Get
                Return GetItemChecked(Index)
            End Get
            Set(ByVal value As Boolean)
                SetItemChecked(Index, value)
            End Set
        End Property

        ''' <summary>The number of items checked.</summary>
        Public ReadOnly Property SelCount As Integer
            Get
                Return CheckedItems.Count
            End Get
        End Property
    End Class

    Public Class VB6ListBox
        Inherits ListBox

        Public Shadows Event Click()

        ''' <summary>Top and Height in twips, as the VB6 code sets them.</summary>
        Public Shadows Property Top As Integer
            Get
                Return MyBase.Top * 15
            End Get
            Set(value As Integer)
                MyBase.Top = value \ 15
            End Set
        End Property

        Public Shadows Property Height As Integer
            Get
                Return MyBase.Height * 15
            End Get
            Set(value As Integer)
                MyBase.Height = value \ 15
            End Set
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent Click()
        End Sub

        Public Sub AddItem(ByVal Item As String, Optional ByVal Index As Integer = -1)
            Items.Insert(If(Index < 0, Items.Count, Index), Item)
        End Sub

        Public Sub Clear()
            Items.Clear()
        End Sub

        ''' <summary>
        ''' OLEDragMode is only stored. In VB6, 1 (automatic) starts an OLE drag when the user drags
        ''' from the list.
        ''' </summary>
        Public OLEDragMode As VBRUN.OLEDragConstants

        Public ReadOnly Property List(ByVal Index As Integer) As String
            Get
                Return CStr(Items(Index))
            End Get
        End Property

        Public ReadOnly Property ListCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Property Selected(ByVal Index As Integer) As Boolean
            Get
                Return GetSelected(Index)
            End Get
            Set(ByVal value As Boolean)
                SetSelected(Index, value)
            End Set
        End Property
    End Class

    Public Class VB6Frame
        Inherits GroupBox

        ''' <summary>
        ''' ToolTipText is only stored. VB6 shows it as the frame's tooltip.
        ''' </summary>
        Public ToolTipText As String

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
    End Class

    Public Class VB6PictureBox
        Inherits PictureBox

        ''' <summary>
        ''' AutoRedraw and Appearance are only stored. In VB6, AutoRedraw keeps graphics drawn on
        ''' the box across repaints.
        ''' </summary>
        Public AutoRedraw As Boolean
        Public Appearance As VB6AppearanceConstants

        Public Shadows Property BorderStyle As VB6BorderStyleConstants
            Get
                Return If(MyBase.BorderStyle = Windows.Forms.BorderStyle.None, VB6BorderStyleConstants.VB6None, VB6BorderStyleConstants.VB6FixedSingle)
            End Get
            Set(ByVal value As VB6BorderStyleConstants)
                MyBase.BorderStyle = If(value = VB6BorderStyleConstants.VB6None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        ''' <summary>The picture the designer gave as BackgroundImage, the same object each time.</summary>
        Public ReadOnly Property Picture As Image
            Get
                Return BackgroundImage
            End Get
        End Property
    End Class

    ''' <summary>Tab is the selected tab.</summary>
    Public Class VB6SSTab
        Inherits TabControl
        Implements ISupportInitialize

        ''' <summary>
        ''' TabCaptionAlignment and TabMaxWidth are only stored. In the VB6 SSTab they align the tab
        ''' captions and limit the tab width.
        ''' </summary>
        Public TabCaptionAlignment As StringAlignment
        Public TabMaxWidth As Single
        Private mPaginas As List(Of TabPage)

        ''' <summary>Whether tab Index shows; a hidden tab leaves the control and comes back at its place.</summary>
        Public Property TabVisible(ByVal Index As Integer) As Boolean
            Get
                If mPaginas Is Nothing Then Return Index < TabPages.Count
                Return TabPages.Contains(mPaginas(Index))
            End Get
            Set(ByVal value As Boolean)
                If mPaginas Is Nothing Then mPaginas = TabPages.Cast(Of TabPage)().ToList()
                Dim pagina As TabPage = mPaginas(Index)
                If Not value Then
                    TabPages.Remove(pagina)
                ElseIf Not TabPages.Contains(pagina) Then
                    TabPages.Insert(mPaginas.Take(Index).Count(Function(p) TabPages.Contains(p)), pagina)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Tab counts only the tabs now shown, because hidden tabs leave TabPages; the VB6 SSTab
        ''' keeps every tab's number. With tabs 0, 1 and 2 and tab 1 hidden, choosing the last tab
        ''' gives Tab = 1 here and 2 in SSTab, and setting Tab = 2 is out of range here.
        ''' </summary>
        Public Property Tab As Integer
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
                SelectedIndex = value
            End Set
        End Property

        ''' <summary>Raised when another tab is chosen, with the one left.</summary>
        Public Shadows Event Click(ByRef PreviousTab As Short)
        Private mAnterior As Short

        Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            Dim anterior As Short = mAnterior
            mAnterior = CShort(SelectedIndex)
            RaiseEvent Click(anterior)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>VB6's Timer: enabled from the start, raising Timer every Interval milliseconds.</summary>
    Public Class VB6Timer
        Inherits Timer

        Public Name6 As String
        Public ParentForm As Form
        Public Event Timer()

        Public Sub New(ByVal pContainer As IContainer)
            MyBase.New(pContainer)
            ' A Windows Forms Timer starts with an Interval of 100. A timer whose Interval is
            ' never set therefore ticks every 100 ms here, while a VB6 Timer with Interval 0 never
            ' raises Timer.
            Enabled = True
        End Sub

        Protected Overrides Sub OnTick(ByVal e As EventArgs)
            MyBase.OnTick(e)
            RaiseEvent Timer()
        End Sub
    End Class

    ''' <summary>VB6's status bar, shown by the StatusStrip it holds.</summary>
    Public Class VB6StatusBar
        Inherits Control
        Implements ISupportInitialize

        Public StatusStrip As StatusStrip

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The Scripting runtime's FileSystemObject over System.IO: a file's size, a folder's files.</summary>
    <Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class VB6FileSystemObject
        Public Function GetFile(ByVal Caminho As String) As VB6File
            ' A missing file makes FileInfo.Length throw FileNotFoundException. The Scripting
            ' runtime raises error 53 (file not found) instead.
            Return New VB6File(Caminho)
        End Function

        Public Function GetFolder(ByVal Caminho As String) As VB6Folder
            ' A missing folder throws DirectoryNotFoundException here, where the Scripting runtime
            ' raises error 76 (path not found).
            Return New VB6Folder With {.Files = IO.Directory.GetFiles(Caminho).Select(Function(c) New VB6File(c)).ToList()}
        End Function
    End Class

    Public Class VB6Folder
        Public Files As List(Of VB6File)
    End Class

    Public Class VB6File
        Public ReadOnly Name As String
        Public ReadOnly Size As Long

        Public Sub New(ByVal Caminho As String)
            Name = IO.Path.GetFileName(Caminho)
            Size = New IO.FileInfo(Caminho).Length
        End Sub
    End Class

    Public Class VB6Node
        Inherits TreeNode

        ''' <summary>
        ''' ImageIndex counts from 0, while VB6's ListImages count from 1, and a key string isn't
        ''' accepted. Image = 1, the first picture in VB6, shows the second picture here.
        ''' </summary>
        Public Property Image As Integer
            Get
                Return ImageIndex
            End Get
            Set(ByVal value As Integer)
                ImageIndex = value
                SelectedImageIndex = value
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(ByVal value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Public Shadows Property Tag As String
            Get
                Return CStr(MyBase.Tag)
            End Get
            Set(ByVal value As String)
                MyBase.Tag = value
            End Set
        End Property
    End Class

    ''' <summary>The tree's nodes, added VB6-style by relative key and relationship.</summary>
    Public Class VB6Nodes
        Private ReadOnly mArvore As TreeView

        Friend Sub New(ByVal arvore As TreeView)
            mArvore = arvore
        End Sub

        Public Sub Clear()
            mArvore.Nodes.Clear()
        End Sub

        ''' <summary>Relationship 4 (tvwChild) adds under the node keyed Relative; otherwise at its level.</summary>
        Public Function Add(Optional ByVal Relative As Object = Nothing, Optional ByVal Relationship As Integer = 0, Optional ByVal Key As String = "", Optional ByVal Text As String = "", Optional ByVal Image As Object = Nothing, Optional ByVal SelectedImage As Object = Nothing) As VB6Node
            ' A duplicate Key is simply added and Find returns the first match. VB6 raises error
            ' 35602 (key is not unique in collection) instead. Image and SelectedImage are
            ' ignored.
            Dim n As New VB6Node With {.Name = Key, .Text = Text}
            Dim destino As TreeNodeCollection = mArvore.Nodes
            If Relative IsNot Nothing AndAlso CStr(Relative) <> "" Then
                ' Only relationship 4 is placed as VB6 does. The values 0 (tvwFirst), 2 (tvwNext)
                ' and 3 (tvwPrevious) all append at the end of the relative's level, as 1
                ' (tvwLast) does. An unknown Relative leaves Find empty, so (0) throws
                ' IndexOutOfRangeException where VB6 raises 35601 (element not found).
                Dim rel As TreeNode = mArvore.Nodes.Find(CStr(Relative), True)(0)
                destino = If(Relationship = 4, rel.Nodes, If(rel.Parent Is Nothing, mArvore.Nodes, rel.Parent.Nodes))
            End If
            destino.Add(n)
            Return n
        End Function
    End Class

    ''' <summary>NodeClick follows each click on a node and each selection by keyboard or code.</summary>
    Public Class VB6TreeView
        Inherits TreeView

        ''' <summary>
        ''' Style is only stored. In VB6 it decides whether the tree shows lines, plus/minus signs
        ''' and pictures.
        ''' </summary>
        Public Style As Integer
        Public Event NodeClick(ByVal Node As VB6Node)

        Public Shadows ReadOnly Property Nodes As New VB6Nodes(Me)

        Public Property Indentation As Integer
            Get
                Return Indent
            End Get
            Set(ByVal value As Integer)
                Indent = value * 10
            End Set
        End Property

        Public Shadows WriteOnly Property LabelEdit As Integer
            Set(ByVal value As Integer)
                MyBase.LabelEdit = value = 0
            End Set
        End Property

        Protected Overrides Sub OnNodeMouseClick(ByVal e As TreeNodeMouseClickEventArgs)
            MyBase.OnNodeMouseClick(e)
            SelectedNode = e.Node
            RaiseEvent NodeClick(CType(e.Node, VB6Node))
        End Sub

        Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            If e.Action <> TreeViewAction.ByMouse AndAlso e.Node IsNot Nothing Then RaiseEvent NodeClick(CType(e.Node, VB6Node))
        End Sub

        Public Sub SetFocus()
            Focus()
        End Sub
    End Class

    Public Module VB6Methods
        ''' <summary>
        ''' Every message box goes through here. A test may set Responder to answer in place of the
        ''' user; the program never sets it.
        ''' </summary>
        Public Responder As Func(Of String, MsgBoxStyle, String, MsgBoxResult)

        Public Function MsgBox6(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As Object = Nothing) As MsgBoxResult
            If Responder IsNot Nothing Then Return Responder(CStr(Prompt), Buttons, CStr(Title))
            Return Interaction.MsgBox(Prompt, Buttons, Title)
        End Function

        ''' <summary>VB6 Format: in a date, mm is the month and nn or mm after h the minutes.</summary>
        Public Function Format6(ByVal Expression As Object, Optional ByVal Style As String = "", Optional ByVal DayOfWeek As Integer = 0, Optional ByVal WeekOfYear As Integer = 0) As String
            If Expression Is Nothing OrElse IsDBNull(Expression) Then Return ""
            If TypeOf Expression Is String AndAlso CStr(Expression) = "" Then Return ""
            If TypeOf Expression Is Date OrElse (TypeOf Expression Is String AndAlso IsDate(Expression) AndAlso Style.ToLower().Contains("yy")) Then
                Dim d As Date = CDate(Expression)
                Dim f As String = Text.RegularExpressions.Regex.Replace(Style, "(h+[^a-z]*)mm", "$1nn", Text.RegularExpressions.RegexOptions.IgnoreCase)
                ' Only doubled letters are mapped. A single m stays .NET minutes, a single h a
                ' 12-hour hour and a single n a literal n, while VB6 reads these as month, 24-hour
                ' hour (unless AM/PM is given) and minute. For example, 15:05 with "h:nn" gives
                ' "3:05" here and "15:05" in VB6. The escaped / prints a literal slash rather than
                ' the locale's date separator. Named formats such as "Short Date" are read letter
                ' by letter.
                f = f.Replace("mm", "MM").Replace("nn", "mm").Replace("hh", "HH").Replace("/", "\/")
                Return d.ToString(f, CultureInfo.CurrentCulture)
            End If
            ' A number held as text takes a number's format, as in VB6.
            If TypeOf Expression Is String AndAlso IsNumeric(Expression) AndAlso (Style.Contains("0") OrElse Style.Contains("#")) Then Expression = CDec(Expression)
            Return Format(Expression, Style)
        End Function

        Public Function IsDate6(ByVal Expression As Object) As Boolean
            Return IsDate(Expression)
        End Function

        Public Function IsNumeric6(ByVal Expression As Object) As Boolean
            Return IsNumeric(Expression)
        End Function

        Public Function Len6(ByVal Expression As Object) As Integer
            Return Len(CStr(Expression))
        End Function

        Public Sub DoEvents6()
            Application.DoEvents()
        End Sub

        ''' <summary>The name of the file or folder at Caminho, or "" when there is none.</summary>
        Public Function Dir6(ByVal Caminho As String, Optional ByVal Atributos As FileAttribute = FileAttribute.Normal) As String
            ' No wildcards are expanded, and a later call doesn't return further matches. A name
            ' comes back only when that exact path exists, while VB6 Dir matches * and ? and
            ' continues through the matches on calls with no arguments.
            Dim c As String = Caminho.TrimEnd("\"c, "/"c)
            If IO.File.Exists(c) OrElse (Atributos = FileAttribute.Directory AndAlso IO.Directory.Exists(c)) Then Return IO.Path.GetFileName(c)
            Return ""
        End Function

        Public Function Split6(ByVal Expression As String, Optional ByVal Delimiter As String = " ", Optional ByVal Limit As Integer = -1, Optional ByVal Compare As CompareMethod = CompareMethod.Binary) As String()
            Return Strings.Split(Expression, Delimiter, Limit, Compare)
        End Function

        Public Function IsArray6(ByVal Valor As Object) As Boolean
            Return IsArray(Valor)
        End Function

        Public Function Str6(ByVal Numero As Object) As String
            Return Str(Numero)
        End Function

        ''' <summary>VB6 CreateObject, as the upgraded code names it: CreateObject below.</summary>
        Public Function CreateObject6(ByVal ProgId As String, Optional ByVal Servidor As String = "") As Object
            Return CreateObject(ProgId, Servidor)
        End Function

        ''' <summary>The seconds since midnight.</summary>
        Public Function Timer6() As Double
            Return DateAndTime.Timer
        End Function

        ''' <summary>VB6 Unload: closes the form.</summary>
        Public Sub Unload6(ByVal Formulario As Form)
            Formulario.Close()
        End Sub

        ''' <summary>There is no COM: a new object of the loaded class whose ProgId attribute or full name is Class.</summary>
        Public Function CreateObject(ByVal [Class] As String, Optional ByVal ServerName As String = "") As Object
            ' ServerName is ignored, so nothing is created on another machine as VB6's
            ' CreateObject would do.
            For Each a As Assembly In AppDomain.CurrentDomain.GetAssemblies()
                For Each t As Type In a.GetTypes()
                    Dim p As Runtime.InteropServices.ProgIdAttribute = t.GetCustomAttribute(Of Runtime.InteropServices.ProgIdAttribute)()
                    If String.Equals(If(p Is Nothing, t.FullName, p.Value), [Class], StringComparison.OrdinalIgnoreCase) Then Return Activator.CreateInstance(t)
                Next
            Next
            ' A plain Exception is thrown here, where VB6 raises error 429 with this message.
            Throw New Exception("ActiveX component can't create object: " & [Class])
        End Function

        ''' <summary>LoadPicture with no file: the empty picture.</summary>
        Public Function LoadPicture6(Optional ByVal FileName As Object = Nothing, Optional ByVal Size As Object = Nothing, Optional ByVal ColorDepth As Object = Nothing, Optional ByVal X As Object = Nothing, Optional ByVal Y As Object = Nothing) As Image
            ' FileName is ignored as well: the result is always Nothing, while VB6 LoadPicture
            ' loads the named file.
            Return Nothing
        End Function
    End Module

    Public Module VB6FileMethods
        Public Sub FileClose6(ByVal ParamArray FileNumbers() As Integer)
            FileSystem.FileClose(FileNumbers)
        End Sub
    End Module

    ''' <summary>VB6 functions reached as VB6.Format, VB6.Len and VB6.StrDup (a class, so that Len and Format stay the Visual Basic ones elsewhere).</summary>
    Public NotInheritable Class VB6
        Public Shared Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return Format6(Expression, Style)
        End Function

        Public Shared Function Len(ByVal Expression As Object) As Integer
            Return Len6(Expression)
        End Function

        Public Shared Function StrDup(ByVal Number As Integer, ByVal Character As String) As String
            Return Strings.StrDup(Number, Character)
        End Function

        Public Shared Function MsgBox(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As Object = Nothing) As MsgBoxResult
            Return MsgBox6(Prompt, Buttons, Title)
        End Function
    End Class

    ''' <summary>VB6's DoEvents, Timer (seconds since midnight) and MsgBox, which goes through MsgBox6.</summary>
    Public Module Support
        Public Function MsgBox(ByVal Prompt As Object, Optional ByVal Buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional ByVal Title As Object = Nothing) As MsgBoxResult
            Return MsgBox6(Prompt, Buttons, Title)
        End Function

        Public Sub DoEvents()
            Application.DoEvents()
        End Sub

        Public ReadOnly Property Timer As Double
            Get
                Return DateAndTime.Timer
            End Get
        End Property
    End Module

    Public Module VB6ArrayMethods
        ''' <summary>The upper bound of the dimension (1-based); -1 for an empty array.</summary>
        Public Function UBound6(ByVal Matriz As Array, Optional ByVal Dimensao As Integer = 1) As Integer
            ' Nothing gives -1 here. VB6 raises error 9 (subscript out of range) for UBound of an
            ' array that was never dimensioned.
            If Matriz Is Nothing Then Return -1
            Return Matriz.GetUpperBound(Dimensao - 1)
        End Function

        ''' <summary>A new array of indices Inferior to Superior (empty when Superior is below Inferior); as in VB6, elements of a user-defined type (a class here) come initialised.</summary>
        Public Sub Redim6(Of T)(ByRef Matriz As T(), ByVal Inferior As Integer, ByVal Superior As Integer)
            ' Inferior is ignored, so the array always starts at 0 and has Superior + 1 elements.
            ' For example, Redim6(m, 1, 5) gives indices 0 to 5, where VB6's ReDim m(1 To 5) gives
            ' 1 to 5 with LBound 1.
            Matriz = New T(Superior) {}
            Inicializa(Matriz)
        End Sub

        Private Sub Inicializa(Of T)(ByVal Matriz As T())
            If GetType(T).IsValueType OrElse GetType(T) Is GetType(Object) OrElse GetType(T).GetConstructor(Type.EmptyTypes) Is Nothing Then Return
            For i As Integer = 0 To Matriz.Length - 1
                If Matriz(i) Is Nothing Then Matriz(i) = Activator.CreateInstance(Of T)()
            Next
        End Sub

        ''' <summary>A new array of the bounds given as {lower, upper}.</summary>
        Public Sub Redim6(ByRef Matriz As Object, ByVal Limites As Integer())
            ' The lower bound in Limites(0) is ignored here too, so the array starts at 0.
            Matriz = New Object(Limites(1)) {}
        End Sub

        ''' <summary>The array resized to Superior, keeping its elements.</summary>
        Public Sub RedimPreserve6(Of T)(ByRef Matriz As T(), ByVal Inferior As Integer, ByVal Superior As Integer)
            ' Inferior is ignored here as well, so the array keeps a lower bound of 0.
            ReDim Preserve Matriz(Superior)
            Inicializa(Matriz)
        End Sub
    End Module

    Public Module VB6Support
        ''' <summary>A copy of the array (its elements are structures, so the copy is deep).</summary>
        Public Function CloneArray6(Of T)(ByVal Matriz As T(), Optional ByVal Profunda As Boolean = False) As T()
            Return If(Matriz Is Nothing, Nothing, CType(Matriz.Clone(), T()))
        End Function

        ''' <summary>The colour of an OLE (BGR) colour number.</summary>
        Public Function FromOleColor6(ByVal Cor As Integer) As Color
            Return ColorTranslator.FromOle(Cor)
        End Function
    End Module

    Public Module ConstantesVb
        Public Const vbKeyReturn As Short = 13
        Public Const vbKeyF4 As Short = 115
        ' ADO's options, as the upgraded code names them bare.
        Public Const adCmdText As Integer = 1
        Public Const adExecuteNoRecords As Integer = 128
    End Module

    Public Module VB6VariantMethods
        ''' <summary>VB6 DateAdd: "yyyy", "m", "d", "h", "n", "s" ... added to a date.</summary>
        Public Function DateAdd6(ByVal Interval As String, ByVal Number As Double, ByVal DateValue As Object) As Date
            Return DateAndTime.DateAdd(Interval, Number, DateValue)
        End Function

        ''' <summary>VB6's Empty: no value.</summary>
        Public ReadOnly Empty6 As Object = Nothing

        Public Function DateDiff6(ByVal Interval As String, ByVal Date1 As Object, ByVal Date2 As Object, Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As Long
            Return DateDiff(Interval, CDate(Date1), CDate(Date2), DayOfWeek, WeekOfYear)
        End Function

        Public Function Chr6(ByVal CharCode As Short) As String
            ' ChrW reads the code as Unicode. VB6 Chr maps codes 128 to 255 through the system's
            ' ANSI code page, so those codes can give other characters.
            Return ChrW(CharCode)
        End Function
    End Module

    Public Module VB6SpecialMethods
        ''' <summary>Passes a value to a ByRef parameter without write-back.</summary>
        Public Function ByVal6(Of T)(ByVal Value As T) As T
            Return Value
        End Function
    End Module

    ''' <summary>The accessor forms of indexed properties, as the upgraded code calls them.</summary>
    Public Module VB6Accessors
        <Extension()>
        Public Sub set_ItemData(ByVal Combo As VB6ComboBox, ByVal Index As Integer, ByVal Value As Integer)
            Combo.ItemData(Index) = Value
        End Sub

        <Extension()>
        Public Sub set_Selected(ByVal Lista As VB6ListBox, ByVal Index As Integer, ByVal Value As Boolean)
            Lista.Selected(Index) = Value
        End Sub
    End Module

    Namespace VBRUN
        Public Enum MousePointerConstants
            vbDefault = 0
            vbHourglass = 11
        End Enum

        Public Enum CheckBoxConstants
            vbUnchecked = 0
            vbChecked = 1
        End Enum

        Public Enum ComboBoxConstants
            vbComboDropdownList = 2
        End Enum

        Public Enum AlignConstants
            vbAlignTop = 1
        End Enum

        Public Enum FormBorderStyleConstants
            FixedSingle = 1
            vbFixedSingle = 1
            vbSizable = 2
        End Enum

        Public Enum ScaleModeConstants
            vbPixels = 3
        End Enum

        Public Enum OLEDragConstants
            vbOLEDragManual = 0
            vbOLEDragAutomatic = 1
        End Enum

        Public Enum ScrollBarConstants
            VbVertical = 2
        End Enum
    End Namespace

    Namespace MSMask
        Public Enum ClipModeConstants
            mskExcludeLiterals = 1
            mskExcludePrompt = 1
        End Enum
    End Namespace

    Namespace MSComctlLib
        Public Enum LabelEditConstants
            TvwManual = 1
        End Enum
    End Namespace

    ' Stand-in for the VB6 MSFlexGrid control of the VB6 migration library (VBLibrary), drawn on a
    ' Windows Forms UserControl. Only the members that src calls, with VB6 MSFlexGrid rules:
    ' - sizes the code uses as VB6 values are twips (15 to a pixel): ColWidth and Height;
    ' - setting Row resets RowSel, setting Col resets ColSel; Text is the cell (Row, Col);
    ' - CellPicture, CellBackColor and CellFontBold act on the cell (Row, Col);
    ' - a bad Row, Col or TextMatrix index raises VB6's error (30009, 30010, 381).
    ' The code calls both the property forms ColWidth(c) = w, ColAlignment(c) = a,
    ' FixedAlignment(c) = a, TextMatrix(r, c) and the accessor forms set_ColWidth(c, w),
    ' set_ColAlignment, set_FixedAlignment, get_TextMatrix, set_TextMatrix. One VB class can't hold
    ' a property ColWidth and a method set_ColWidth (the property declares that name itself), so the
    ' properties live in VB6MSFlexGridBase and VB6MSFlexGrid adds the methods with Shadows.

    ''' <summary>What the code reads from any VB6 control through CType(x, VB6Control).</summary>
    Public Interface VB6Control
        Property Name As String
        ''' <summary>Height in twips.</summary>
        ReadOnly Property Height As Integer
    End Interface

    ''' <summary>Cell store and the indexed properties of VB6MSFlexGrid (see the file's head).</summary>
    Public MustInherit Class VB6MSFlexGridBase
        Inherits UserControl

        Friend Class Cell
            Public Text As String = ""
            Public Picture As Image
            Public BackColor As Color = Color.Empty
            Public Bold As Boolean
        End Class

        Friend Class Column
            Public Width As Integer = -1  ' twips; -1 = default width
            Public Align As MSFlexGridLib.AlignmentSettings = MSFlexGridLib.AlignmentSettings.flexAlignGeneral
            Public FixedAlign As MSFlexGridLib.AlignmentSettings = MSFlexGridLib.AlignmentSettings.flexAlignLeftCenter
            Public Merge As Boolean
        End Class

        Friend Const DefaultColWidthTwips As Integer = 960
        Friend ReadOnly CellRows As New List(Of Cell())
        Friend ReadOnly Columns As New List(Of Column)
        Friend ColCount As Integer

        Protected Sub New()
            ResizeCells(2, 2)
        End Sub

        ''' <summary>Sets the row and column counts, keeping what still fits.</summary>
        Friend Sub ResizeCells(rows As Integer, cols As Integer)
            If rows < 0 OrElse cols < 0 Then Err.Raise(380, , "Invalid property value")
            While Columns.Count < cols : Columns.Add(New Column) : End While
            If Columns.Count > cols Then Columns.RemoveRange(cols, Columns.Count - cols)
            If cols <> ColCount Then
                For i = 0 To CellRows.Count - 1
                    Dim r = CellRows(i)
                    ReDim Preserve r(cols - 1)
                    CellRows(i) = r
                Next
                ColCount = cols
            End If
            While CellRows.Count < rows : CellRows.Add(New Cell(cols - 1) {}) : End While
            If CellRows.Count > rows Then CellRows.RemoveRange(rows, CellRows.Count - rows)
            Changed()
        End Sub

        Friend Function GetCell(row As Integer, col As Integer, create As Boolean) As Cell
            If row < 0 OrElse row >= CellRows.Count OrElse col < 0 OrElse col >= ColCount Then
                Err.Raise(381, , "Subscript out of range")
            End If
            Dim c = CellRows(row)(col)
            If c Is Nothing AndAlso create Then
                c = New Cell
                CellRows(row)(col) = c
            End If
            Return c
        End Function

        Friend Function GetColumn(col As Integer) As Column
            If col < 0 OrElse col >= ColCount Then Err.Raise(381, , "Subscript out of range")
            Return Columns(col)
        End Function

        ''' <summary>Called after every change to what is shown.</summary>
        Friend Overridable Sub Changed()
            Invalidate()
        End Sub

        ''' <summary>Cell text of any cell, fixed or not.</summary>
        Public Property TextMatrix(row As Integer, col As Integer) As String
            Get
                Dim c = GetCell(row, col, False)
                Return If(c Is Nothing, "", c.Text)
            End Get
            Set(value As String)
                GetCell(row, col, True).Text = If(value, "")
                Changed()
            End Set
        End Property

        ''' <summary>Column width in twips; -1 restores the default.</summary>
        Public Property ColWidth(col As Integer) As Integer
            Get
                Dim w = GetColumn(col).Width
                Return If(w < 0, DefaultColWidthTwips, w)
            End Get
            Set(value As Integer)
                GetColumn(col).Width = value
                Changed()
            End Set
        End Property

        Public Property ColAlignment(col As Integer) As MSFlexGridLib.AlignmentSettings
            Get
                Return GetColumn(col).Align
            End Get
            Set(value As MSFlexGridLib.AlignmentSettings)
                GetColumn(col).Align = value
                Changed()
            End Set
        End Property

        ''' <summary>Alignment of the column's fixed cells.</summary>
        Public Property FixedAlignment(col As Integer) As MSFlexGridLib.AlignmentSettings
            Get
                Return GetColumn(col).FixedAlign
            End Get
            Set(value As MSFlexGridLib.AlignmentSettings)
                GetColumn(col).FixedAlign = value
                Changed()
            End Set
        End Property

        ''' <summary>Stored only: VB6 merges nothing while MergeCells is 0, and nothing here sets it.</summary>
        Public Property MergeCol(col As Integer) As Boolean
            Get
                Return GetColumn(col).Merge
            End Get
            Set(value As Boolean)
                GetColumn(col).Merge = value
            End Set
        End Property
    End Class

    ''' <summary>VB6 MSFlexGrid stand-in.</summary>
    Public Class VB6MSFlexGrid
        Inherits VB6MSFlexGridBase
        Implements ISupportInitialize, VB6Control

        ''' <summary>
        ''' Fixed rows are always 1 here, while VB6's FixedRows can be set by code.
        ''' </summary>
        Private Const FixedRows As Integer = 1
        Private _fixedCols As Integer = 1
        Private _row As Integer = 1, _col As Integer = 1, _rowSel As Integer = 1, _colSel As Integer = 1
        Private _boldFont As Font
        Private ReadOnly _vBar As New VScrollBar
        Private ReadOnly _hBar As New HScrollBar

        ''' <summary>Raised by a user's click, after Row/Col/RowSel/ColSel moved to the clicked cell.</summary>
        Public Shadows Event Click()
        Public Event DblClick()

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or
                     ControlStyles.Selectable, True)
            BackColor = SystemColors.Window
            ForeColor = SystemColors.WindowText
            _vBar.Visible = False
            _hBar.Visible = False
            AddHandler _vBar.ValueChanged, Sub() Invalidate()
            AddHandler _hBar.ValueChanged, Sub() Invalidate()
            Controls.Add(_vBar)
            Controls.Add(_hBar)
        End Sub

        ' ---- accessor forms the code calls directly ----
        Public Shadows Function get_TextMatrix(row As Integer, col As Integer) As String
            Return TextMatrix(row, col)
        End Function
        Public Shadows Sub set_TextMatrix(row As Integer, col As Integer, value As String)
            TextMatrix(row, col) = value
        End Sub
        Public Shadows Sub set_ColWidth(col As Integer, value As Integer)
            ColWidth(col) = value
        End Sub
        Public Shadows Sub set_ColAlignment(col As Integer, value As MSFlexGridLib.AlignmentSettings)
            ColAlignment(col) = value
        End Sub
        Public Shadows Sub set_FixedAlignment(col As Integer, value As MSFlexGridLib.AlignmentSettings)
            FixedAlignment(col) = value
        End Sub

        ' ---- size and current cell ----
        Public Property Rows As Integer
            Get
                Return CellRows.Count
            End Get
            Set(value As Integer)
                ResizeCells(value, ColCount)
                If _row >= value Then _row = Math.Max(0, value - 1)
                If _rowSel >= value Then _rowSel = Math.Max(0, value - 1)
                Changed()
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return ColCount
            End Get
            Set(value As Integer)
                ResizeCells(CellRows.Count, value)
                If _col >= value Then _col = Math.Max(0, value - 1)
                If _colSel >= value Then _colSel = Math.Max(0, value - 1)
                Changed()
            End Set
        End Property

        Public Property FixedCols As Integer
            Get
                Return _fixedCols
            End Get
            Set(value As Integer)
                _fixedCols = value
                Changed()
            End Set
        End Property

        ''' <summary>Current row; setting it also sets RowSel.</summary>
        Public Property Row As Integer
            Get
                Return _row
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Rows Then Err.Raise(30009, , "Invalid Row value")
                _row = value
                _rowSel = value
                Changed()
            End Set
        End Property

        ''' <summary>Current column; setting it also sets ColSel.</summary>
        Public Property Col As Integer
            Get
                Return _col
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Cols Then Err.Raise(30010, , "Invalid Col value")
                _col = value
                _colSel = value
                Changed()
            End Set
        End Property

        Public Property RowSel As Integer
            Get
                Return _rowSel
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Rows Then Err.Raise(30009, , "Invalid Row value")
                _rowSel = value
                Changed()
            End Set
        End Property

        Public Property ColSel As Integer
            Get
                Return _colSel
            End Get
            Set(value As Integer)
                If value < 0 OrElse value >= Cols Then Err.Raise(30010, , "Invalid Col value")
                _colSel = value
                Changed()
            End Set
        End Property

        ''' <summary>Text of the current cell (Row, Col).</summary>
        Public Shadows Property Text As String
            Get
                Return TextMatrix(_row, _col)
            End Get
            Set(value As String)
                TextMatrix(_row, _col) = value
            End Set
        End Property

        ''' <summary>Height in twips, as the VB6 code reads it (Rows = Height / 230).</summary>
        Public Shadows Property Height As Integer Implements VB6Control.Height
            Get
                ' This also takes 15 twips to a pixel, which is VB6's figure only at 96 DPI.
                Return MyBase.Height * 15
            End Get
            Set(value As Integer)
                MyBase.Height = value \ 15
            End Set
        End Property

        Private Property VB6Control_Name As String Implements VB6Control.Name
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property

        ' ---- the current cell ----
        ''' <summary>Picture of the current cell: returns the very object assigned.</summary>
        Public Property CellPicture As Image
            Get
                Dim c = GetCell(_row, _col, False)
                Return If(c Is Nothing, Nothing, c.Picture)
            End Get
            Set(value As Image)
                GetCell(_row, _col, True).Picture = value
                Changed()
            End Set
        End Property

        Public Property CellBackColor As Color
            Get
                Dim c = GetCell(_row, _col, False)
                Return If(c Is Nothing, Color.Empty, c.BackColor)
            End Get
            Set(value As Color)
                GetCell(_row, _col, True).BackColor = value
                Changed()
            End Set
        End Property

        Public Property CellFontBold As Boolean
            Get
                Dim c = GetCell(_row, _col, False)
                Return c IsNot Nothing AndAlso c.Bold
            End Get
            Set(value As Boolean)
                GetCell(_row, _col, True).Bold = value
                Changed()
            End Set
        End Property

        ' ---- methods ----
        ''' <summary>Adds a row from tab-separated cell texts, at the end or before row index.</summary>
        Public Sub AddItem(item As String, Optional index As Integer = -1)
            If index < -1 OrElse index > Rows Then Err.Raise(30009, , "Invalid Row value")
            Dim cells(ColCount - 1) As Cell
            Dim parts = If(item, "").Split(ControlChars.Tab)
            For c = 0 To Math.Min(parts.Length, ColCount) - 1
                cells(c) = New Cell With {.Text = parts(c)}
            Next
            If index = -1 Then CellRows.Add(cells) Else CellRows.Insert(index, cells)
            Changed()
        End Sub

        ''' <summary>Empties every cell (text, picture, format); Rows, Cols and columns stay.</summary>
        Public Sub Clear()
            For i = 0 To CellRows.Count - 1
                CellRows(i) = New Cell(ColCount - 1) {}
            Next
            Changed()
        End Sub

        ' ---- stored settings (the grid draws whatever they say; see OnPaint) ----
        ''' <summary>Stored; the grid paints even while it is False (the designers leave it so).</summary>
        Public Property Redraw As Boolean = True
        ''' <summary>
        ''' FormatString is only stored. In VB6, setting it fills the fixed row's captions and sets
        ''' column widths and alignments from its | and &lt; ^ &gt; marks.
        ''' </summary>
        Public Property FormatString As String
        ''' <summary>
        ''' AllowBigSelection is ignored: a click on a fixed cell moves nothing here. In VB6, with
        ''' this property True, such a click selects the whole row or column.
        ''' </summary>
        Public Property AllowBigSelection As Boolean = True
        ''' <summary>
        ''' AllowUserResizing is only stored, so the user can't drag column or row borders here.
        ''' </summary>
        Public Property AllowUserResizing As MSFlexGridLib.AllowUserResizeSettings
        Public Property Appearance As MSFlexGridLib.AppearanceSettings = MSFlexGridLib.AppearanceSettings.flex3D
        ''' <summary>
        ''' FocusRect is ignored: no focus rectangle is drawn around the current cell, although VB6
        ''' draws one by default.
        ''' </summary>
        Public Property FocusRect As MSFlexGridLib.FocusRectSettings = MSFlexGridLib.FocusRectSettings.flexFocusLight
        ''' <summary>
        ''' GridLines, GridLinesFixed and GridLineWidth are ignored. Every cell gets one-pixel flat
        ''' lines on its right and bottom edges.
        ''' </summary>
        Public Property GridLines As MSFlexGridLib.GridLineSettings = MSFlexGridLib.GridLineSettings.flexGridFlat
        Public Property GridLinesFixed As MSFlexGridLib.GridLineSettings = MSFlexGridLib.GridLineSettings.flexGridInset
        Public Property GridLineWidth As Integer = 1
        Public Property HighLight As MSFlexGridLib.HighLightSettings = MSFlexGridLib.HighLightSettings.flexHighlightAlways
        ''' <summary>
        ''' Only flexSelectionByRow has an effect (see IsSelected). flexSelectionByColumn is drawn
        ''' as a free selection here, while VB6 selects whole columns.
        ''' </summary>
        Public Property SelectionMode As MSFlexGridLib.SelectionModeSettings
        ' Colors: Color.Empty (what the designers set) means the default.
        Public Property BackColorBkg As Color
        Public Property BackColorFixed As Color
        Public Property BackColorSel As Color
        Public Property ForeColorFixed As Color
        Public Property ForeColorSel As Color
        Public Property GridColor As Color
        Public Property GridColorFixed As Color

        Public Shadows Property BorderStyle As MSFlexGridLib.BorderStyleSettings
            Get
                Return If(MyBase.BorderStyle = System.Windows.Forms.BorderStyle.None,
                          MSFlexGridLib.BorderStyleSettings.flexBorderNone,
                          MSFlexGridLib.BorderStyleSettings.flexBorderSingle)
            End Get
            Set(value As MSFlexGridLib.BorderStyleSettings)
                MyBase.BorderStyle = If(value = MSFlexGridLib.BorderStyleSettings.flexBorderNone,
                                        System.Windows.Forms.BorderStyle.None,
                                        System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Private Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub

        ' ---- layout ----
        Friend Overrides Sub Changed()
            If _vBar Is Nothing Then Return ' during the base constructor
            LayoutBars()
            Invalidate()
        End Sub

        Private ReadOnly Property RowPx As Integer
            Get
                Return Math.Max(16, Font.Height + 3) ' VB6: 240 twips for 8 pt
            End Get
        End Property

        Private Function ColPx(c As Integer) As Integer
            Return ColWidth(c) \ 15
        End Function

        Private ReadOnly Property NFixedRows As Integer
            Get
                Return Math.Min(FixedRows, Rows)
            End Get
        End Property

        Private ReadOnly Property NFixedCols As Integer
            Get
                Return Math.Max(0, Math.Min(_fixedCols, Cols))
            End Get
        End Property

        Private Function FixedWidthPx() As Integer
            Dim w = 0
            For c = 0 To NFixedCols - 1 : w += ColPx(c) : Next
            Return w
        End Function

        ''' <summary>The area for cells, without the scroll bars.</summary>
        Private Function ViewSize() As Size
            Return New Size(ClientSize.Width - If(_vBar.Visible, _vBar.Width, 0),
                            ClientSize.Height - If(_hBar.Visible, _hBar.Height, 0))
        End Function

        Private Sub LayoutBars()
            Dim totalW = 0
            For c = 0 To Cols - 1 : totalW += ColPx(c) : Next
            Dim totalH = Rows * RowPx
            Dim cw = ClientSize.Width, ch = ClientSize.Height
            Dim needH = totalW > cw
            Dim needV = totalH > ch - If(needH, _hBar.Height, 0)
            If needV AndAlso Not needH Then needH = totalW > cw - _vBar.Width
            _vBar.Visible = needV
            _hBar.Visible = needH
            Dim view = ViewSize()
            If needV Then
                _vBar.SetBounds(cw - _vBar.Width, 0, _vBar.Width, view.Height)
                Dim scrollRows = Rows - NFixedRows
                Dim shown = Math.Max(1, (view.Height - NFixedRows * RowPx) \ RowPx)
                _vBar.Minimum = 0
                _vBar.Maximum = Math.Max(0, scrollRows - 1)
                _vBar.LargeChange = shown
                _vBar.SmallChange = 1
                If _vBar.Value > Math.Max(0, scrollRows - shown) Then _vBar.Value = Math.Max(0, scrollRows - shown)
            Else
                _vBar.Value = 0
            End If
            If needH Then
                _hBar.SetBounds(0, ch - _hBar.Height, view.Width, _hBar.Height)
                Dim fixedW = FixedWidthPx()
                Dim scrollW = totalW - fixedW
                Dim shownW = Math.Max(1, view.Width - fixedW)
                _hBar.Minimum = 0
                _hBar.Maximum = Math.Max(0, scrollW - 1)
                _hBar.LargeChange = shownW
                _hBar.SmallChange = 20
                If _hBar.Value > Math.Max(0, scrollW - shownW) Then _hBar.Value = Math.Max(0, scrollW - shownW)
            Else
                _hBar.Value = 0
            End If
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Changed()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            If _boldFont IsNot Nothing Then _boldFont.Dispose()
            _boldFont = Nothing
            Changed()
        End Sub

        ''' <summary>Pixel rectangle of a cell as now scrolled.</summary>
        Private Function CellRect(r As Integer, c As Integer) As Rectangle
            Dim y = If(r < NFixedRows, r * RowPx, (r - _vBar.Value) * RowPx)
            Dim x = 0
            For i = 0 To c - 1 : x += ColPx(i) : Next
            If c >= NFixedCols Then x -= _hBar.Value
            Return New Rectangle(x, y, ColPx(c), RowPx)
        End Function

        ''' <summary>Cell under a point, or False when the point is on no cell.</summary>
        Private Function HitTest(p As Point, ByRef r As Integer, ByRef c As Integer) As Boolean
            Dim view = ViewSize()
            If p.X < 0 OrElse p.Y < 0 OrElse p.X >= view.Width OrElse p.Y >= view.Height Then Return False
            Dim fixedH = NFixedRows * RowPx
            r = If(p.Y < fixedH, p.Y \ RowPx, (p.Y - fixedH) \ RowPx + NFixedRows + _vBar.Value)
            If r >= Rows Then Return False
            Dim fixedW = FixedWidthPx()
            Dim x = If(p.X < fixedW, p.X, p.X + _hBar.Value)
            Dim left = 0
            For i = 0 To Cols - 1
                If i = NFixedCols AndAlso p.X < fixedW Then Exit For
                Dim w = ColPx(i)
                If w > 0 AndAlso x >= left AndAlso x < left + w Then
                    c = i
                    Return True
                End If
                left += w
            Next
            Return False
        End Function

        ' ---- user input ----
        Private _pressed As Boolean

        ''' <summary>
        ''' Dragging doesn't extend the selection, and the arrow keys don't move the current cell,
        ''' though both do in VB6. Only a left single press on a non-fixed cell sets Row, Col,
        ''' RowSel and ColSel.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If CanFocus Then Focus()
            _pressed = e.Button = MouseButtons.Left AndAlso e.Clicks = 1
            If Not _pressed Then Return
            Dim r, c As Integer
            ' As in VB6, a click on a fixed cell doesn't move the current cell.
            If HitTest(e.Location, r, c) AndAlso r >= NFixedRows AndAlso c >= NFixedCols Then
                _row = r : _rowSel = r
                _col = c : _colSel = c
                Changed()
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If Not _pressed Then Return
            _pressed = False
            RaiseEvent Click()
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If e.Button = MouseButtons.Left Then RaiseEvent DblClick()
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Not _vBar.Visible Then Return
            Dim maxV = Math.Max(0, _vBar.Maximum - _vBar.LargeChange + 1)
            _vBar.Value = Math.Max(0, Math.Min(maxV, _vBar.Value - Math.Sign(e.Delta) * 3))
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        ' ---- painting ----
        Private Shared Function Pick(c As Color, fallback As Color) As Color
            Return If(c.IsEmpty, fallback, c)
        End Function

        Private Function IsSelected(r As Integer, c As Integer) As Boolean
            Select Case HighLight
                Case MSFlexGridLib.HighLightSettings.flexHighlightNever : Return False
                Case MSFlexGridLib.HighLightSettings.flexHighlightWithFocus : If Not Focused Then Return False
            End Select
            If r < Math.Min(_row, _rowSel) OrElse r > Math.Max(_row, _rowSel) Then Return False
            If SelectionMode = MSFlexGridLib.SelectionModeSettings.flexSelectionByRow Then Return True
            Return c >= Math.Min(_col, _colSel) AndAlso c <= Math.Max(_col, _colSel)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            Dim view = ViewSize()
            g.Clear(Pick(BackColorBkg, SystemColors.AppWorkspace))
            If _hBar.Visible AndAlso _vBar.Visible Then
                g.FillRectangle(SystemBrushes.Control, view.Width, view.Height,
                                ClientSize.Width - view.Width, ClientSize.Height - view.Height)
            End If
            Dim fixedH = NFixedRows * RowPx, fixedW = FixedWidthPx()
            Dim firstRow = NFixedRows + _vBar.Value
            Dim lastRow = Math.Min(Rows - 1, firstRow + Math.Max(0, view.Height - fixedH) \ RowPx)
            ' Four regions: scrolling cells, fixed rows, fixed columns, the fixed corner.
            For Each fixedRow In {False, True}
                For Each fixedCol In {False, True}
                    Dim clip = Rectangle.FromLTRB(If(fixedCol, 0, fixedW), If(fixedRow, 0, fixedH),
                                                  If(fixedCol, Math.Min(fixedW, view.Width), view.Width),
                                                  If(fixedRow, Math.Min(fixedH, view.Height), view.Height))
                    If clip.Width <= 0 OrElse clip.Height <= 0 Then Continue For
                    g.SetClip(clip)
                    Dim r0 = If(fixedRow, 0, firstRow), r1 = If(fixedRow, NFixedRows - 1, lastRow)
                    Dim c0 = If(fixedCol, 0, NFixedCols), c1 = If(fixedCol, NFixedCols - 1, Cols - 1)
                    For r = r0 To r1
                        For c = c0 To c1
                            Dim rc = CellRect(r, c)
                            If rc.Width <= 0 OrElse rc.Right < clip.Left Then Continue For
                            If rc.Left > clip.Right Then Exit For
                            DrawCell(g, r, c, rc, fixedRow OrElse fixedCol)
                        Next
                    Next
                Next
            Next
            g.ResetClip()
            MyBase.OnPaint(e)
        End Sub

        Private Sub DrawCell(g As Graphics, r As Integer, c As Integer, rc As Rectangle, isFixed As Boolean)
            Dim cell = CellRows(r)(c)
            Dim sel = Not isFixed AndAlso IsSelected(r, c)
            Dim back, fore As Color
            If isFixed Then
                back = Pick(BackColorFixed, SystemColors.Control)
                fore = Pick(ForeColorFixed, SystemColors.ControlText)
            ElseIf sel Then
                back = Pick(BackColorSel, SystemColors.Highlight)
                fore = Pick(ForeColorSel, SystemColors.HighlightText)
            Else
                back = If(cell Is Nothing OrElse cell.BackColor.IsEmpty, BackColor, cell.BackColor)
                fore = ForeColor
            End If
            Using b As New SolidBrush(back)
                g.FillRectangle(b, rc)
            End Using
            If cell IsNot Nothing Then
                If cell.Picture IsNot Nothing Then
                    Dim s = cell.Picture.Size
                    Dim k = Math.Min(1.0, Math.Min(rc.Width / Math.Max(1, s.Width), rc.Height / Math.Max(1, s.Height)))
                    Dim w = CInt(s.Width * k), h = CInt(s.Height * k)
                    g.DrawImage(cell.Picture, rc.X + (rc.Width - w) \ 2, rc.Y + (rc.Height - h) \ 2, w, h)
                End If
                If cell.Text <> "" Then
                    Dim align = If(isFixed, Columns(c).FixedAlign, Columns(c).Align)
                    Dim h, v As StringAlignment
                    If align = MSFlexGridLib.AlignmentSettings.flexAlignGeneral OrElse align < 0 OrElse align > 9 Then
                        h = If(IsNumeric(cell.Text), StringAlignment.Far, StringAlignment.Near)
                        v = StringAlignment.Center
                    Else
                        h = CType(CInt(align) \ 3, StringAlignment)
                        v = CType(CInt(align) Mod 3, StringAlignment)
                    End If
                    If cell.Bold AndAlso _boldFont Is Nothing Then _boldFont = New Font(Font, FontStyle.Bold)
                    Using sf As New StringFormat(StringFormatFlags.NoWrap) With {.Alignment = h, .LineAlignment = v, .Trimming = StringTrimming.None},
                          tb As New SolidBrush(fore)
                        g.DrawString(cell.Text, If(cell.Bold, _boldFont, Font), tb,
                                     New RectangleF(rc.X + 2, rc.Y + 1, rc.Width - 4, rc.Height - 2), sf)
                    End Using
                End If
            End If
            Using p As New Pen(If(isFixed, Pick(GridColorFixed, SystemColors.ControlDark), Pick(GridColor, Color.Silver)))
                g.DrawLine(p, rc.Right - 1, rc.Top, rc.Right - 1, rc.Bottom - 1)
                g.DrawLine(p, rc.Left, rc.Bottom - 1, rc.Right - 1, rc.Bottom - 1)
            End Using
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _boldFont IsNot Nothing Then _boldFont.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Namespace MSFlexGridLib
        ' Values as in VB6's MSFlexGrid (MSFLXGRD.OCX).
        Public Enum AlignmentSettings
            flexAlignLeftTop = 0
            flexAlignLeftCenter = 1
            flexAlignLeftBottom = 2
            flexAlignCenterTop = 3
            flexAlignCenterCenter = 4
            flexAlignCenterBottom = 5
            flexAlignRightTop = 6
            flexAlignRightCenter = 7
            flexAlignRightBottom = 8
            flexAlignGeneral = 9
        End Enum

        Public Enum AllowUserResizeSettings
            flexResizeNone = 0
            flexResizeColumns = 1
            flexResizeRows = 2
            flexResizeBoth = 3
        End Enum

        Public Enum AppearanceSettings
            flexFlat = 0
            flex3D = 1
        End Enum

        Public Enum BorderStyleSettings
            flexBorderNone = 0
            flexBorderSingle = 1
        End Enum

        Public Enum FocusRectSettings
            flexFocusNone = 0
            flexFocusLight = 1
            flexFocusHeavy = 2
        End Enum

        Public Enum GridLineSettings
            flexGridNone = 0
            flexGridFlat = 1
            flexGridInset = 2
            flexGridRaised = 3
        End Enum

        Public Enum HighLightSettings
            flexHighlightNever = 0
            flexHighlightAlways = 1
            flexHighlightWithFocus = 2
        End Enum

        Public Enum SelectionModeSettings
            flexSelectionFree = 0
            flexSelectionByRow = 1
            flexSelectionByColumn = 2
        End Enum
    End Namespace

End Namespace

Namespace VisualBasic6_Support

    ''' <summary>VB6's App object: the program's folder, without the last separator.</summary>
    Public NotInheritable Class App6
        Public Shared ReadOnly Property Path As String
            Get
                ' At a drive's root this gives C: with no separator. VB6's App.Path keeps the
                ' backslash of a root folder (C:\).
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(IO.Path.DirectorySeparatorChar)
            End Get
        End Property
    End Class

End Namespace
