''' <summary>
''' Drives the main form and checks what its agent does, as read from the Output text. One test
''' clears that text, then clicks Hide, Show and Merlin. It expects the genie to stop and hide, stop
''' and show, then give way to Merlin, who speaks. The other counts the context menu's Popup events,
''' which should be one after a right click sent at a screen point ten pixels into the agent, and
''' two after the Context menu item is clicked.
''' </summary>
Public Class AgentTests
    Inherits Drive

    <Fact>
    Public Sub AgentMenuHidesShowsAndChangesTheCharacter()
        Dim f As frmMain = Start()
        Output.GetStringBuilder().Clear()
        f.mnuHideAgent.PerformClick()
        f.mnuShowAgent.PerformClick()
        f.mnuMerlin.PerformClick()
        Dim done As String = Output.ToString().Replace(vbCr, "")
        Assert.StartsWith("genie stops all" & vbLf & "genie hides" & vbLf & "genie stops all" & vbLf & "genie shows", done)
        Assert.Contains("genie stops all" & vbLf & "genie hides" & vbLf & "merlin shows", done)
        Assert.Contains("merlin speaks: I am under your control.", done)
    End Sub

    <Fact>
    Public Sub RightClickOnTheAgentAndTheContextMenuItemOpenTheContextMenu()
        Dim f As frmMain = Start()
        Dim opened As Integer = 0
        AddHandler f.ctxtMain.Popup, Sub() opened += 1
        f.Activate()
        Wait(300)
        Dim at As Drawing.Point = f.agentMain.PointToScreen(New Drawing.Point(10, 10))
        ClickThenCloseMenu(Sub() Wait(100), "mousemove " & at.X & " " & at.Y & " click 3")
        Assert.Equal(1, opened)
        ClickThenCloseMenu(Sub() f.mnuContext.PerformClick())
        Assert.Equal(2, opened)
    End Sub
End Class
