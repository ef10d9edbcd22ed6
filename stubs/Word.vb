' Stand-in for Microsoft Word (Word), which can't be had here. Documents are held as text: Open
' reads a file as text, Add makes an empty one, Selection.TypeText appends to the active document,
' Save writes it back, and Paragraphs are split at CR. Close and Quit take SaveChanges and raise
' their events. Visible and Activate show nothing. The interfaces are shaped as the interop shapes
' them, so that a method and an event of one name stand together and New Application works.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Word

    Public Interface _Application
        ReadOnly Property Documents() As Documents
        ReadOnly Property Selection() As Selection
        Property Visible() As Boolean
        Sub Activate()
        Sub Quit(Optional ByRef SaveChanges As Object = Nothing)
    End Interface

    Public Interface ApplicationEvents4_Event
        Event Quit()
    End Interface

    <ComImport(), Guid("00020970-0000-0000-C000-000000000046"), CoClass(GetType(ApplicationClass))>
    Public Interface Application
        Inherits _Application, ApplicationEvents4_Event
    End Interface

    Public Class ApplicationClass
        Implements Application

        Public Event ApplicationEvents4_Event_Quit() Implements ApplicationEvents4_Event.Quit
        Private ReadOnly docs As New Documents
        Private ReadOnly sel As New Selection(docs)

        Public ReadOnly Property Documents() As Documents Implements _Application.Documents
            Get
                Return docs
            End Get
        End Property

        Public ReadOnly Property Selection() As Selection Implements _Application.Selection
            Get
                Return sel
            End Get
        End Property

        Public Property Visible() As Boolean Implements _Application.Visible

        Public Sub Activate() Implements _Application.Activate
        End Sub

        Public Sub Quit(Optional ByRef SaveChanges As Object = Nothing) Implements _Application.Quit
            For Each doc As DocumentClass In docs.Held.ToArray()
                doc.Close(SaveChanges)
            Next
            RaiseEvent ApplicationEvents4_Event_Quit()
        End Sub
    End Class

    Public Class Documents
        Friend ReadOnly Held As New List(Of DocumentClass)

        Public Function Add() As Document
            Return Keep(New DocumentClass(Me, ""))
        End Function

        Public Function Open(ByRef FileName As Object) As Document
            Dim doc As New DocumentClass(Me, CStr(FileName))
            doc.Text.Append(File.ReadAllText(doc.FullName))
            Return Keep(doc)
        End Function

        Public ReadOnly Property Count() As Integer
            Get
                Return Held.Count
            End Get
        End Property

        Private Function Keep(ByVal doc As DocumentClass) As Document
            Held.Add(doc)
            Return doc
        End Function
    End Class

    Public Class Selection
        Private ReadOnly docs As Documents

        Friend Sub New(ByVal docs As Documents)
            Me.docs = docs
        End Sub

        ''' <summary>
        ''' Appends to the active document, the last one opened that is still open.
        ''' </summary>
        Public Sub TypeText(ByVal Text As String)
            Dim doc As DocumentClass = docs.Held(docs.Held.Count - 1)
            doc.Text.Append(Text)
            doc.Saved = False
        End Sub
    End Class

    Public Interface _Document
        ReadOnly Property Saved() As Boolean
        ReadOnly Property Paragraphs() As Paragraphs
        Sub Save()
        Sub Close(Optional ByRef SaveChanges As Object = Nothing)
    End Interface

    Public Interface DocumentEvents2_Event
        Event Close()
    End Interface

    <ComImport(), Guid("0002096B-0000-0000-C000-000000000046"), CoClass(GetType(DocumentClass))>
    Public Interface Document
        Inherits _Document, DocumentEvents2_Event
    End Interface

    Public Class DocumentClass
        Implements Document

        Public Event DocumentEvents2_Event_Close() Implements DocumentEvents2_Event.Close
        Friend FullName As String
        Friend ReadOnly Text As New System.Text.StringBuilder
        Private ReadOnly docs As Documents
        Private isSaved As Boolean = True

        Friend Sub New(ByVal docs As Documents, ByVal FullName As String)
            Me.docs = docs
            Me.FullName = FullName
        End Sub

        Public Property Saved() As Boolean Implements _Document.Saved
            Get
                Return isSaved
            End Get
            Friend Set(ByVal value As Boolean)
                isSaved = value
            End Set
        End Property

        Public ReadOnly Property Paragraphs() As Paragraphs Implements _Document.Paragraphs
            Get
                Return New Paragraphs(Text.ToString())
            End Get
        End Property

        ''' <summary>
        ''' A document that has no file yet asks for one, as Word's Save does.
        ''' </summary>
        Public Sub Save() Implements _Document.Save
            If FullName = "" Then
                Using dlg As New SaveFileDialog
                    If dlg.ShowDialog() <> DialogResult.OK Then Throw New IOException("The document was not saved.")
                    FullName = dlg.FileName
                End Using
            End If
            File.WriteAllText(FullName, Text.ToString())
            isSaved = True
        End Sub

        ''' <summary>
        ''' SaveChanges True saves, False discards, and a missing one asks when there are changes;
        ''' Cancel there leaves the document open.
        ''' </summary>
        Public Sub Close(Optional ByRef SaveChanges As Object = Nothing) Implements _Document.Close
            If SaveChanges Is Nothing OrElse TypeOf SaveChanges Is System.Reflection.Missing Then
                If Not isSaved Then
                    Dim answer As DialogResult = MessageBox.Show("Do you want to save the changes to " & If(FullName = "", "the new document", Path.GetFileName(FullName)) & "?", "Word", MessageBoxButtons.YesNoCancel)
                    If answer = DialogResult.Cancel Then Throw New OperationCanceledException("Closing was cancelled.")
                    If answer = DialogResult.Yes Then Save()
                End If
            ElseIf CBool(SaveChanges) Then
                Save()
            End If
            docs.Held.Remove(Me)
            RaiseEvent DocumentEvents2_Event_Close()
        End Sub
    End Class

    Public Class Paragraphs
        Private ReadOnly parts As New List(Of Paragraph)

        ''' <summary>
        ''' Each paragraph keeps its closing CR, as Word's paragraph mark.
        ''' </summary>
        Friend Sub New(ByVal text As String)
            Dim start As Integer = 0
            While start < text.Length
                Dim cr As Integer = text.IndexOf(ControlChars.Cr, start)
                Dim stop_at As Integer = If(cr < 0, text.Length, cr + 1)
                parts.Add(New Paragraph(text.Substring(start, stop_at - start)))
                start = stop_at
            End While
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return parts.Count
            End Get
        End Property

        ''' <summary>
        ''' Word collections start at 1.
        ''' </summary>
        Public Function Item(ByVal Index As Integer) As Paragraph
            Return parts(Index - 1)
        End Function
    End Class

    Public Class Paragraph
        Public ReadOnly Range As Range

        Friend Sub New(ByVal text As String)
            Range = New Range(text)
        End Sub
    End Class

    Public Class Range
        Public ReadOnly Text As String

        Friend Sub New(ByVal text As String)
            Me.Text = text
        End Sub
    End Class

End Namespace
