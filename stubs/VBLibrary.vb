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
        VB6Opaque = 1
    End Enum

    Public Enum VB6AppearanceConstants
        Flat = 0
        vb6AppearanceFlat = 0
        VB6Flat = 0
        vbFlat = 0
        VB63D = 1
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

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            Dim codigo As Short = CShort(e.KeyCode)
            Dim shift As Short = CShort(CInt(e.Modifiers) >> 16)
            RaiseEvent KeyDown(codigo, shift)
            If codigo = 0 Then e.Handled = True
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            Dim cancel As Short = 0
            Dim modo As Short = If(e.CloseReason = CloseReason.UserClosing, 0S, 1S)
            RaiseEvent QueryUnload(cancel, modo)
            If cancel = 0 Then RaiseEvent Unload(cancel)
            e.Cancel = cancel <> 0
            MyBase.OnFormClosing(e)
        End Sub

        ''' <summary>VB6 Show: 1 shows the form modally.</summary>
        Public Overloads Sub Show(ByVal Modal As Integer, Optional ByVal OwnerForm As Object = Nothing)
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

        Public Property MousePointer As VBRUN.MousePointerConstants
            Get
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
                FormBorderStyle = If(value = VBRUN.FormBorderStyleConstants.vbSizable, FormBorderStyle.Sizable, FormBorderStyle.FixedSingle)
            End Set
        End Property
    End Class

    ''' <summary>Base of the maker's user controls (toolbar, selector, pick list).</summary>
    Public Class VB6UserControl
        Inherits UserControl
        Implements ISupportInitialize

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
                For Each evento As String In {"Click", "DblClick"}
                    Dim ev As EventInfo = c.GetType().GetEvent(evento)
                    If ev Is Nothing Then Continue For
                    Dim r As New Repasse With {.Controle = c, .Metodo = c.Name.Substring(0, p) & "_" & evento, .Indice = indice}
                    ev.AddEventHandler(c, [Delegate].CreateDelegate(ev.EventHandlerType, r, "Dispara"))
                Next
            Next
        End Sub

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

        Public ClipMode As MSMask.ClipModeConstants
        ''' <summary>VB6's display format when the box has no focus; kept, the mask shows the value.</summary>
        Public Format As String

        Public Event Change()
        Public Shadows Event KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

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

        Public BackStyle As VB6BackStyleConstants
        Public Appearance As VB6AppearanceConstants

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

    Public Class VB6CommandButton
        Inherits Button

        Public Shadows Event Click()

        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent Click()
        End Sub

        Public Property Picture As Image
            Get
                Return Image
            End Get
            Set(ByVal value As Image)
                Image = value
            End Set
        End Property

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

        Public Property ListIndex As Integer
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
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

    Public Class VB6Frame
        Inherits GroupBox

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

        Public TabCaptionAlignment As StringAlignment
        Public TabMaxWidth As Single

        Public Property Tab As Integer
            Get
                Return SelectedIndex
            End Get
            Set(ByVal value As Integer)
                SelectedIndex = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class VB6Node
        Inherits TreeNode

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
            Dim n As New VB6Node With {.Name = Key, .Text = Text}
            Dim destino As TreeNodeCollection = mArvore.Nodes
            If Relative IsNot Nothing AndAlso CStr(Relative) <> "" Then
                Dim rel As TreeNode = mArvore.Nodes.Find(CStr(Relative), True)(0)
                destino = If(Relationship = 4, rel.Nodes, If(rel.Parent Is Nothing, mArvore.Nodes, rel.Parent.Nodes))
            End If
            destino.Add(n)
            Return n
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return mArvore.GetNodeCount(True)
            End Get
        End Property
    End Class

    ''' <summary>NodeClick follows each click on a node and each selection by keyboard or code.</summary>
    Public Class VB6TreeView
        Inherits TreeView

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
            Return MsgBox(Prompt, Buttons, Title)
        End Function

        ''' <summary>VB6 Format: in a date, mm is the month and nn or mm after h the minutes.</summary>
        Public Function Format6(ByVal Expression As Object, Optional ByVal Style As String = "", Optional ByVal DayOfWeek As Integer = 0, Optional ByVal WeekOfYear As Integer = 0) As String
            If Expression Is Nothing OrElse IsDBNull(Expression) Then Return ""
            If TypeOf Expression Is String AndAlso CStr(Expression) = "" Then Return ""
            If TypeOf Expression Is Date OrElse (TypeOf Expression Is String AndAlso IsDate(Expression) AndAlso Style.ToLower().Contains("yy")) Then
                Dim d As Date = CDate(Expression)
                Dim f As String = Text.RegularExpressions.Regex.Replace(Style, "(h+[^a-z]*)mm", "$1nn", Text.RegularExpressions.RegexOptions.IgnoreCase)
                f = f.Replace("mm", "MM").Replace("nn", "mm").Replace("hh", "HH").Replace("/", "\/")
                Return d.ToString(f, CultureInfo.CurrentCulture)
            End If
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
    End Module

    Public Module ConstantesVb
        Public Const vbKeyReturn As Short = 13
    End Module

    Public Module VB6VariantMethods
        Public Function DateDiff6(ByVal Interval As String, ByVal Date1 As Object, ByVal Date2 As Object, Optional ByVal DayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional ByVal WeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As Long
            Return DateDiff(Interval, CDate(Date1), CDate(Date2), DayOfWeek, WeekOfYear)
        End Function

        Public Function Chr6(ByVal CharCode As Short) As String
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
            vbComboDropdown = 0
            vbComboDropdownList = 2
        End Enum

        Public Enum AlignConstants
            vbAlignNone = 0
            vbAlignTop = 1
        End Enum

        Public Enum FormBorderStyleConstants
            vbBSNone = 0
            FixedSingle = 1
            vbFixedSingle = 1
            vbSizable = 2
        End Enum

        Public Enum ScaleModeConstants
            vbTwips = 1
            vbPixels = 3
        End Enum

        Public Enum ScrollBarConstants
            vbSBNone = 0
            VbVertical = 2
        End Enum
    End Namespace

    Namespace MSMask
        Public Enum ClipModeConstants
            mskIncludeLiterals = 0
            mskExcludeLiterals = 1
            mskExcludePrompt = 1
        End Enum
    End Namespace

    Namespace MSComctlLib
        Public Enum LabelEditConstants
            TvwAutomatic = 0
            TvwManual = 1
        End Enum
    End Namespace

End Namespace
