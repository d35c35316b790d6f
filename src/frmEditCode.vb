' Edits the script code stored in an OLE DB database: header and footer text for one script
' (ScriptID), the same kinds of text in the Global row with ID 1, and custom functions that belong
' either to that script or to every script (ScriptID null). On load the form opens one shared
' connection, fills the tree with custom functions and makes sure the Global row exists. Selecting
' a tree node first offers to save the text of the node that was being edited, then loads the new
' node's text into txtCode. EditingNode and DataChanged carry that edit state from one selection
' to the next. Custom functions are added through a button or a right-click menu and deleted
' through SBData, and closing the form runs the same save prompt before closing the connection.
Imports System.Data.OleDb


Public Class frmEditCode

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Opened once in FillCustomFunctions and kept open until the form closes; every query and
    ''' update shares it.
    ''' </summary>
    Private cn As OleDbConnection
    ''' <summary>
    ''' Filled once by FillCustomFunctions and used only to build the tree; later adds and deletes
    ''' change the tree and the database but not this table.
    ''' </summary>
    Private dtCode As New DataTable
    ''' <summary>
    ''' Set by every TextChanged, including the ones that DisplayCode itself causes when it assigns
    ''' txtCode.Text, which is why DisplayCode clears it as its last step.
    ''' </summary>
    Private DataChanged As Boolean = False
    ''' <summary>
    ''' The node whose text is in txtCode. SaveCode uses it and not SelectedNode, because by the
    ''' time AfterSelect fires the selection has already moved to the new node.
    ''' </summary>
    Private EditingNode As Crownwood.DotNetMagic.Controls.Node

    ''' <summary>
    ''' Must be set before the form loads, since the Load handler passes it to the first query.
    ''' </summary>
    Public ScriptID As Integer

    Private Sub frmEditCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before CheckGlobal, because it opens cn, which CheckGlobal and every later
        ' query use.
        FillCustomFunctions()
        CheckGlobal()

    End Sub

    Sub FillCustomFunctions()
        cn = New OleDbConnection(AppSettings.ConnectionString)
        cn.Open()

        Dim sql As String
        ' Returns the script's own functions plus the global ones (null ScriptID), sorted by
        ' description, so the children of each group are added in alphabetical order.
        sql = _
         "SELECT CodeID, Description, Code, ScriptID " & _
         "FROM CustomFunctions " & _
         "WHERE ScriptID = ? OR ScriptID IS NULL ORDER BY Description"


        Dim cmd As OleDbCommand
        cmd = New OleDbCommand(sql, cn)
        ' OLE DB binds ? placeholders by position, so the order of the Add calls has to match the
        ' order of the ? marks; the "@P" names do not matter.
        cmd.Parameters.Add("@P1", ScriptID)


        Dim dtAdp As OleDbDataAdapter
        dtAdp = New OleDbDataAdapter(cmd)
        dtAdp.Fill(Me.dtCode)

        'Add Global
        Dim row As DataRow
        For Each row In dtCode.Rows

            Dim nodCustom As New Crownwood.DotNetMagic.Controls.Node
            nodCustom.Text = CStr(row("Description"))
            ' Key holds the CodeID value. SaveCode writes a function back only when this key is a
            ' Guid, and DisplayCode and DeleteScript look the row up by it.
            nodCustom.Key = row("CodeID")

            ' A null ScriptID marks a global function, for example one with CodeID k and no
            ' ScriptID goes under nodGlobalCustomFunctions.
            If row("ScriptID") Is System.DBNull.Value Then
                nodGlobalCustomFunctions.Nodes.Add(nodCustom)
            Else

                nodLocalCustomFunctions.Nodes.Add(nodCustom)

            End If
        Next

    End Sub


    Private Sub txtCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.TextChanged
        DataChanged = True

    End Sub

    Private Sub tc1_AfterSelect(ByVal tc As Crownwood.DotNetMagic.Controls.TreeControl, ByVal e As Crownwood.DotNetMagic.Controls.NodeEventArgs) Handles tc1.AfterSelect
        'Save Previous node
        SaveCode()

        'Display Coode
        DisplayCode()


    End Sub

    Private Sub DisplayCode()
        ' Starts disabled; only the branch for a custom function node turns it back on.
        Me.bttnDeleteCode.Enabled = False

        Me.txtCode.Enabled = True
        Dim cmd As OleDbCommand
        Dim sql As String
        If Me.tc1.SelectedNode Is nodLocalHeader Then
            sql = "SELECT ScriptHeader FROM Scripts WHERE ScriptID = ?"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", ScriptID)
            ' If the column holds DBNull, the box comes up empty, since DBNull.ToString returns an
            ' empty string.
            Me.txtCode.Text = cmd.ExecuteScalar.ToString


        ElseIf Me.tc1.SelectedNode Is nodGlobalHeader Then
            ' Depends on the row with ID 1 that CheckGlobal creates; the other Global branches
            ' below do as well.
            sql = "SELECT GlobalHeader FROM Global WHERE ID=1"
            cmd = New OleDbCommand(sql, cn)
            Me.txtCode.Text = cmd.ExecuteScalar.ToString


        ElseIf Me.tc1.SelectedNode Is nodLocalFooter Then
            sql = "SELECT ScriptFooter FROM Scripts WHERE ScriptID = ?"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", ScriptID)
            Me.txtCode.Text = cmd.ExecuteScalar.ToString

        ElseIf Me.tc1.SelectedNode Is nodGlobalFooter Then
            sql = "SELECT GlobalFooter FROM Global WHERE ID=1"
            cmd = New OleDbCommand(sql, cn)
            Me.txtCode.Text = cmd.ExecuteScalar.ToString

        ElseIf Me.tc1.SelectedNode Is nodLocalCustomFooter Then
            sql = "SELECT CustomScriptFooter FROM Scripts WHERE ScriptID = ?"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", ScriptID)
            Me.txtCode.Text = cmd.ExecuteScalar.ToString

        ElseIf Me.tc1.SelectedNode Is nodLocalCustomHeader Then
            sql = "SELECT CustomScriptHeader FROM Scripts WHERE ScriptID = ?"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", ScriptID)
            Me.txtCode.Text = cmd.ExecuteScalar.ToString

        ElseIf Me.tc1.SelectedNode Is nodGlobalCustomHeader Then
            sql = "SELECT GlobalCustomHeader FROM Global WHERE ID=1"
            cmd = New OleDbCommand(sql, cn)
            Me.txtCode.Text = cmd.ExecuteScalar.ToString

        ElseIf Me.tc1.SelectedNode Is nodGlobalCustomFooter Then
            sql = "SELECT GlobalCustomFooter FROM Global WHERE ID=1"
            cmd = New OleDbCommand(sql, cn)
            Me.txtCode.Text = cmd.ExecuteScalar.ToString

        ElseIf Not Me.tc1.SelectedNode Is Nothing Then
            ' Any other node with a Key is treated as a custom function; a node without a Key
            ' leaves the box empty and read-only.
            If Not Me.tc1.SelectedNode.Key Is Nothing Then
                sql = "SELECT Code FROM CustomFunctions WHERE CodeID = ?"
                cmd = New OleDbCommand(sql, cn)
                cmd.Parameters.Add("@P1", Me.tc1.SelectedNode.Key)
                Me.txtCode.Text = cmd.ExecuteScalar.ToString
                Me.bttnDeleteCode.Enabled = True

            Else
                'Disabled Code Edit for now.
                Me.txtCode.Text = ""
                Me.txtCode.Enabled = False
            End If

        Else
            Me.txtCode.Text = ""
            Me.txtCode.Enabled = False

        End If

        ' Recorded after loading, so the next SaveCode writes to the node whose text is currently
        ' shown.
        EditingNode = Me.tc1.SelectedNode
        ' Assigning txtCode.Text above raised TextChanged, so the flag is cleared here to avoid a
        ' save prompt for text the user never changed.
        DataChanged = False

    End Sub

    Private Sub SaveCode()
        ' Nothing is written unless the user typed since the last DisplayCode. Answering No
        ' discards the edit, and the next DisplayCode overwrites it.
        If Not DataChanged Then Exit Sub

        If EditingNode Is Nothing Then Exit Sub

        If MessageBox.Show("Save Changes?", "Save", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = _
        DialogResult.No Then Exit Sub
        'Save Changes

        Dim cmd As OleDbCommand
        Dim sql As String

        ' Each header or footer node maps to one column, the same mapping DisplayCode reads from;
        ' Scripts columns are limited by ScriptID, Global ones by ID 1.
        If EditingNode Is nodLocalHeader Then
            sql = "UPDATE Scripts SET ScriptHeader = ? WHERE ScriptID = ?"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", Me.txtCode.Text)
            cmd.Parameters.Add("@P2", ScriptID)
            cmd.ExecuteNonQuery()


        ElseIf EditingNode Is nodLocalFooter Then
            sql = "UPDATE Scripts SET ScriptFooter = ? WHERE ScriptID = ?"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", Me.txtCode.Text)
            cmd.Parameters.Add("@P2", ScriptID)
            cmd.ExecuteNonQuery()

        ElseIf EditingNode Is nodLocalCustomFooter Then
            sql = "UPDATE Scripts SET CustomScriptFooter = ? WHERE ScriptID = ?"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", Me.txtCode.Text)
            cmd.Parameters.Add("@P2", ScriptID)
            cmd.ExecuteNonQuery()


        ElseIf EditingNode Is nodGlobalFooter Then
            sql = "UPDATE Global SET GlobalFooter = ? WHERE ID = 1"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", Me.txtCode.Text)
            cmd.ExecuteNonQuery()

        ElseIf EditingNode Is nodGlobalCustomFooter Then
            sql = "UPDATE Global SET GlobalCustomFooter = ? WHERE ID = 1"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", Me.txtCode.Text)
            cmd.ExecuteNonQuery()

        ElseIf EditingNode Is nodGlobalCustomHeader Then
            sql = "UPDATE Global SET GlobalCustomHeader = ? WHERE ID = 1"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", Me.txtCode.Text)
            cmd.ExecuteNonQuery()

        ElseIf EditingNode Is nodLocalCustomHeader Then
            sql = "UPDATE Scripts SET CustomScriptHeader = ? WHERE ScriptID = ?"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", Me.txtCode.Text)
            cmd.Parameters.Add("@P2", ScriptID)
            cmd.ExecuteNonQuery()

        ElseIf EditingNode Is nodGlobalHeader Then
            sql = "UPDATE Global SET GlobalHeader = ? WHERE ID = 1"
            cmd = New OleDbCommand(sql, cn)
            cmd.Parameters.Add("@P1", Me.txtCode.Text)
            cmd.ExecuteNonQuery()

        Else

            'Save Custom Function
            If EditingNode.Key.GetType Is GetType(System.Guid) Then
                sql = "UPDATE CustomFunctions SET Code = ? WHERE CodeID = ?"
                cmd = New OleDbCommand(sql, cn)
                cmd.Parameters.Add("@P1", Me.txtCode.Text)
                cmd.Parameters.Add("@P2", EditingNode.Key)
                cmd.ExecuteNonQuery()

            End If

        End If

    End Sub

    Private Sub CheckGlobal()
        'Insert 1 record if none is found.
        Dim sql As String
        ' Only the number of rows is checked; with zero rows, the row with ID 1 is inserted so
        ' that the Global reads and updates have a row to work on.
        sql = "SELECT Count(*) FROM Global"
        Dim cmd As OleDbCommand = New OleDbCommand(sql, cn)
        Dim Count As Integer = CType(cmd.ExecuteScalar, Integer)

        If Count < 1 Then
            sql = "INSERT INTO Global(ID) VALUES(1)"
            cmd = New OleDbCommand(sql, cn)
            cmd.ExecuteNonQuery()

        End If

    End Sub

    ''' <summary>
    ''' The menu is rebuilt and its handlers attached on each mouse down, but it only appears on a
    ''' right-click while a node is selected. It acts on the selected node, not the node under the
    ''' pointer. Delete is offered only for a function under one of the two groups, and image 2
    ''' replaces image 0 on the add item for the global group.
    ''' </summary>
    Private Sub tc1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tc1.MouseDown

        'Right click
        Dim pm As New Crownwood.DotNetMagic.Menus.PopupMenu
        Dim miAddScript As New Crownwood.DotNetMagic.Menus.MenuCommand("Add Custom Function")
        Dim miDeleteScript As New Crownwood.DotNetMagic.Menus.MenuCommand("Delete Custom Function")


        miAddScript.ImageList = img1
        miAddScript.ImageIndex = 0
        pm.MenuCommands.Add(miAddScript)

        miDeleteScript.ImageList = img1
        miDeleteScript.ImageIndex = 1

        AddHandler miDeleteScript.Click, AddressOf DeleteScript
        AddHandler miAddScript.Click, AddressOf AddScript

        If e.Button = Windows.Forms.MouseButtons.Right AndAlso Not Me.tc1.SelectedNode Is Nothing Then
            If Me.tc1.SelectedNode Is Me.nodLocalCustomFunctions Then
                pm.TrackPopup(Me.tc1.PointToScreen(New Point(e.X, e.Y)))

            ElseIf Me.tc1.SelectedNode Is Me.nodGlobalCustomFunctions Then
                miAddScript.ImageIndex = 2
                pm.TrackPopup(Me.tc1.PointToScreen(New Point(e.X, e.Y)))

            ElseIf Me.tc1.SelectedNode.Parent Is Me.nodLocalCustomFunctions Then
                pm.MenuCommands.Add(miDeleteScript)
                pm.TrackPopup(Me.tc1.PointToScreen(New Point(e.X, e.Y)))
            ElseIf Me.tc1.SelectedNode.Parent Is Me.nodGlobalCustomFunctions Then
                miAddScript.ImageIndex = 2
                pm.MenuCommands.Add(miDeleteScript)
                pm.TrackPopup(Me.tc1.PointToScreen(New Point(e.X, e.Y)))
            End If

        End If
    End Sub

    Private Sub AddScript(ByVal sender As Object, ByVal e As System.EventArgs)
        'Determine Global or Local
        Dim nodParent As Crownwood.DotNetMagic.Controls.Node = Me.tc1.SelectedNode
        ' The selected node is either a group or a function inside it, so nodLocal is found as its
        ' parent or grandparent; any other case adds a global function.
        If nodParent.Parent Is nodLocal _
        Or nodParent.Parent.Parent Is nodLocal _
        Then
            AddScript(False)
        Else
            AddScript(True)
        End If


    End Sub

    Private Sub DeleteScript(ByVal sender As Object, ByVal e As System.EventArgs)
        DeleteScript()
    End Sub

    ''' <summary>
    ''' Global True stores a null ScriptID, otherwise the function is tied to this form's ScriptID.
    ''' </summary>
    Private Sub AddScript(ByVal [Global] As Boolean)
        Dim strDescription As String = InputBox("Please enter a description for the Script:", "Enter Description", "")

        ' InputBox returns an empty string when the user cancels, so a cancel and an empty
        ' description both add nothing.
        If strDescription = "" Then
            Exit Sub
        End If

        Dim sql As String
        Dim cmd As OleDbCommand


        'Check dupe name

        sql = "SELECT Count(*) FROM CustomFunctions WHERE Description = ?"
        cmd = New OleDbCommand(sql, cn)
        cmd.Parameters.Add("@P1", strDescription)
        Dim count As Integer = CType(cmd.ExecuteScalar, Integer)
        If count > 0 Then
            MessageBox.Show("Error: Description already exists!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        sql = "INSERT INTO CustomFunctions(CodeID, Code, Description,ScriptID) VALUES(?,?,?,?)"

        cmd = New OleDbCommand(sql, cn)
        Dim newCodeID As Guid
        newCodeID = Guid.NewGuid
        cmd.Parameters.Add("@P1", newCodeID)
        ' The starting code begins with an apostrophe, so it is a comment line in VBScript.
        cmd.Parameters.Add("@P2", "'Enter Code Here:")
        cmd.Parameters.Add("@P3", strDescription)
        If [Global] Then
            cmd.Parameters.Add("@P4", System.DBNull.Value)
        Else
            cmd.Parameters.Add("@P4", ScriptID)

        End If


        ' If the insert fails, the exception text is shown and no node is added, so the tree and
        ' the table stay the same.
        Try
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            Exit Sub

        End Try

        'Create New Node and add it to the Tree
        Dim nodCustom As New Crownwood.DotNetMagic.Controls.Node(strDescription)
        ' Using the Guid itself as the key lets SaveCode's Guid check accept later edits to this
        ' function.
        nodCustom.Key = newCodeID

        If [Global] Then
            nodGlobalCustomFunctions.Nodes.Add(nodCustom)
        Else
            nodLocalCustomFunctions.Nodes.Add(nodCustom)
        End If


    End Sub

    Private Sub DeleteScript()
        Dim nodCustom As Crownwood.DotNetMagic.Controls.Node = Me.tc1.SelectedNode
        ' Only a function directly under one of the two groups can be deleted; a group, header or
        ' footer gets the warning below.
        If nodCustom.Parent Is nodLocalCustomFunctions Or nodCustom.Parent Is nodGlobalCustomFunctions Then

            If MessageBox.Show("Are you sure you want to delete the '" & _
            nodCustom.Text & "' Custom function?", "Confirm Delete", MessageBoxButtons.YesNo, _
            MessageBoxIcon.Question) = DialogResult.Yes Then

                'Delete Custom Function
                Dim sql As String
                Dim cmd As OleDbCommand

                'Check Script use
                sql = "SELECT Count(*) FROM CustomScript WHERE CodeID = ?"
                cmd = New OleDbCommand(sql, cn)
                cmd.Parameters.Add("@P1", nodCustom.Key)
                Dim count As Integer = CType(cmd.ExecuteScalar, Integer)
                If count > 0 Then
                    'In Use Message
                    If MessageBox.Show("This custom function is in use!  Continue Delete?", "Confirm Delete", MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Exclamation) = DialogResult.No Then
                        Exit Sub
                    End If
                End If

                Dim DB As New SBData
                ' The node leaves the tree only when SBData.DeleteScript returns True, so a failed
                ' delete keeps the node visible.
                If DB.DeleteScript(CType(nodCustom.Key, Guid), True) Then
                    nodCustom.Remove()
                End If

                'Cannot undo, since we do not know who used it!

            End If

        Else
            MessageBox.Show("Please select a script to delete", "Delete Script", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

    Private Sub bttnAddcustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttnAddCustom.Click
        'Determine if Script is child node of Global.

        Dim nodParent As Crownwood.DotNetMagic.Controls.Node = Me.tc1.SelectedNode
        Dim blnGlobal As Boolean = False
        ' Walks up from the selection; the function is global if nodGlobal is the selected node or
        ' any of its ancestors. With nothing selected the loop never runs and the function is
        ' added locally.
        Do While Not nodParent Is Nothing
            If nodParent Is nodGlobal Then
                blnGlobal = True
                Exit Do
            End If

            nodParent = nodParent.Parent
        Loop

        AddScript(blnGlobal)

    End Sub

    Private Sub bttnDeleteScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttnDeleteCode.Click
        DeleteScript()

    End Sub

    Private Sub bttnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttnPreview.Click
        ' Shown modally; when the user cancels, nothing is previewed. The chosen ScriptType is
        ' passed together with this form's ScriptID.
        Dim sn As New frmScriptSelector
        sn.ShowDialog()
        If sn.Canceled Then Exit Sub

        ' SaveCode is not called first, so text that is still only in the box is not written
        ' before this runs.
        Dim vb As New vbScript(Me.ScriptID, sn.ScriptType)
        vb.PreviewScript()

    End Sub

    Private Sub bttnRunScript_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttnRunScript.Click
        ' Same selector flow as Preview, but it runs the script instead of previewing it.
        Dim sn As New frmScriptSelector
        sn.ShowDialog()
        If sn.Canceled Then Exit Sub

        Dim scrpt As New vbScript(Me.ScriptID, sn.ScriptType)
        scrpt.RunScript()

    End Sub

    Private Sub bttnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttnExit.Click
        Me.Close()

    End Sub

    Private Sub frmEditCode_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' A pending edit gets the same Save prompt on close; closing is never cancelled here, so
        ' the connection is closed too.
        SaveCode()
        cn.Close()

    End Sub

    Private Sub bttnAddGlobal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Always adds a global function, whatever node is selected.
        AddScript(True)
    End Sub

End Class
