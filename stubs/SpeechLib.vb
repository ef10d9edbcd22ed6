' Stand-in for the SAPI 5 speech recognizer (SpeechLib), which can't be had here. One shared
' recognizer serves every SpSharedRecoContext. Grammars load SAPI XML files (GRAMMAR, RULE, P, L, O)
' and take dynamic rules. With no audio device, speech reaches it only through
' Recognizer.EmulateRecognition, the SAPI call behind a text emulator, so AudioLevel, Interference
' and Hypothesis are never raised. The engine's own dialogs print what they would show.
Imports System.IO
Imports System.Xml

Namespace SpeechLib

    Public Enum SpeechRecoEvents
        SREAllEvents = 393215
    End Enum

    Public Enum SpeechLoadOption
        SLOStatic = 0
        SLODynamic = 1
    End Enum

    Public Enum SpeechRuleState
        SGDSInactive = 0
        SGDSActive = 1
    End Enum

    Public Enum SpeechRuleAttributes
        SRATopLevel = 1
    End Enum

    Public Enum SpeechGrammarWordType
        SGLexical = 1
    End Enum

    Public Enum SpeechRecognitionType
        SRTEmulated = 2
    End Enum

    Public Enum SpeechInterference
        SINone = 0
        SINoise = 1
        SINoSignal = 2
        SITooLoud = 3
        SITooQuiet = 4
        SITooFast = 5
        SITooSlow = 6
    End Enum

    Public Class SpSharedRecoContext
        Public Event Recognition(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal RecognitionType As SpeechRecognitionType, ByVal Result As ISpeechRecoResult)
        Public Event FalseRecognition(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal Result As ISpeechRecoResult)
        Public Event AudioLevel(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal Level As Integer)
        Public Event Hypothesis(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal Result As ISpeechRecoResult)
        Public Event Interference(ByVal StreamNumber As Integer, ByVal StreamPosition As Object, ByVal Interference As SpeechInterference)

        Public EventInterests As SpeechRecoEvents
        Friend ReadOnly Grammars As New List(Of ISpeechRecoGrammar)

        Public Sub New()
            Recognizer.Contexts.Add(Me)
        End Sub

        Public ReadOnly Property Recognizer() As SpSharedRecognizer
            Get
                Return SpSharedRecognizer.Instance
            End Get
        End Property

        Public Function CreateGrammar() As ISpeechRecoGrammar
            Dim grmr As New ISpeechRecoGrammar
            Grammars.Add(grmr)
            Return grmr
        End Function

        ''' <summary>
        ''' A context whose owner has let go of it (no Recognition handler left) hears nothing, as
        ''' a released SAPI context.
        ''' </summary>
        Friend ReadOnly Property IsHeld() As Boolean
            Get
                Return RecognitionEvent IsNot Nothing
            End Get
        End Property

        Friend Sub RaiseRecognition(ByVal Result As ISpeechRecoResult)
            ' StreamNumber is always 1 and StreamPosition always 0 in this stub, whereas SAPI
            ' passes the number and position of the audio stream the phrase came from.
            RaiseEvent Recognition(1, 0, SpeechRecognitionType.SRTEmulated, Result)
        End Sub

        Friend Sub RaiseFalseRecognition(ByVal Result As ISpeechRecoResult)
            RaiseEvent FalseRecognition(1, 0, Result)
        End Sub
    End Class

    Public Class SpSharedRecognizer
        Friend Shared ReadOnly Instance As New SpSharedRecognizer
        Friend ReadOnly Contexts As New List(Of SpSharedRecoContext)
        Private Shared ReadOnly UITypes() As String = {"AddRemoveWord", "UserTraining", "MicTraining", "RecoProfileProperties", "AudioProperties", "AudioVolume", "EngineProperties"}

        Public Function IsUISupported(ByVal TypeOfUI As String, Optional ByRef ExtraData As Object = Nothing) As Boolean
            ' The answer comes from a fixed list and ExtraData is ignored, whereas SAPI asks the
            ' running engine which of its dialogs it offers.
            Return Array.IndexOf(UITypes, TypeOfUI) >= 0
        End Function

        Public Sub DisplayUI(ByVal hWndParent As Integer, ByVal Title As String, ByVal TypeOfUI As String, Optional ByRef ExtraData As Object = Nothing)
            Console.WriteLine("Speech UI '" & Title & "' (" & TypeOfUI & "): " & Convert.ToString(ExtraData))
        End Sub

        ''' <summary>
        ''' Hears the text as if spoken: the first active rule of any held context that matches all
        ''' the words wins, else dictation where it is active, else a false recognition. A phrase
        ''' heard as typed has full engine confidence.
        ''' </summary>
        Public Sub EmulateRecognition(ByVal TextElements As Object)
            Dim words() As String = Convert.ToString(TextElements).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            Dim held As List(Of SpSharedRecoContext) = Contexts.FindAll(Function(c) c.IsHeld)
            For Each ctx As SpSharedRecoContext In held
                For Each grmr As ISpeechRecoGrammar In ctx.Grammars
                    For Each rule As ISpeechGrammarRule In grmr.Rules.Items
                        Dim matched As List(Of String) = Nothing
                        If rule.Active Then matched = rule.Body.Match(words, 0).Find(Function(m) m.Count = words.Length)
                        If matched IsNot Nothing AndAlso words.Length > 0 Then
                            ctx.RaiseRecognition(New ISpeechRecoResult(rule.Name, matched))
                            Return
                        End If
                    Next
                Next
            Next
            For Each ctx As SpSharedRecoContext In held
                If words.Length > 0 AndAlso ctx.Grammars.Exists(Function(g) g.DictationActive) Then
                    ctx.RaiseRecognition(New ISpeechRecoResult("", New List(Of String)(words)))
                    Return
                End If
            Next
            For Each ctx As SpSharedRecoContext In held
                ctx.RaiseFalseRecognition(New ISpeechRecoResult("", New List(Of String)(words)))
            Next
        End Sub
    End Class

    Public Class ISpeechRecoGrammar
        Friend DictationActive As Boolean
        Public ReadOnly Rules As New ISpeechGrammarRules

        ''' <summary>
        ''' Replaces every rule of the grammar with the file's. A rule with a TOPLEVEL attribute is
        ''' top-level; all start inactive.
        ''' </summary>
        Public Sub CmdLoadFromFile(ByVal FileName As String, Optional ByVal LoadOption As SpeechLoadOption = SpeechLoadOption.SLOStatic)
            Dim doc As New XmlDocument
            Using fs As FileStream = File.OpenRead(FileName)
                doc.Load(fs)
            End Using
            Rules.Items.Clear()
            For Each el As XmlElement In doc.DocumentElement.SelectNodes("RULE")
                Dim rule As New ISpeechGrammarRule(el.GetAttribute("NAME"), CInt(Val(el.GetAttribute("ID"))), el.HasAttribute("TOPLEVEL"))
                rule.Body = RuleNode.Read(el, "P"c)
                Rules.Items.Add(rule)
            Next
        End Sub

        ''' <summary>
        ''' Rule id 0 stands for every top-level rule.
        ''' </summary>
        Public Sub CmdSetRuleIdState(ByVal RuleId As Integer, ByVal State As SpeechRuleState)
            For Each rule As ISpeechGrammarRule In Rules.Items
                If rule.Id = RuleId Or (RuleId = 0 And rule.TopLevel) Then rule.Active = State <> SpeechRuleState.SGDSInactive
            Next
        End Sub

        Public Sub CmdSetRuleState(ByVal Name As String, ByVal State As SpeechRuleState)
            For Each rule As ISpeechGrammarRule In Rules.Items
                If rule.Name = Name Then rule.Active = State <> SpeechRuleState.SGDSInactive
            Next
        End Sub

        Public Sub DictationSetState(ByVal State As SpeechRuleState)
            DictationActive = State <> SpeechRuleState.SGDSInactive
        End Sub
    End Class

    Public Class ISpeechGrammarRules
        Friend ReadOnly Items As New List(Of ISpeechGrammarRule)

        Public Function Add(ByVal RuleName As String, ByVal Attributes As SpeechRuleAttributes, Optional ByVal RuleId As Integer = 0) As ISpeechGrammarRule
            Dim rule As New ISpeechGrammarRule(RuleName, RuleId, (Attributes And SpeechRuleAttributes.SRATopLevel) <> 0)
            rule.Body = New RuleNode("L"c)
            Items.Add(rule)
            Return rule
        End Function

        ''' <summary>
        ''' Rules are matched as soon as they are added, so there is nothing left to compile.
        ''' </summary>
        Public Sub Commit()
        End Sub
    End Class

    Public Class ISpeechGrammarRule
        Public ReadOnly Name As String
        Friend ReadOnly Id As Integer
        Friend ReadOnly TopLevel As Boolean
        Friend Active As Boolean
        Friend Body As RuleNode

        Friend Sub New(ByVal Name As String, ByVal Id As Integer, ByVal TopLevel As Boolean)
            Me.Name = Name
            Me.Id = Id
            Me.TopLevel = TopLevel
        End Sub

        Public ReadOnly Property InitialState() As ISpeechGrammarRuleState
            Get
                Return New ISpeechGrammarRuleState(Body)
            End Get
        End Property
    End Class

    Public Class ISpeechGrammarRuleState
        Private ReadOnly choices As RuleNode

        Friend Sub New(ByVal choices As RuleNode)
            Me.choices = choices
        End Sub

        ''' <summary>
        ''' Each transition from the initial state to the end is one more way to say the rule: the
        ''' words, split at the separators, in order.
        ''' </summary>
        Public Sub AddWordTransition(ByVal DestState As ISpeechGrammarRuleState, ByVal Words As String, ByVal Separators As String, ByVal Type As SpeechGrammarWordType, ByVal PropertyName As String, ByVal PropertyId As Integer, ByRef PropertyValue As Object)
            ' DestState, Type and the property arguments are ignored here, so each call adds one
            ' more whole path from the rule's start to its end. SAPI instead links the words to
            ' DestState, reaching the end only when DestState is Nothing, and attaches the
            ' property to the result.
            Dim phrase As New RuleNode("P"c)
            For Each w As String In Words.Split(Separators.ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
                phrase.Items.Add(New RuleNode("W"c, w))
            Next
            choices.Items.Add(phrase)
        End Sub
    End Class

    ''' <summary>
    ''' A piece of a rule: a word (W), a sequence (P), a choice (L) or an optional part (O).
    ''' </summary>
    Friend Class RuleNode
        Public ReadOnly Kind As Char
        Public ReadOnly Word As String
        Public ReadOnly Items As New List(Of RuleNode)

        Public Sub New(ByVal Kind As Char, Optional ByVal Word As String = "")
            Me.Kind = Kind
            Me.Word = Word
        End Sub

        Public Shared Function Read(ByVal el As XmlNode, ByVal Kind As Char) As RuleNode
            Dim node As New RuleNode(Kind)
            ' Only text and P, L and O children are read. Any other element in a rule, such as
            ' RULEREF, adds nothing here, although it has meaning in SAPI's XML grammar format.
            For Each child As XmlNode In el.ChildNodes
                If child.NodeType = XmlNodeType.Text Then
                    For Each w As String In child.Value.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                        node.Items.Add(New RuleNode("W"c, w))
                    Next
                ElseIf child.Name = "P" Or child.Name = "L" Or child.Name = "O" Then
                    node.Items.Add(Read(child, child.Name.Chars(0)))
                End If
            Next
            Return node
        End Function

        ''' <summary>
        ''' Every way this node can take words from position pos on, each as the grammar's words.
        ''' </summary>
        Public Function Match(ByVal words() As String, ByVal pos As Integer) As List(Of List(Of String))
            Dim ways As New List(Of List(Of String))
            Select Case Kind
                Case "W"c
                    If pos < words.Length AndAlso String.Equals(words(pos), Word, StringComparison.OrdinalIgnoreCase) Then ways.Add(New List(Of String)(New String() {Word}))
                Case "L"c
                    For Each item As RuleNode In Items
                        ways.AddRange(item.Match(words, pos))
                    Next
                Case Else
                    ways.Add(New List(Of String))
                    For Each item As RuleNode In Items
                        Dim longer As New List(Of List(Of String))
                        For Each way As List(Of String) In ways
                            For Each more As List(Of String) In item.Match(words, pos + way.Count)
                                longer.Add(New List(Of String)(way.Concat(more)))
                            Next
                        Next
                        ways = longer
                    Next
                    If Kind = "O"c Then ways.Insert(0, New List(Of String))
            End Select
            Return ways
        End Function
    End Class

    Public Class ISpeechRecoResult
        Public ReadOnly PhraseInfo As ISpeechPhraseInfo

        Friend Sub New(ByVal RuleName As String, ByVal Words As List(Of String))
            PhraseInfo = New ISpeechPhraseInfo(RuleName, Words)
        End Sub
    End Class

    Public Class ISpeechPhraseInfo
        Public ReadOnly Rule As ISpeechPhraseRule
        Public ReadOnly Elements As New List(Of ISpeechPhraseElement)

        Friend Sub New(ByVal RuleName As String, ByVal Words As List(Of String))
            Rule = New ISpeechPhraseRule(RuleName)
            For Each w As String In Words
                Elements.Add(New ISpeechPhraseElement(w))
            Next
        End Sub

        Public Function GetText() As String
            ' This stub takes no arguments and always joins every element with one space. SAPI's
            ' GetText takes optional start, count and replacement arguments and spaces words by
            ' their display attributes.
            Return String.Join(" ", Elements.Select(Function(e) e.DisplayText))
        End Function
    End Class

    Public Class ISpeechPhraseRule
        Public ReadOnly Name As String

        Friend Sub New(ByVal Name As String)
            Me.Name = Name
        End Sub
    End Class

    Public Class ISpeechPhraseElement
        Public ReadOnly DisplayText As String
        Public ReadOnly EngineConfidence As Single = 1

        Friend Sub New(ByVal DisplayText As String)
            Me.DisplayText = DisplayText
        End Sub
    End Class

End Namespace
