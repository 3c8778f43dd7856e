' Stand-in for the Manina.Windows.Forms ImageListView control: a small owner-drawn picture browser
' written from the calls in frmMain.vb, frmMain.LockScreen.vb and frmMain.Designer.vb; only the members the
' program calls.
Namespace Manina.Windows.Forms

    Public Enum View
        Thumbnails
        Details
        Gallery
        Pane
    End Enum

    Public Enum ColumnType
        Name
        FilePath
        FileName
        FileType
    End Enum

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public ReadOnly Property Item As ImageListViewItem
        Public Sub New(item As ImageListViewItem)
            Me.Item = item
        End Sub
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class ImageListViewItem
        Friend Owner As ImageListView
        Friend IsSelected As Boolean
        Friend Thumb As Image
        Friend ThumbSize As Size

        Friend Sub New(owner As ImageListView, fileName As String)
            Me.Owner = owner
            Me.FileName = fileName
            FilePath = IO.Path.GetDirectoryName(fileName)
            Text = IO.Path.GetFileName(fileName)
        End Sub

        ''' <summary>Full path, its folder, and the file name alone.</summary>
        Public ReadOnly Property FileName As String
        Public ReadOnly Property FilePath As String
        Public ReadOnly Property Text As String

        Public ReadOnly Property Index As Integer
            Get
                Return If(Owner Is Nothing, -1, Owner.Items.IndexOf(Me))
            End Get
        End Property

        Public Property Selected As Boolean
            Get
                Return IsSelected
            End Get
            Set(value As Boolean)
                If value = IsSelected Then Return
                IsSelected = value
                If Owner IsNot Nothing Then Owner.RaiseSelectionChanged()
            End Set
        End Property
    End Class

    Public Class ImageListViewItemCollection
        Implements IEnumerable(Of ImageListViewItem)
        Private ReadOnly _owner As ImageListView
        Private ReadOnly _list As New List(Of ImageListViewItem)

        Friend Sub New(owner As ImageListView)
            _owner = owner
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As ImageListViewItem
            Get
                Return _list(index)
            End Get
        End Property

        ''' <summary>Adds the picture at path; with AllowDuplicateFileNames False a path already listed is skipped.</summary>
        Public Sub Add(path As String)
            Dim full As String = IO.Path.GetFullPath(path.Replace("\"c, IO.Path.DirectorySeparatorChar))
            If Not _owner.AllowDuplicateFileNames AndAlso _list.Exists(Function(i) i.FileName = full) Then Return
            _list.Add(New ImageListViewItem(_owner, full))
            _owner.ContentChanged()
        End Sub

        Public Sub AddRange(paths As String())
            For Each path In paths
                Add(path)
            Next
        End Sub

        Public Sub Remove(item As ImageListViewItem)
            If Not _list.Remove(item) Then Return
            item.Owner = Nothing
            If item.IsSelected Then _owner.RaiseSelectionChanged()
            _owner.ContentChanged()
        End Sub

        Friend Function IndexOf(item As ImageListViewItem) As Integer
            Return _list.IndexOf(item)
        End Function

        Public Function GetEnumerator() As IEnumerator(Of ImageListViewItem) Implements IEnumerable(Of ImageListViewItem).GetEnumerator
            Return _list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.GetEnumerator()
        End Function
    End Class

    ''' <summary>
    ''' This stub has no keyboard handling, so arrow keys and other keys neither move nor change the
    ''' selection, unlike the library's control, which lets the user step through items with the
    ''' keyboard.
    ''' </summary>
    Public Class ImageListView
        Inherits Control

        Private Class Column
            Public Type As ColumnType, Text As String, Width As Integer, DisplayIndex As Integer, Visible As Boolean
        End Class

        Private ReadOnly _vs As New VScrollBar With {.Dock = DockStyle.Right, .Visible = False}
        Private ReadOnly _hs As New HScrollBar With {.Dock = DockStyle.Bottom, .Visible = False}
        Private ReadOnly _columns As New List(Of Column)
        Private _view As View = View.Thumbnails
        Private _thumbnailSize As New Size(96, 96)
        Private _renderer As ImageListViewRenderer = New DefaultRenderer
        Private _anchor As Integer
        Private _previewItem As ImageListViewItem
        Private _preview As Image

        Public Event SelectionChanged As EventHandler
        Public Event ItemDoubleClick As ItemClickEventHandler

        Public Sub New()
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = SystemColors.Window
            Items = New ImageListViewItemCollection(Me)
            AddHandler _vs.ValueChanged, Sub() Invalidate()
            AddHandler _hs.ValueChanged, Sub() Invalidate()
            Controls.Add(_vs)
            Controls.Add(_hs)
        End Sub

        Public ReadOnly Property Items As ImageListViewItemCollection
        Public Property AllowDuplicateFileNames As Boolean
        Public Property DefaultImage As Image
        Public Property ErrorImage As Image
        Public Property HeaderFont As Font

        Public ReadOnly Property SelectedItems As ObjectModel.ReadOnlyCollection(Of ImageListViewItem)
            Get
                Return Items.Where(Function(i) i.IsSelected).ToList().AsReadOnly()
            End Get
        End Property

        Public Property ThumbnailSize As Size
            Get
                Return _thumbnailSize
            End Get
            Set(value As Size)
                _thumbnailSize = value
                ContentChanged()
            End Set
        End Property

        Public Property View As View
            Get
                Return _view
            End Get
            Set(value As View)
                _view = value
                _vs.Value = 0
                _hs.Value = 0
                ContentChanged()
            End Set
        End Property

        ''' <summary>Applied when the window is created (the designer sets it before that).</summary>
        Public Property BorderStyle As Global.System.Windows.Forms.BorderStyle

        Protected Overrides ReadOnly Property CreateParams As CreateParams
            Get
                Dim cp = MyBase.CreateParams
                If BorderStyle = Global.System.Windows.Forms.BorderStyle.FixedSingle Then cp.Style = cp.Style Or &H800000 ' WS_BORDER
                If BorderStyle = Global.System.Windows.Forms.BorderStyle.Fixed3D Then cp.ExStyle = cp.ExStyle Or &H200 ' WS_EX_CLIENTEDGE
                Return cp
            End Get
        End Property

        ''' <summary>Sets (or replaces) the Details view column of the given type.</summary>
        Public Sub SetColumnHeader(type As ColumnType, text As String, width As Integer, displayIndex As Integer, Optional visible As Boolean = True)
            _columns.RemoveAll(Function(c) c.Type = type)
            _columns.Add(New Column With {.Type = type, .Text = text, .Width = width, .DisplayIndex = displayIndex, .Visible = visible})
            _columns.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
            Invalidate()
        End Sub

        Public Sub SetRenderer(renderer As ImageListViewRenderer)
            _renderer = If(renderer, New DefaultRenderer)
            ContentChanged()
        End Sub

        ''' <summary>Scrolls so that the item at index is in view.</summary>
        Public Sub EnsureVisible(index As Integer)
            UpdateScroll()
            Dim r = Cell(index), bar = ActiveBar()
            Dim first = If(_view = View.Gallery, r.Left, r.Top), last = If(_view = View.Gallery, r.Right, r.Bottom)
            If first < bar.Value Then
                SetScroll(first)
            ElseIf last > bar.Value + PageSize() Then
                SetScroll(last - PageSize())
            End If
        End Sub

        Friend Sub RaiseSelectionChanged()
            Invalidate()
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        Friend Sub ContentChanged()
            UpdateScroll()
            Invalidate()
        End Sub

        ' ---- Layout: Cell gives an item's place before scrolling, ItemBounds its place on screen.

        Private Function CellSize() As Size
            If _view = View.Details Then Return New Size(ContentWidth, Math.Max(Font.Height + 8, 36))
            Return _renderer.GetItemSize(_thumbnailSize, Font)
        End Function
        Private Function ContentWidth() As Integer
            Return ClientSize.Width - If(_vs.Visible, _vs.Width, 0)
        End Function
        Private Function HeaderHeight() As Integer
            Return If(_view = View.Details, If(HeaderFont, Font).Height + 8, 0)
        End Function
        Private Function StripTop() As Integer
            Return ClientSize.Height - CellSize.Height - If(_hs.Visible, _hs.Height, 0)
        End Function

        Private Function Cell(i As Integer) As Rectangle
            Dim cs = CellSize
            Select Case _view
                Case View.Gallery
                    Return New Rectangle(i * cs.Width, 0, cs.Width, cs.Height)
                Case View.Details, View.Pane
                    Return New Rectangle(0, i * cs.Height, cs.Width, cs.Height)
                Case Else
                    Dim cols = Math.Max(1, ContentWidth \ cs.Width)
                    Return New Rectangle((i Mod cols) * cs.Width, (i \ cols) * cs.Height, cs.Width, cs.Height)
            End Select
        End Function

        Private Function ItemBounds(i As Integer) As Rectangle
            Dim r = Cell(i)
            If _view = View.Gallery Then r.Offset(-_hs.Value, StripTop) Else r.Offset(0, HeaderHeight - _vs.Value)
            Return r
        End Function

        Private Function HitTest(p As Point) As Integer
            If p.Y < HeaderHeight Then Return -1
            For i = 0 To Items.Count - 1
                If ItemBounds(i).Contains(p) Then Return i
            Next
            Return -1
        End Function
        Private Function ActiveBar() As ScrollBar
            Return If(_view = View.Gallery, CType(_hs, ScrollBar), _vs)
        End Function
        Private Function PageSize() As Integer
            Return If(_view = View.Gallery, ClientSize.Width, ClientSize.Height - HeaderHeight)
        End Function

        Private Sub UpdateScroll()
            Dim bar = ActiveBar()
            If _view = View.Gallery Then _vs.Visible = False Else _hs.Visible = False
            ' Twice, because showing the bar narrows the grid of thumbnails.
            For pass = 1 To 2
                Dim last = If(Items.Count = 0, Rectangle.Empty, Cell(Items.Count - 1))
                Dim extent = If(_view = View.Gallery, last.Right, last.Bottom)
                bar.Maximum = Math.Max(0, extent)
                bar.LargeChange = Math.Max(1, PageSize())
                bar.SmallChange = Math.Max(1, If(_view = View.Gallery, CellSize.Width, CellSize.Height))
                bar.Visible = extent > PageSize()
            Next
            SetScroll(If(bar.Visible, bar.Value, 0))
        End Sub

        Private Sub SetScroll(value As Integer)
            Dim bar = ActiveBar()
            bar.Value = Math.Max(0, Math.Min(value, bar.Maximum - bar.LargeChange + 1))
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            If Items IsNot Nothing Then UpdateScroll()
        End Sub

        ' ---- Mouse

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            Focus()
            Dim hit = HitTest(e.Location)
            If e.Button = MouseButtons.Left OrElse (e.Button = MouseButtons.Right AndAlso hit >= 0 AndAlso Not Items(hit).IsSelected) Then
                Dim keys = Control.ModifierKeys
                If hit >= 0 AndAlso e.Button = MouseButtons.Left AndAlso (keys And Keys.Control) = Keys.Control Then
                    Items(hit).Selected = Not Items(hit).Selected
                    _anchor = hit
                ElseIf hit >= 0 AndAlso e.Button = MouseButtons.Left AndAlso (keys And Keys.Shift) = Keys.Shift Then
                    SelectWhere(Function(i) i >= Math.Min(_anchor, hit) AndAlso i <= Math.Max(_anchor, hit))
                Else
                    SelectWhere(Function(i) i = hit)
                    _anchor = Math.Max(0, hit)
                End If
            End If
            MyBase.OnMouseDown(e)
        End Sub

        ''' <summary>Sets every item's selection at once and raises SelectionChanged once if anything changed.</summary>
        Private Sub SelectWhere(test As Func(Of Integer, Boolean))
            Dim changed = False
            For i = 0 To Items.Count - 1
                If Items(i).IsSelected <> test(i) Then
                    Items(i).IsSelected = test(i)
                    changed = True
                End If
            Next
            If changed Then RaiseSelectionChanged()
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            Dim hit = HitTest(e.Location)
            If hit >= 0 AndAlso e.Button = MouseButtons.Left Then RaiseEvent ItemDoubleClick(Me, New ItemClickEventArgs(Items(hit)))
            MyBase.OnMouseDoubleClick(e)
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            Dim bar = ActiveBar()
            If bar.Visible Then SetScroll(bar.Value - Math.Sign(e.Delta) * bar.SmallChange)
            MyBase.OnMouseWheel(e)
        End Sub

        ' ---- Drawing

        ''' <summary>Loads a picture through a stream (the file stays unlocked), scaled down to fit box unless box is empty; Nothing if it does not load.</summary>
        Private Shared Function LoadImage(path As String, box As Size) As Image
            Try
                Using fs As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read), img = Image.FromStream(fs)
                    If box.IsEmpty Then Return New Bitmap(img)
                    Return New Bitmap(img, ImageListViewRenderer.Fit(img.Size, New Rectangle(Point.Empty, box)).Size)
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>The item's cached thumbnail at ThumbnailSize, or ErrorImage.</summary>
        Private Function Thumbnail(item As ImageListViewItem) As Image
            ' Thumbnails here are loaded one by one on the UI thread while painting, and each is
            ' kept on its item until ThumbnailSize changes. The library's control builds
            ' thumbnails on a background thread and fills cells in as they arrive, so painting
            ' does not wait for files to load.
            If item.ThumbSize <> _thumbnailSize Then
                If item.Thumb IsNot Nothing AndAlso item.Thumb IsNot ErrorImage Then item.Thumb.Dispose()
                item.Thumb = If(LoadImage(item.FileName, _thumbnailSize), ErrorImage)
                item.ThumbSize = _thumbnailSize
            End If
            Return item.Thumb
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g = e.Graphics
            If _view = View.Gallery Then DrawLarge(g, New Rectangle(0, 0, ClientSize.Width, StripTop))
            If _view = View.Pane Then DrawLarge(g, New Rectangle(CellSize.Width, 0, ContentWidth - CellSize.Width, ClientSize.Height))
            For i = 0 To Items.Count - 1
                Dim r = ItemBounds(i)
                If Not r.IntersectsWith(e.ClipRectangle) Then Continue For
                If _view = View.Details Then
                    DrawRow(g, Items(i), r)
                Else
                    _renderer.DrawItem(g, Items(i), r, Thumbnail(Items(i)), Items(i).IsSelected, Font)
                End If
            Next
            If _view = View.Details Then DrawHeader(g)
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>The first selected picture at full size, ErrorImage if it does not load, DefaultImage with no selection.</summary>
        Private Sub DrawLarge(g As Graphics, area As Rectangle)
            Dim item = Items.FirstOrDefault(Function(i) i.IsSelected)
            Dim img = DefaultImage
            If item IsNot Nothing Then
                If _previewItem IsNot item Then
                    If _preview IsNot Nothing Then _preview.Dispose()
                    _preview = LoadImage(item.FileName, Size.Empty)
                    _previewItem = item
                End If
                img = If(_preview, ErrorImage)
            End If
            area.Inflate(-8, -8)
            If img IsNot Nothing AndAlso area.Width > 0 AndAlso area.Height > 0 Then
                Dim r = ImageListViewRenderer.Fit(img.Size, area, True)
                g.DrawImage(img, r)
                g.DrawRectangle(SystemPens.ControlDark, r)
            End If
        End Sub

        ''' <summary>
        ''' The header here is only drawn. Clicking or dragging it does nothing, unlike the
        ''' library's Details view, where columns can be resized and sorted from the header.
        ''' </summary>
        Private Sub DrawHeader(g As Graphics)
            Dim h = HeaderHeight, x = CellSize.Height
            g.FillRectangle(SystemBrushes.Control, 0, 0, ContentWidth, h)
            g.DrawLine(SystemPens.ControlDark, 0, h - 1, ContentWidth, h - 1)
            For Each c In _columns.Where(Function(col) col.Visible)
                TextRenderer.DrawText(g, c.Text, If(HeaderFont, Font), New Rectangle(x + 4, 0, c.Width - 8, h), SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
                x += c.Width
                g.DrawLine(SystemPens.ControlDark, x - 1, 2, x - 1, h - 3)
            Next
        End Sub

        Private Sub DrawRow(g As Graphics, item As ImageListViewItem, r As Rectangle)
            If item.IsSelected Then g.FillRectangle(SystemBrushes.Highlight, r)
            Dim img = Thumbnail(item)
            If img IsNot Nothing Then g.DrawImage(img, ImageListViewRenderer.Fit(img.Size, New Rectangle(r.X + 4, r.Y + 2, r.Height - 8, r.Height - 4)))
            Dim x = r.X + r.Height
            For Each c In _columns.Where(Function(col) col.Visible)
                TextRenderer.DrawText(g, ColumnText(item, c.Type), Font, New Rectangle(x + 4, r.Y, c.Width - 8, r.Height), If(item.IsSelected, SystemColors.HighlightText, SystemColors.WindowText), TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
                x += c.Width
            Next
        End Sub

        Friend Shared Function ColumnText(item As ImageListViewItem, type As ColumnType) As String
            If type = ColumnType.Name Then Return IO.Path.GetFileNameWithoutExtension(item.FileName)
            If type = ColumnType.FilePath Then Return item.FilePath
            If type = ColumnType.FileName Then Return item.Text
            Return IO.Path.GetExtension(item.FileName).TrimStart("."c).ToUpperInvariant() & " file"
        End Function

        ''' <summary>Draws one thumbnail cell: the picture with its file name under it, highlighted when selected.</summary>
        Public Class ImageListViewRenderer
            Public Overridable Function GetItemSize(thumbnailSize As Size, font As Font) As Size
                Return New Size(thumbnailSize.Width + 12, thumbnailSize.Height + font.Height + 16)
            End Function

            Public Overridable Sub DrawItem(g As Graphics, item As ImageListViewItem, bounds As Rectangle, image As Image, selected As Boolean, font As Font)
                Dim r = Rectangle.Inflate(bounds, -3, -3), textHeight = font.Height + 4
                If selected Then g.FillRectangle(SystemBrushes.Highlight, r)
                If image IsNot Nothing Then g.DrawImage(image, Fit(image.Size, New Rectangle(r.X + 3, r.Y + 3, r.Width - 6, r.Height - textHeight - 6)))
                TextRenderer.DrawText(g, item.Text, font, New Rectangle(r.X, r.Bottom - textHeight, r.Width, textHeight), If(selected, SystemColors.HighlightText, SystemColors.WindowText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis)
            End Sub

            ''' <summary>Centres a picture of the given size in box keeping its aspect; it is only enlarged when grow is True.</summary>
            Friend Shared Function Fit(size As Size, box As Rectangle, Optional grow As Boolean = False) As Rectangle
                Dim scale = Math.Min(box.Width / size.Width, box.Height / size.Height)
                If Not grow Then scale = Math.Min(1.0, scale)
                Dim w = Math.Max(1, CInt(size.Width * scale)), h = Math.Max(1, CInt(size.Height * scale))
                Return New Rectangle(box.X + (box.Width - w) \ 2, box.Y + (box.Height - h) \ 2, w, h)
            End Function
        End Class
    End Class

    ''' <summary>The plain renderer: thumbnail with the file name under it.</summary>
    Public Class DefaultRenderer
        Inherits ImageListView.ImageListViewRenderer
    End Class

    ''' <summary>Tiles: a framed panel with the thumbnail on the left and name, folder and type beside it.</summary>
    Public Class TilesRenderer
        Inherits ImageListView.ImageListViewRenderer

        Public Overrides Function GetItemSize(thumbnailSize As Size, font As Font) As Size
            Return New Size(thumbnailSize.Width + 190, thumbnailSize.Height + 16)
        End Function

        Public Overrides Sub DrawItem(g As Graphics, item As ImageListViewItem, bounds As Rectangle, image As Image, selected As Boolean, font As Font)
            Dim r = Rectangle.Inflate(bounds, -4, -4)
            Using brush As New Drawing2D.LinearGradientBrush(r, If(selected, SystemColors.Highlight, Color.White), If(selected, SystemColors.Highlight, Color.Gainsboro), 90.0F)
                g.FillRectangle(brush, r)
            End Using
            g.DrawRectangle(If(selected, Pens.Navy, SystemPens.ControlDark), r)
            Dim side = r.Height - 8
            If image IsNot Nothing Then g.DrawImage(image, Fit(image.Size, New Rectangle(r.X + 4, r.Y + 4, side, side)))
            Dim text = item.Text & vbLf & ImageListView.ColumnText(item, ColumnType.FileType) & vbLf & item.FilePath
            TextRenderer.DrawText(g, text, font, New Rectangle(r.X + side + 12, r.Y + 4, r.Width - side - 16, r.Height - 8), If(selected, SystemColors.HighlightText, SystemColors.WindowText), TextFormatFlags.Left Or TextFormatFlags.Top Or TextFormatFlags.EndEllipsis)
        End Sub
    End Class

End Namespace
