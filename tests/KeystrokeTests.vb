''' <summary>
''' Replays a recorded keystroke list into a focused text box; Shift must stay down across A, and
''' the unknown key and plain command pass, giving "A1".
''' </summary>
Public Class KeystrokeTests
    Inherits Drive

    <Fact>
    Public Sub ReplayHoldsShiftAcrossKeysAndPassesOverWhatNamesNoKey()
        Dim box As New TextBox
        Dim window As New Form
        window.Controls.Add(box)
        window.Show()
        Wait(500)
        box.Focus()
        frmMain.ReplayKeyStrokes("keydn*ShiftKey,keydn*A,keyup*A,keyup*ShiftKey,keydn*NoSuchKey,keyup*NoSuchKey,Dummy Command,keydn*D1,keyup*D1,")
        Wait(500)
        Assert.Equal("A1", box.Text)
    End Sub
End Class
