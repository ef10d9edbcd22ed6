' Stand-in for Microsoft Agent (AgentObjects, AxAgentObjects), which can't be had here. The control
' is a plain control on the form; characters are loaded by id, and each thing a character does is
' printed to standard output. A mouse click on the control raises ClickEvent (button 1 left, 2
' right) at screen coordinates, as a click on the character does.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace AgentObjects

    Public Class IAgentCtlRequest
    End Class

    Public Class IAgentCtlCharacters
        Private ReadOnly loaded As New Dictionary(Of String, IAgentCtlCharacterEx)

        ''' <summary>
        ''' An id that is already loaded can't be loaded again.
        ''' </summary>
        Public Function Load(ByVal CharacterID As String, Optional ByVal LoadKey As Object = Nothing) As IAgentCtlRequest
            loaded.Add(CharacterID, New IAgentCtlCharacterEx(IO.Path.GetFileNameWithoutExtension(Convert.ToString(LoadKey))))
            Return New IAgentCtlRequest
        End Function

        Public Sub Unload(ByVal CharacterID As String)
            loaded.Remove(CharacterID)
        End Sub

        Public Function Character(ByVal CharacterID As String) As IAgentCtlCharacterEx
            Return loaded(CharacterID)
        End Function
    End Class

    Public Class IAgentCtlCharacterEx
        Public ReadOnly Name As String
        Public AutoPopupMenu As Boolean = True
        Public Left As Short
        Public Top As Short

        Friend Sub New(ByVal Name As String)
            Me.Name = Name
        End Sub

        Private Function Does(ByVal what As String) As IAgentCtlRequest
            Console.WriteLine(Name & " " & what)
            Return New IAgentCtlRequest
        End Function

        Public Function Show(Optional ByVal Fast As Object = Nothing) As IAgentCtlRequest
            Return Does("shows at " & Left & "," & Top)
        End Function

        Public Function Hide(Optional ByVal Fast As Object = Nothing) As IAgentCtlRequest
            Return Does("hides")
        End Function

        Public Function Play(ByVal Animation As String) As IAgentCtlRequest
            Return Does("plays " & Animation)
        End Function

        Public Function Speak(Optional ByVal Text As Object = Nothing, Optional ByVal Url As Object = Nothing) As IAgentCtlRequest
            Return Does("speaks: " & Convert.ToString(Text))
        End Function

        Public Function Think(ByVal Text As String) As IAgentCtlRequest
            Return Does("thinks: " & Text)
        End Function

        Public Function GestureAt(ByVal x As Short, ByVal y As Short) As IAgentCtlRequest
            Return Does("gestures at " & x & "," & y)
        End Function

        Public Sub StopAll(Optional ByVal Types As Object = Nothing)
            Does("stops all")
        End Sub
    End Class

End Namespace

Namespace AxAgentObjects

    Public Class _AgentEvents_ClickEvent
        Public button As Short
        Public shift As Short
        Public x As Short
        Public y As Short
    End Class

    Public Delegate Sub _AgentEvents_ClickEventHandler(ByVal sender As Object, ByVal e As _AgentEvents_ClickEvent)

    Public Class AxAgent
        Inherits Control
        Implements ISupportInitialize

        Public Event ClickEvent As _AgentEvents_ClickEventHandler
        Public ReadOnly Characters As New AgentObjects.IAgentCtlCharacters

        Public Sub New()
            BackColor = System.Drawing.SystemColors.ControlDark
        End Sub

        ''' <summary>
        ''' The ActiveX state of the real control; this one keeps none.
        ''' </summary>
        Public Property OcxState() As AxHost.State

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim at As System.Drawing.Point = PointToScreen(e.Location)
            Dim args As New _AgentEvents_ClickEvent
            args.button = If(e.Button = MouseButtons.Right, 2S, 1S)
            args.x = CShort(at.X)
            args.y = CShort(at.Y)
            RaiseEvent ClickEvent(Me, args)
        End Sub
    End Class

End Namespace
