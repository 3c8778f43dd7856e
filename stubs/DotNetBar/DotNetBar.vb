' Stand-in for DevComponents.DotNetBar (a commercial control library), written from the calls in
' frmMain.Designer.vb, frmOptions.Designer.vb and frmMain.vb; only the members the program calls.
' A Bar is a Windows Forms ToolStrip and every item wraps a ToolStripItem.
Namespace DevComponents.DotNetBar

    Public Enum eDotNetBarStyle
        Metro
        Office2010
    End Enum

    Public Enum eBarType
        DockWindow
    End Enum

    Public Enum eItemAlignment
        Near
        Far
    End Enum

    Public Enum eMenuVisibility
        VisibleAlways
    End Enum

    Public Enum eButtonStyle
        ImageAndText
    End Enum

    Public Enum eButtonColor
        OrangeWithBackground
    End Enum

    Public Enum eTooltipColor
        System
    End Enum

    ''' <summary>
    ''' A toolbar or status bar. The designer fills Items, then EndInit puts them on the strip:
    ''' a separator before each BeginGroup item, and the first Far item and all after it on the right.
    ''' </summary>
    Public Class Bar
        Inherits ToolStrip
        Implements System.ComponentModel.ISupportInitialize

        Public Shadows ReadOnly Property Items As New List(Of BaseItem)
        Public Property Style As eDotNetBarStyle
        Public Property BarType As eBarType

        Public Sub New()
            MyBase.New(New ToolStripItem() {})
            AutoSize = False
            GripStyle = ToolStripGripStyle.Hidden
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            For Each button In Items.OfType(Of ButtonItem)()
                button.UseToolbarButton()
            Next
            Dim all = ToToolItems(Items)
            Dim near = all.Where(Function(t) t.Alignment = ToolStripItemAlignment.Left)
            ' Right aligned items are laid out from the right edge, so the first one goes rightmost.
            MyBase.Items.AddRange(near.Concat(all.Where(Function(t) t.Alignment = ToolStripItemAlignment.Right).Reverse()).ToArray())
        End Sub

        Friend Shared Function ToToolItems(items As List(Of BaseItem)) As List(Of ToolStripItem)
            Dim result As New List(Of ToolStripItem)
            Dim far = False
            For Each item In items
                far = far OrElse item.ItemAlignment = eItemAlignment.Far
                If item.BeginGroup Then result.Add(New ToolStripSeparator())
                result.Add(item.ToolItem)
                Dim button = TryCast(item, ButtonItem)
                If button IsNot Nothing AndAlso button.SubItems.Count > 0 Then
                    CType(button.ToolItem, ToolStripDropDownItem).DropDownItems.AddRange(ToToolItems(button.SubItems).ToArray())
                End If
                If far Then result.Last().Alignment = ToolStripItemAlignment.Right
            Next
            Return result
        End Function

        ''' <summary>A Stretch label takes the width the other items leave.</summary>
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            For Each label In Items.OfType(Of LabelItem)().Where(Function(l) l.Stretch)
                Dim others = MyBase.Items.Cast(Of ToolStripItem)().Where(Function(t) t IsNot label.ToolItem AndAlso t.Available)
                label.ToolItem.AutoSize = False
                label.ToolItem.Width = Math.Max(20, DisplayRectangle.Width - label.ToolItem.Margin.Horizontal - 1 -
                                                others.Sum(Function(t) t.GetPreferredSize(Size.Empty).Width + t.Margin.Horizontal))
            Next
            MyBase.OnLayout(e)
        End Sub

        ''' <summary>Once shown, hosted controls hidden by the program leave no gap.</summary>
        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            For Each item In Items.OfType(Of ControlContainerItem)()
                item.SyncVisible()
            Next
        End Sub
    End Class

    Public MustInherit Class BaseItem
        Friend ToolItem As ToolStripItem
        Public Property Name As String
        Public Property BeginGroup As Boolean
        Public Property ItemAlignment As eItemAlignment

        Public Property Text As String
            Get
                Return ToolItem.Text
            End Get
            Set(value As String)
                ToolItem.Text = value
            End Set
        End Property

        Public Property Image As Image
            Get
                Return ToolItem.Image
            End Get
            Set(value As Image)
                ToolItem.Image = value
            End Set
        End Property

        ''' <summary>False greys the item out; it is also False while its bar is disabled.</summary>
        Public Property Enabled As Boolean
            Get
                Return ToolItem.Enabled
            End Get
            Set(value As Boolean)
                ToolItem.Enabled = value
            End Set
        End Property
    End Class

    ''' <summary>A toolbar button; with SubItems it opens them as a drop-down menu.</summary>
    Public Class ButtonItem
        Inherits BaseItem

        Public Event Click As EventHandler
        Public ReadOnly Property SubItems As New List(Of BaseItem)
        Public Property ImageFixedSize As Size
        Public Property ButtonStyle As eButtonStyle
        Public Property AutoExpandOnClick As Boolean

        Public Sub New()
            ToolItem = New ToolStripMenuItem()
            AddHandler ToolItem.Click, Sub(sender, e) RaiseEvent Click(Me, e)
        End Sub

        ''' <summary>On a bar, rather than in a menu, the button is a compact toolbar button.</summary>
        Friend Sub UseToolbarButton()
            Dim menuItem As ToolStripItem = ToolItem
            ToolItem = If(SubItems.Count = 0, New ToolStripButton(), CType(New ToolStripDropDownButton(), ToolStripItem))
            ToolItem.Text = menuItem.Text
            ToolItem.Image = menuItem.Image
            ToolItem.ImageScaling = ToolStripItemImageScaling.None
            ToolItem.ToolTipText = menuItem.ToolTipText
            ToolItem.Enabled = menuItem.Enabled
            AddHandler ToolItem.Click, Sub(sender, e) RaiseEvent Click(Me, e)
        End Sub

        Public Property Tooltip As String
            Get
                Return ToolItem.ToolTipText
            End Get
            Set(value As String)
                ToolItem.ToolTipText = value
            End Set
        End Property

        ''' <summary>Clicks the button as the user would: nothing happens while it is disabled.</summary>
        Public Sub PerformClick()
            If Enabled Then ToolItem.PerformClick()
        End Sub
    End Class

    Public Class LabelItem
        Inherits BaseItem

        Public Property Stretch As Boolean

        Public Sub New()
            ToolItem = New ToolStripLabel() With {.TextAlign = ContentAlignment.MiddleLeft}
        End Sub
    End Class

    ''' <summary>Shows a control (a combo box) in the bar; the item hides while the control is hidden.</summary>
    Public Class ControlContainerItem
        Inherits BaseItem

        Public Property AllowItemResize As Boolean
        Public Property MenuVisibility As eMenuVisibility

        Public Property Control As Control
            Get
                Return TryCast(ToolItem, ToolStripControlHost)?.Control
            End Get
            Set(value As Control)
                ToolItem = New ToolStripControlHost(value)
                ' Mono's finalizer of the host disposes the control and lays the bar out, which fails at exit.
                GC.SuppressFinalize(ToolItem)
                AddHandler value.VisibleChanged, Sub() SyncVisible()
            End Set
        End Property

        ' While the bar is hidden, Control.Visible is False whatever the program set; while the item
        ' is in the overflow, the strip itself hid the control.
        Friend Sub SyncVisible()
            If ToolItem.Owner IsNot Nothing AndAlso ToolItem.Owner.Visible AndAlso
               (Not ToolItem.Available OrElse ToolItem.Placement = ToolStripItemPlacement.Main) Then ToolItem.Available = Control.Visible
        End Sub
    End Class

    ''' <summary>Shows an item's header text over its image in a pop-up while the mouse is on the item.</summary>
    Public Class SuperTooltip
        Inherits System.ComponentModel.Component

        Private ReadOnly _infos As New Dictionary(Of BaseItem, SuperTooltipInfo)
        Private ReadOnly _host As New ToolStripControlHost(New Label() With {.TextAlign = ContentAlignment.TopLeft, .ImageAlign = ContentAlignment.BottomCenter}) With {.AutoSize = False}
        Private ReadOnly _popup As New ToolStripDropDown() With {.AutoClose = False}

        Public Property HoverDelayMultiplier As Integer
        Public Property TooltipDuration As Integer

        Public Sub New()
            _popup.Items.Add(_host)
        End Sub

        Public Sub SetSuperTooltip(item As BaseItem, info As SuperTooltipInfo)
            If Not _infos.ContainsKey(item) Then
                AddHandler item.ToolItem.MouseEnter, Sub() ShowPopup(_infos(item))
                AddHandler item.ToolItem.MouseLeave, Sub() _popup.Close()
            End If
            _infos(item) = info
        End Sub

        Public Function GetSuperTooltip(item As BaseItem) As SuperTooltipInfo
            Dim info As SuperTooltipInfo = Nothing
            _infos.TryGetValue(item, info)
            Return info
        End Function

        Private Sub ShowPopup(info As SuperTooltipInfo)
            _host.Text = info.HeaderText
            CType(_host.Control, Label).Image = info.BodyImage
            _host.Size = info.CustomSize
            _popup.Show(Cursor.Position + New Size(0, 20))
        End Sub
    End Class

    ''' <summary>What a SuperTooltip shows; the body and footer texts, footer image, colour and flags are not used.</summary>
    Public Class SuperTooltipInfo
        Public ReadOnly Property HeaderText As String
        Public ReadOnly Property BodyImage As Image
        Friend ReadOnly Property CustomSize As Size

        Public Sub New(headerText As String, bodyText As String, footerText As String, bodyImage As Image, footerImage As Image,
                       color As eTooltipColor, headerVisible As Boolean, footerVisible As Boolean, customSize As Size)
            Me.HeaderText = headerText
            Me.BodyImage = bodyImage
            Me.CustomSize = customSize
        End Sub
    End Class

    Public Class ButtonX
        Inherits Button

        Public Property Style As eDotNetBarStyle
        Public Property ColorTable As eButtonColor
    End Class

End Namespace
