''' <summary>
''' A dialog that adds a printer, a mapped drive or a custom function to a script and ties it to one
''' criterion: a computer, a group or a user. Before showing it, the caller sets the public fields.
''' Load reads them to pick the panel and pre-fill the criterion. Each add button checks its own
''' inputs and then calls Install. Install finds or creates the criterion ID through SBData, records
''' the item against it and closes the form. The three criterion checkboxes act as mutually
''' exclusive, and SetVisible restyles them and shows the matching panel.
''' </summary>
Public Class frmAdd
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        AddGlyphs(ImageList1, "P", "D", "F")
    End Sub

#Region "Declarations"


    ''' <summary>
    ''' Chooses which panel Load shows: 0 printer, 1 drive, 2 custom function; any other value shows
    ''' none of them.
    ''' </summary>
    Public Mode As Integer
    ''' <summary>
    ''' Chooses which criterion checkbox Load checks and which input receives Data: 0 computer, 1
    ''' group, 2 user; other values leave all three unchecked.
    ''' </summary>
    Public Mode2 As Integer
    ''' <summary>
    ''' Used as an index into cboFlag's items at load, so it must be within the list's range or Load
    ''' throws.
    ''' </summary>
    Public Flag As Integer
    Public Data As String
    ''' <summary>
    ''' Passed to every SBData lookup and insert, so it must be set before the form loads.
    ''' </summary>
    Public ScriptID As Integer
    ''' <summary>
    ''' Optional; when set, it is bound to cboGroup, which displays its Name column.
    ''' </summary>
    Public dtGroups As DataTable

