' Stand-in for VBLibrary, the VB6 migration library the upgraded screens are built on: VB6Form and
' the VB6-style members the code calls, over plain Windows Forms.
Namespace VBLibrary

    ''' <summary>Base of every screen: VB6 form events and members over a Windows Forms Form.</summary>
    Public Class VB6Form
        Inherits Form

        Protected ObjectIsInitializing As Boolean

        Public Shadows Event Activate()
        Public Event QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short)
        Public Event Unload(ByRef Cancel As Short)

        ''' <summary>Builds the controls; the derived screen's New calls it.</summary>
        Protected Overridable Sub InitializeComponents()
        End Sub

        Protected Overrides Sub OnActivated(ByVal e As EventArgs)
            MyBase.OnActivated(e)
            RaiseEvent Activate()
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            Dim cancel As Short = 0
            Dim modo As Short = If(e.CloseReason = CloseReason.UserClosing, 0S, 1S)
            RaiseEvent QueryUnload(cancel, modo)
            If cancel = 0 Then RaiseEvent Unload(cancel)
            e.Cancel = cancel <> 0
            MyBase.OnFormClosing(e)
        End Sub

        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = value
            End Set
        End Property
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
    End Module

End Namespace
