Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Uses the program as a person would: starts it from a licence file that Lic itself wrote,
''' answers the dialogs it opens, says phrases through its speech emulator and reads what it does.
''' </summary>
Public MustInherit Class Drive
    Implements IDisposable

    Private Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
    Private Shared ReadOnly answers As New Queue(Of Object)
    Private Shared ReadOnly handled As New HashSet(Of Form)
    Private Shared WithEvents watch As New Timer With {.Interval = 100}
    Private Shared failure As Exception
    Protected Shared ReadOnly Messages As New List(Of String)
    Protected Shared Output As New StringWriter

    ''' <summary>
    ''' What an event handler throws fails the test, as it would stop the program; but for a form
    ''' that the program closed while it loaded.
    ''' </summary>
    Shared Sub New()
        AddHandler Application.ThreadException, Sub(sender, e)
                                                    If Not TypeOf e.Exception Is ObjectDisposedException AndAlso failure Is Nothing Then failure = e.Exception
                                                End Sub
    End Sub

    Protected Sub New()
        Messages.Clear()
        answers.Clear()
        failure = Nothing
        Output = New StringWriter
        Console.SetOut(Output)
        watch.Start()
    End Sub

    ''' <summary>
    ''' What the next dialogs get: a DialogResult for a message box (OK when none is queued), an
    ''' Action(Of Form) for any other modal form, which must close it.
    ''' </summary>
    Protected Shared Sub Answer(ByVal ParamArray replies() As Object)
        For Each reply As Object In replies
            answers.Enqueue(reply)
        Next
    End Sub

    Private Shared Sub watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles watch.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Not f.Modal OrElse Not f.Visible OrElse Not handled.Add(f) Then Continue For
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(Field(f, "msgbox_text")))
                f.DialogResult = If(answers.Count > 0 AndAlso TypeOf answers.Peek() Is DialogResult, answers.Dequeue(), DialogResult.OK)
            Else
                ' Run from the dialog's own loop, so that the timer goes on to answer the dialogs
                ' this answer opens.
                Dim reply As Action(Of Form) = CType(answers.Dequeue(), Action(Of Form))
                f.BeginInvoke(New MethodInvoker(Sub() Respond(f, reply)))
            End If
        Next
    End Sub

    Private Shared Sub Respond(ByVal f As Form, ByVal reply As Action(Of Form))
        Try
            reply(f)
        Catch ex As Exception
            If failure Is Nothing Then failure = ex
            f.Close()
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            f.Close()
            f.Dispose()
        Next
        Application.DoEvents()
        If failure IsNot Nothing Then Throw New Exception("The program failed on its own", failure)
    End Sub

    Protected Shared Function Field(ByVal owner As Object, ByVal name As String) As Object
        ' A WithEvents variable keeps its value in a field named with a leading underscore.
        Return If(owner.GetType().GetField(name, Hidden), owner.GetType().GetField("_" & name, Hidden)).GetValue(owner)
    End Function

    Protected Shared Function CallPrivate(ByVal owner As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return owner.GetType().GetMethods(Hidden).First(Function(m) m.Name = name And m.GetParameters().Length = args.Length).Invoke(owner, args)
    End Function

    Protected Shared Function Mode(ByVal f As frmMain) As String
        Return Field(f, "current_speech_mode").ToString()
    End Function

    Protected Shared Function Listening(ByVal f As frmMain) As Boolean
        Return CBool(Field(f, "IsListening"))
    End Function

    ''' <summary>
    ''' A licence that Lic wrote on a first start, its evaluation begun the given days ago.
    ''' </summary>
    Protected Shared Function LicenceFile(Optional ByVal startedDaysAgo As Integer = 0) As String
        Dim writer As Lic = CType(Activator.CreateInstance(GetType(Lic), True), Lic)
        Dim path As String = CStr(Field(writer, "license_file"))
        CallPrivate(writer, "RemoveRegistryKey")
        File.Delete(path)
        writer.VerifyLicense()
        Dim ds As DataSet = CallPrivate(writer, "GetLicenseDataset")
        ds.Tables(0).Rows(0)("StartDate") = Date.Now.AddDays(-startedDaysAgo)
        CallPrivate(writer, "SaveLicenseFile", ds)
        Restart()
        Return path
    End Function

    ''' <summary>
    ''' The next Lic.License reads the licence file anew, as at a new start of the program.
    ''' </summary>
    Protected Shared Sub Restart()
        GetType(Lic).GetField("s_Lic", Hidden).SetValue(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Starts the program from an evaluation licence and no cmdGrmr.xml. The program reads its
    ''' grammar files beside the executable, which here is the test host.
    ''' </summary>
    Protected Shared Function Start(Optional ByVal withLicence As Boolean = True) As frmMain
        If withLicence Then LicenceFile()
        For Each grammar As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "gmr*.xml")
            File.Copy(grammar, Path.Combine(Application.StartupPath, Path.GetFileName(grammar)), True)
        Next
        File.Delete(Path.Combine(Application.StartupPath, clsGrammar.COMMANDMODE_DATA_FILENAME))
        Dim f As New frmMain
        Try
            f.Show()
        Catch ex As NullReferenceException When f.IsDisposed
            ' The program closed while it started; Mono then fails to give the gone window its menu.
        End Try
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Types each phrase into the speech emulator and presses its button, the emulator being the
    ''' active window as a person's click makes it.
    ''' </summary>
    Protected Shared Function Say(ByVal ParamArray phrases() As String) As frmEmulate
        Dim emulator As frmEmulate = Application.OpenForms.OfType(Of frmEmulate)().Last()
        emulator.Activate()
        Dim until As Date = Date.Now.AddSeconds(3)
        While Form.ActiveForm IsNot emulator And Date.Now < until
            Wait(50)
        End While
        For Each phrase As String In phrases
            emulator.txtPhrase.Text = phrase
            emulator.btnRecognize.PerformClick()
            Application.DoEvents()
        Next
        Return emulator
    End Function

    ''' <summary>
    ''' Picks the file in an open or save dialog as a person types its name there.
    ''' </summary>
    Protected Shared Sub Choose(ByVal dialog As Form, ByVal file As String)
        dialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
        dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" Or b.Text = "Save").PerformClick()
    End Sub

    ''' <summary>
    ''' Clicks with the X pointer (xdotool) while the action runs, then elsewhere, which closes a
    ''' menu that holds the program until then.
    ''' </summary>
    Protected Shared Sub ClickThenCloseMenu(ByVal action As Action, ByVal ParamArray clicks() As String)
        Dim person As New Threading.Thread(Sub()
                                               For Each click As String In clicks.Concat({"mousemove 1 1 click 1"})
                                                   Threading.Thread.Sleep(700)
                                                   Process.Start("xdotool", click).WaitForExit()
                                               Next
                                           End Sub)
        person.Start()
        action()
        While person.IsAlive
            Wait(50)
        End While
    End Sub

    Protected Shared Sub Wait(ByVal milliseconds As Integer)
        Dim until As Date = Date.Now.AddMilliseconds(milliseconds)
        While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub
End Class