#End Region


    ''' <summary>
    ''' Checking one box clears the other two; clearing doesn't enter the If branch, so the handlers
    ''' stop after one round. Unchecking the only checked box leaves none checked and skips
    ''' SetVisible, so the styling stays as it was.
    ''' </summary>
    Private Sub chkComputer_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkComputer.CheckedChanged
        If chkComputer.Checked = True Then
            chkGroup.Checked = False
            chkUser.Checked = False
            SetVisible()
        End If
    End Sub

    Private Sub chkGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGroup.CheckedChanged
        If chkGroup.Checked = True Then
            chkUser.Checked = False
            chkComputer.Checked = False
            SetVisible()
        End If
    End Sub

    Private Sub chkUser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUser.CheckedChanged
        If chkUser.Checked = True Then
            chkGroup.Checked = False
            chkComputer.Checked = False
            SetVisible()
        End If
    End Sub

    ''' <summary>
    ''' Paints the checked box white on black text and the others dim gray, then shows only the
    ''' panel whose box is checked.
    ''' </summary>
    Public Sub SetVisible()

        If chkComputer.Checked = True Then
            chkComputer.BackColor() = Color.White
            chkComputer.ForeColor = Color.Black
        Else
            chkComputer.BackColor() = Color.DimGray
            chkComputer.ForeColor = Color.White
        End If

        If chkUser.Checked = True Then
            chkUser.BackColor() = Color.White
            chkUser.ForeColor = Color.Black
        Else
            chkUser.BackColor() = Color.DimGray
            chkUser.ForeColor = Color.White
        End If

        If chkGroup.Checked = True Then
            chkGroup.BackColor() = Color.White
            chkGroup.ForeColor = Color.Black
        Else
            chkGroup.BackColor() = Color.DimGray
            chkGroup.ForeColor = Color.White
        End If

        pnlComputer.Visible = chkComputer.Checked
        pnlUser.Visible = chkUser.Checked
        pnlGroup.Visible = chkGroup.Checked

    End Sub

    ''' <summary>
    ''' The fields set by the caller are read here, so changing them after the form has loaded has
    ''' no effect.
    ''' </summary>
    Private Sub frmAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not dtGroups Is Nothing Then
            cboGroup.DataSource = dtGroups
            cboGroup.DisplayMember = "Name"
        End If

        Select Case Mode
            Case 0  'ADD Printer
                pnlPrinter.Visible = True
                Me.Text = "Add Printer"
                bttnAddPrinter.Visible = True
                picPrinter.Visible = True

                ' The script's printer list fills cboPrintServer; SelectedIndex -1 leaves it blank
                ' so the user picks or types a path.
                Dim printers As New SBData
                Dim dt As DataTable = printers.GetPrinterList(ScriptID)
                printers.Dispose()
                cboPrintServer.DataSource = dt
                cboPrintServer.DisplayMember = "PrintServer"
                cboPrintServer.SelectedIndex = -1

            Case 1  'Add Drive
                pnlMapped.Visible = True
                Me.Text = "Add Drive"
                bttnAddDrive.Visible = True
                picDrive.Visible = True

            Case 2  'Add Custom
                pnlCode.Visible = True
                Me.Text = "Add Custom Function"
                picScript.Visible = True
                Dim script As New SBData
                Dim dt As DataTable = script.GetCustomFunctionDescriptions(ScriptID)
                script.Dispose()
                ' DisplayMember and ValueMember are set before DataSource, so the binding uses
                ' them at once; the CodeID value is later cast to Guid in Install.
                cboCustom.DisplayMember = "Description"
                cboCustom.ValueMember = "CodeID"
                cboCustom.DataSource = dt
                bttnAddCustom.Visible = True
                cboCustom.SelectedIndex = -1
        End Select


        ' For example, Flag = 2 shows the third item of cboFlag.
        cboFlag.Text = cboFlag.Items.Item(Flag)

        ' Setting Checked fires the matching CheckedChanged handler, which clears the other boxes
        ' and calls SetVisible.
        Select Case Mode2 'Data
            Case 0
                chkComputer.Checked = True
                txtComputerName.Text = Data
            Case 1
                chkGroup.Checked = True
                cboGroup.Text = Data
            Case 2
                chkUser.Checked = True
                txtUser.Text = Data
        End Select

    End Sub

    Private Sub bttnAddPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnAddPrinter.Click
        Dim PrinterServer As String = cboPrintServer.Text
        Dim PrinterName As String = txtPrinterName.Text

        'Validation
        If cboPrinterType.Text = "Network Printer" Then
            ' A network printer path needs at least 5 characters and a leading \\.
            If PrinterServer.Length < 5 Or PrinterServer.StartsWith("\\") = False Then
                MessageBox.Show("Invalid Print Server.  Please enter a UNC Path for the printer" & vbCrLf & "e.g. \\Server\PrinterShare", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The last backslash must be at index 4 or later and must not end the text; for
            ' example, "\\ab\p" has its last "\" at 4 and passes, while "\\abc" (last at 1) fails.
            If PrinterServer.LastIndexOf("\") < 4 Or PrinterServer.EndsWith("\") = True Then
                MessageBox.Show("Invalid Print Server.  Please enter a UNC Path for the printer" & vbCrLf & "e.g. \\Server\PrinterShare", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        Else
            ' A local printer needs a plain name, not a UNC path.
            If PrinterName = "" Then
                MessageBox.Show("Please enter a printer name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If PrinterName.StartsWith("\\") Then
                MessageBox.Show("Please specify the Printer Name (Not a UNC Path)", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

        End If

        Install("Printer")
    End Sub

    ''' <summary>
    ''' The drive text is uppercased back into the box, so the regex and the later Substring both
    ''' see capitals.
    ''' </summary>
    Private Sub bttnAddDrive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnAddDrive.Click
        'Validation
        cboDrive.Text = cboDrive.Text.ToUpper

        Dim DriveLetter As String = cboDrive.Text

        ' Accepts exactly one letter from D to Z followed by a colon; "h:" becomes "H:" and
        ' passes, while "C:" and "H:\" fail.
        Dim r As New System.Text.RegularExpressions.Regex("\A[D-Z]:$")
        If r.IsMatch(DriveLetter) = False Then
            MessageBox.Show("Invalid Drive", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Check, Does Path Exist?
        If System.IO.Directory.Exists(txtUNC.Text) = False Then
            ' A path that can't be found only warns; answering Yes still adds the drive.
            If MessageBox.Show("UNC Path does not appear to exist. Continue?", "WARNING", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.No Then Exit Sub
        End If

        Install("Drive")

    End Sub


    ''' <summary>
    ''' Obj "Printer" or "Drive" picks those branches; any other value adds a custom script. On any
    ''' failure the function exits early and the form stays open.
    ''' </summary>
    Private Function Install(ByVal Obj As String) As Integer
        Dim flag As Integer
        Dim NameText As String
        Dim CritType As Integer

        'Determin Criteria Information
        If chkComputer.Checked = True Then
            CritType = 1
            ' flag is taken from cboFlag only for a computer criterion; for a group or user it
            ' stays 0.
            flag = cboFlag.SelectedIndex
            NameText = txtComputerName.Text
            If NameText = "" Then
                MessageBox.Show("Invalid Computer Name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        End If
        If chkGroup.Checked = True Then
            CritType = 2
            NameText = cboGroup.Text
            If NameText = "" Then
                MessageBox.Show("Invalid Group Name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        End If
        If chkUser.Checked = True Then
            CritType = 3
            NameText = txtUser.Text
            If NameText = "" Then
                MessageBox.Show("Invalid User Name", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            End If
        End If

        ' The name is uppercased before both the lookup and the insert, so stored and looked-up
        ' names share one case.
        NameText = UCase(NameText) 'convert all to uppercase

        'Check for CID (If already exists)
        Dim CID As Integer
        Dim Crit As New SBData
        ' A result of 0 means no existing criterion matched, so a new one is added; a second 0 is
        ' treated as failure.
        CID = Crit.GetCID(NameText, CritType, flag, ScriptID)
        'If not, add new
        If CID = 0 Then
            CID = Crit.AddCriteria(NameText, CritType, flag, ScriptID)
            If CID = 0 Then
                MessageBox.Show("Unable to add new Criteria", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Crit.Dispose()
                Exit Function
            End If
        End If

        'CID Complete
        'Add Printer/Drive to the criteria id...

        If Obj = "Printer" Then
            If cboPrinterType.Text = "Network Printer" Then
                ' A network printer uses the server path and the user's default choice; a local
                ' printer is always default and is passed True as its last argument.
                Crit.AddPrinter(cboPrintServer.Text, chkDefault.Checked, CID, False)
            Else
                'Printer is a local printer
                Crit.AddPrinter(txtPrinterName.Text, True, CID, True)
            End If

        ElseIf Obj = "Drive" Then
            'Update Database with new drive
            Crit.AddDrive(txtUNC.Text, (cboDrive.Text).Substring(0, 1), CID)
        Else
            'Add Custom Script
            Crit.AddCustomScript(CID, CType(cboCustom.SelectedValue, Guid))
        End If

        ' Disposing before Close releases SBData on the success path; the failure path above
        ' disposes it separately.
        Crit.Dispose()

        Me.Close()

    End Function

    ''' <summary>
    ''' A Guid in standard hyphenated text form is 36 characters, so this rejects typed text that
    ''' doesn't map to a CodeID value.
    ''' </summary>
    Private Sub bttnAddCustom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnAddCustom.Click
        If cboCustom.Text = "" Then
            MessageBox.Show("Please select a custom function", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            'Check Selection
            If cboCustom.SelectedValue Is Nothing OrElse cboCustom.SelectedValue.ToString.Length <> 36 Then
                MessageBox.Show("Please select a a valid option", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Install("Script")
        End If
    End Sub

    ''' <summary>
    ''' Fills the top 80 pixels across the form's width with a vertical gradient, from gray to white
    ''' at a 90-degree angle.
    ''' </summary>
    Private Sub frmAdd_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim g As Graphics
        g = Me.CreateGraphics
        Dim rec As Rectangle = New Rectangle(0, 0, Me.Width, 80)

        Dim lgb As Drawing2D.LinearGradientBrush
        lgb = New Drawing2D.LinearGradientBrush(rec, Color.Gray, Color.White, 90.0F)

        '------ SOLID FILLING -----
        g.FillRectangle(lgb, rec)


        g.Dispose()
        lgb.Dispose()

    End Sub

    ''' <summary>
    ''' Switching the type swaps the server combo and browse button for the name textbox; the local
    ''' type also forces chkDefault on.
    ''' </summary>
    Private Sub cboPrinterType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboPrinterType.SelectedIndexChanged
        If cboPrinterType.Text = "Network Printer" Then
            lblPrinter.Text = "Print Server (UNC Path e.g. \\Server\Printer)"
            txtPrinterName.Visible = False
            cboPrintServer.Visible = True
            bttnBrowse.Visible = True
        Else
            lblPrinter.Text = "Priner Name:"
            chkDefault.Checked = True
            txtPrinterName.Visible = True
            cboPrintServer.Visible = False
            bttnBrowse.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps chkDefault checked for any type other than a network printer; setting it True again
    ''' raises no further change, so this doesn't loop.
    ''' </summary>
    Private Sub chkDefault_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefault.CheckedChanged
        If cboPrinterType.Text <> "Network Printer" Then
            chkDefault.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Removes one trailing backslash after editing: "\\srv\share\" becomes "\\srv\share".
    ''' </summary>
    Private Sub txtUNC_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUNC.Validated
        If txtUNC.Text.EndsWith("\") Then
            txtUNC.Text = txtUNC.Text.Substring(0, txtUNC.Text.Length - 1)
        End If
    End Sub

    ''' <summary>
    ''' Opens the printer picker modally and copies its PrintServer into the combo only when it is
    ''' not empty.
    ''' </summary>
    Private Sub bttnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bttnBrowse.Click
        Dim sel As New frmSelectPrinter
        sel.ShowDialog()
        If sel.PrintServer <> "" Then cboPrintServer.Text = sel.PrintServer
        sel.Dispose()
    End Sub
End Class
