' Stand-in for Crownwood.DotNetMagic, a commercial control library that no package registry serves.
' Only the types and members that the forms use, built on the WinForms TreeView, ToolStrip and
' MenuStrip. Properties that only set the look are kept and do nothing.

Namespace Global.Crownwood.DotNetMagic.Common
    Public Enum LayoutDirection
        Horizontal
    End Enum

    Public Enum VisualStyle
        IDE
    End Enum
End Namespace

Namespace Global.Crownwood.DotNetMagic.Controls
    Public Enum TreeBorderStyle
        Themed
    End Enum

    Public Enum DrawStyle
        Full3D
    End Enum

    Public Enum LineBoxVisibility
        Always
        GroupOnly
    End Enum

    Public Enum GradientDirection
        RightToLeft
    End Enum

    Public Enum TreeGradientColoring
        UseForeAndBackColors
    End Enum

    Public Enum ScrollVisibility
        Auto
    End Enum

    Public Enum ViewControllers
        Center
        Group
    End Enum

    Public Enum NodeCheckStates
        Without
    End Enum

    Public Enum TreeControlStyles
        Lines
    End Enum

    Public Class NodeEventArgs
        Inherits EventArgs
        Public ReadOnly Node As Node

        Public Sub New(ByVal Node As Node)
            Me.Node = Node
        End Sub
    End Class

    ''' <summary>
    ''' The handler may change Label, which becomes the node's text, or set Cancel, which keeps the
    ''' old text.
    ''' </summary>
    Public Class LabelEditEventArgs
        Inherits NodeEventArgs
        Public Label As String
        Public Cancel As Boolean

        Public Sub New(ByVal Node As Node, ByVal Label As String)
            MyBase.New(Node)
            Me.Label = Label
        End Sub
    End Class

    Public Class Node
        Inherits TreeNode

        Public Key As Object
        Public Icon As Icon
        Public Image As Image
        Public CheckStates As NodeCheckStates
        Public Event ExpandedChanged As EventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal Text As String)
            MyBase.New(Text)
        End Sub

        Public Shadows ReadOnly Property Parent() As Node
            Get
                Return CType(MyBase.Parent, Node)
            End Get
        End Property

        Public WriteOnly Property Expanded() As Boolean
            Set(ByVal Value As Boolean)
                If Value Then Expand() Else Collapse()
            End Set
        End Property

        Friend Sub OnExpandedChanged()
            RaiseEvent ExpandedChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class TreeControl
        Inherits TreeView

        Public Shadows BorderStyle As TreeBorderStyle
        Public BoxBorderColor, BoxInsideColor, HotBackColor, HotForeColor, SelectedNoFocusBackColor As Color
        Public BoxDrawStyle As DrawStyle
        Public BoxVisibility, LineVisibility As LineBoxVisibility
        Public FocusNode As Node
        Public GroupFont As Font
        Public GroupGradientAngle As GradientDirection
        Public GroupGradientColoring As TreeGradientColoring
        Public VerticalScrollbar As ScrollVisibility
        Public ViewControllers As ViewControllers
        Public ColumnWidth As Integer

        Public Shadows Event AfterSelect(ByVal tc As TreeControl, ByVal e As NodeEventArgs)
        Public Shadows Event BeforeLabelEdit(ByVal tc As TreeControl, ByVal e As LabelEditEventArgs)
        Public Shadows Event AfterLabelEdit(ByVal tc As TreeControl, ByVal e As LabelEditEventArgs)

        Public Sub New()
            LabelEdit = True
            HideSelection = False
        End Sub

        Public Shadows Property SelectedNode() As Node
            Get
                Return CType(MyBase.SelectedNode, Node)
            End Get
            Set(ByVal Value As Node)
                MyBase.SelectedNode = Value
            End Set
        End Property

        Public Shadows Function GetNodeAt(ByVal x As Integer, ByVal y As Integer) As Node
            Return CType(MyBase.GetNodeAt(x, y), Node)
        End Function

        ''' <summary>
        ''' Searches the whole tree for the first node whose Key equals the given key.
        ''' </summary>
        Public Function GetNodeFromKey(ByVal Key As Object) As Node
            Return FindKey(Nodes, Key)
        End Function

        Private Function FindKey(ByVal Nodes As TreeNodeCollection, ByVal Key As Object) As Node
            For Each nod As Node In Nodes
                If Object.Equals(nod.Key, Key) Then Return nod
                Dim found As Node = FindKey(nod.Nodes, Key)
                If Not found Is Nothing Then Return found
            Next
            Return Nothing
        End Function

        Public Sub SetTreeControlStyle(ByVal Style As TreeControlStyles)
            ShowLines = (Style = TreeControlStyles.Lines)
        End Sub

        ' A right click selects the node under the mouse before MouseDown is raised.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If e.Button = MouseButtons.Right Then
                Dim nod As Node = GetNodeAt(e.X, e.Y)
                If Not nod Is Nothing Then SelectedNode = nod
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            RaiseEvent AfterSelect(Me, New NodeEventArgs(CType(e.Node, Node)))
        End Sub

        Protected Overrides Sub OnAfterExpand(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterExpand(e)
            CType(e.Node, Node).OnExpandedChanged()
        End Sub

        Protected Overrides Sub OnAfterCollapse(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterCollapse(e)
            CType(e.Node, Node).OnExpandedChanged()
        End Sub

        Protected Overrides Sub OnBeforeLabelEdit(ByVal e As NodeLabelEditEventArgs)
            Dim args As New LabelEditEventArgs(CType(e.Node, Node), e.Node.Text)
            RaiseEvent BeforeLabelEdit(Me, args)
            e.CancelEdit = args.Cancel
        End Sub

        ''' <summary>
        ''' The tree would write the typed text itself, so the edit is always ended here and the
        ''' node takes the Label that the handler leaves, unless it cancelled. An edit left with no
        ''' new text raises nothing.
        ''' </summary>
        Protected Overrides Sub OnAfterLabelEdit(ByVal e As NodeLabelEditEventArgs)
            e.CancelEdit = True
            If e.Label Is Nothing Then Return
            Dim args As New LabelEditEventArgs(CType(e.Node, Node), e.Label)
            RaiseEvent AfterLabelEdit(Me, args)
            If Not args.Cancel Then e.Node.Text = args.Label
        End Sub
    End Class

    Public Class ToolControl
        Inherits ToolStrip
        Implements System.ComponentModel.ISupportInitialize

        Public ReadOnly Commands As New Command.CommandCollection(Me)

        Public Sub New()
            MyBase.New()
            GripStyle = ToolStripGripStyle.Hidden
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace Global.Crownwood.DotNetMagic.Controls.Command
    ''' <summary>
    ''' Each command owns the tool strip item that shows it and raises Click when that is clicked.
    ''' </summary>
    Public MustInherit Class CommandBase
        Friend ReadOnly Item As ToolStripItem
        Public Tag As Object
        Public Event Click As EventHandler

        Protected Sub New(ByVal Item As ToolStripItem)
            Me.Item = Item
            AddHandler Item.Click, Sub(sender, e) RaiseEvent Click(Me, e)
        End Sub
    End Class

    Public Class ButtonCommand
        Inherits CommandBase

        Public Sub New()
            MyBase.New(New ToolStripButton)
        End Sub

        Public Property Text() As String
            Get
                Return Item.Text
            End Get
            Set(ByVal Value As String)
                Item.Text = Value
            End Set
        End Property

        Public Property Image() As Image
            Get
                Return Item.Image
            End Get
            Set(ByVal Value As Image)
                Item.Image = Value
            End Set
        End Property

        ' With no image the tool tip is the button's text, so the button can still be told apart.
        Public Property Tooltip() As String
            Get
                Return Item.ToolTipText
            End Get
            Set(ByVal Value As String)
                Item.ToolTipText = Value
                If Item.Image Is Nothing Then Item.Text = Value
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return Item.Enabled
            End Get
            Set(ByVal Value As Boolean)
                Item.Enabled = Value
            End Set
        End Property
    End Class

    Public Class SeparatorCommand
        Inherits CommandBase

        Public Sub New()
            MyBase.New(New ToolStripSeparator)
        End Sub
    End Class

    Public Class CommandCollection
        Private ReadOnly Owner As ToolStrip

        Friend Sub New(ByVal Owner As ToolStrip)
            Me.Owner = Owner
        End Sub

        Public Sub AddRange(ByVal Commands() As CommandBase)
            For Each cmd As CommandBase In Commands
                Owner.Items.Add(cmd.Item)
            Next
        End Sub
    End Class
End Namespace

Namespace Global.Crownwood.DotNetMagic.Menus
    Public Enum Animation
        RollVerPositive
    End Enum

    ''' <summary>
    ''' A command titled "-" is a separator. Each command owns the menu item that shows it.
    ''' </summary>
    Public Class MenuCommand
        Friend ReadOnly Item As ToolStripItem
        Public ReadOnly MenuCommands As MenuCommandCollection
        Private mImageList As ImageList
        Private mImageIndex As Integer = -1
        Public Event Click As EventHandler

        Public Sub New(ByVal Text As String)
            If Text = "-" Then
                Item = New ToolStripSeparator
            Else
                Dim mi As New ToolStripMenuItem(Text)
                Item = mi
                MenuCommands = New MenuCommandCollection(mi.DropDownItems)
            End If
            AddHandler Item.Click, Sub(sender, e) RaiseEvent Click(Me, e)
        End Sub

        Public Property Checked() As Boolean
            Get
                Dim mi As ToolStripMenuItem = TryCast(Item, ToolStripMenuItem)
                Return Not mi Is Nothing AndAlso mi.Checked
            End Get
            Set(ByVal Value As Boolean)
                Dim mi As ToolStripMenuItem = TryCast(Item, ToolStripMenuItem)
                If Not mi Is Nothing Then mi.Checked = Value
            End Set
        End Property

        Public WriteOnly Property Visible() As Boolean
            Set(ByVal Value As Boolean)
                Item.Available = Value
            End Set
        End Property

        Public Property ImageList() As ImageList
            Get
                Return mImageList
            End Get
            Set(ByVal Value As ImageList)
                mImageList = Value
                ShowImage()
            End Set
        End Property

        Public Property ImageIndex() As Integer
            Get
                Return mImageIndex
            End Get
            Set(ByVal Value As Integer)
                mImageIndex = Value
                ShowImage()
            End Set
        End Property

        Private Sub ShowImage()
            If Not mImageList Is Nothing AndAlso mImageIndex >= 0 AndAlso mImageIndex < mImageList.Images.Count Then
                Item.Image = mImageList.Images(mImageIndex)
            End If
        End Sub
    End Class

    Public Class MenuCommandCollection
        Private ReadOnly Items As ToolStripItemCollection

        Friend Sub New(ByVal Items As ToolStripItemCollection)
            Me.Items = Items
        End Sub

        Public Sub Add(ByVal Command As MenuCommand)
            Items.Add(Command.Item)
        End Sub

        Public Sub AddRange(ByVal Commands() As MenuCommand)
            For Each cmd As MenuCommand In Commands
                Add(cmd)
            Next
        End Sub
    End Class

    Public Class MenuControl
        Inherits MenuStrip

        Public ReadOnly MenuCommands As New MenuCommandCollection(Items)
        Public AllowLayered, IgnoreF10 As Boolean
        Public AnimateStyle As Animation
        Public AnimateTime As Integer
        Public Direction As Common.LayoutDirection
        Public HighlightTextColor As Color
        Public Style As Common.VisualStyle
    End Class

    Public Class PopupMenu
        Private ReadOnly Strip As New ContextMenuStrip
        Public ReadOnly MenuCommands As New MenuCommandCollection(Strip.Items)

        ''' <summary>
        ''' Shows the commands at the screen point and returns at once; a chosen command raises
        ''' its Click. A popup with no commands shows nothing.
        ''' </summary>
        Public Sub TrackPopup(ByVal ScreenPos As Point)
            If Strip.Items.Count > 0 Then Strip.Show(ScreenPos)
        End Sub
    End Class
End Namespace
