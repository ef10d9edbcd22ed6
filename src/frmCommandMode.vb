Option Strict Off
Option Explicit On 

Imports System.Windows.Forms

Public Class frmCommandMode
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Update edits the selected mode, Add creates a new one, and None is read-only browsing.
    ''' </summary>
    Private Enum SaveType
        Update
        Add
        None
    End Enum

    Private SaveMode As SaveType

    ''' <summary>
    ''' In None both fields are read-only and only Add and Refresh stay usable.
    ''' </summary>
    Private Sub EnableDisableButtons()

        Select Case Me.SaveMode

            Case SaveType.Add
                Me.btnAdd.Enabled = False
                Me.btnSave.Enabled = True
                Me.btnDelete.Enabled = False
                Me.btnClear.Enabled = True
                Me.txtModeName.ReadOnly = False
                Me.txtDesc.ReadOnly = False
            Case SaveType.Update
                Me.btnAdd.Enabled = True
                Me.btnSave.Enabled = True
                Me.btnDelete.Enabled = True
                Me.btnClear.Enabled = True
                Me.txtModeName.ReadOnly = True
                Me.txtDesc.ReadOnly = False
            Case SaveType.None
                Me.btnAdd.Enabled = True
                Me.btnSave.Enabled = False
                Me.btnDelete.Enabled = False
                Me.btnClear.Enabled = False
                Me.txtModeName.ReadOnly = True
                Me.txtDesc.ReadOnly = True
        End Select
    End Sub

    Private Sub frmCommandMode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Me.Timer1.Interval = 1000

        Me.lstCommandModes.SelectedIndex = -1
        Me.RefreshList()
        ' RefreshList has just selected row 0, so this clears the fields the selection filled in.
        Me.ClearAll()
        SaveMode = SaveType.None
        Me.EnableDisableButtons()

    End Sub

#Region " Button Click "

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        Me.lstCommandModes.SelectedIndex = -1
        ClearAll()
        SaveMode = SaveType.Add
        Me.EnableDisableButtons()

    End Sub

    Private Sub ClearAll()

        If Me.lstCommandModes.SelectedIndex >= 0 Then
            Me.RefreshList()
        End If

        Me.txtModeName.Text = ""
        Me.txtDesc.Text = ""

        Me.lstCommandModes.SelectedIndex = -1
    End Sub

    Private Sub RefreshList()

        Dim dtConstraints As New DataTable
        Dim dcConstraints As DataColumn = dtConstraints.Columns.Add("ModeName")
        Dim pk(0) As DataColumn
        pk(0) = dcConstraints
        ' With ModeName as primary key, a duplicate name throws a ConstraintException when its row
        ' is added.
        dtConstraints.PrimaryKey = pk

        Dim ds As DataSet
        Dim dt As DataTable
        Dim dr As DataRow

        ds = frmMain.ReadModeData(clsGrammar.COMMANDMODE_NAME)

        ' Each table in the returned DataSet is one mode, and its table name is the mode name.
        For Each dt In ds.Tables
            dr = dtConstraints.NewRow()
            dr("ModeName") = dt.TableName
            dtConstraints.Rows.Add(dr)
        Next

        ' Setting DataSource and then SelectedIndex = 0 raises SelectedIndexChanged, which fills
        ' the text fields with the first mode and sets Update mode.
        With Me.lstCommandModes
            .ValueMember = "ModeName"
            .DataSource = dtConstraints
            If dtConstraints.Rows.Count > 0 Then
                .SelectedIndex = 0
            End If
        End With


    End Sub

    Private Sub lstCommandModes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCommandModes.SelectedIndexChanged

        ' Deselecting (-1) leaves the fields and SaveMode unchanged.
        If Me.lstCommandModes.SelectedIndex >= 0 Then
            Dim strDesc As String

            ' SelectedValue is an Object, and Option Strict Off lets it be assigned to Text as a
            ' String.
            Me.txtModeName.Text = Me.lstCommandModes.SelectedValue
            frmMain.SetCommandModeInfo(Me.lstCommandModes.SelectedValue, strDesc)
            Me.txtDesc.Text = strDesc
            SaveMode = SaveType.Update
            Me.EnableDisableButtons()
        End If

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        frmMain.RemoveCommandMode(Me.lstCommandModes.SelectedValue)
        Me.RefreshList()
        SaveMode = SaveType.None
        Me.EnableDisableButtons()

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If SaveMode = SaveType.Update Then
            frmMain.ChangeCommandModeInfo(Me.lstCommandModes.SelectedValue, Me.txtDesc.Text)
        ElseIf SaveMode = SaveType.Add Then
            frmMain.AddCommandMode(Me.txtModeName.Text, Me.txtDesc.Text)
        End If

        RefreshList()
        ' Must follow RefreshList, because selecting row 0 there raises SelectedIndexChanged,
        ' which switches the mode to Update.
        SaveMode = SaveType.None
        Me.EnableDisableButtons()
    End Sub


    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        ClearAll()
        SaveMode = SaveType.None
        Me.EnableDisableButtons()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        RefreshList()

        ClearAll()

        SaveMode = SaveType.None
        Me.EnableDisableButtons()

    End Sub

#End Region

End Class
