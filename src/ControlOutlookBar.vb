' Draws a vertical strip of selectable items on the inner panel and lets the user pick one by
' clicking. Each item is an image from the image list with a centred, word-wrapped caption below
' it. The items' Checked flags are the only selection state: SelectedIndex reads the first checked
' item, and both its setter and a click clear every flag before checking one. Paint_Control,
' Initialise and LoadLocations each walk Items in the same order and measure captions the same
' way, so the n-th hit rectangle corresponds to the n-th item. A click raises the cancellable
' BeforeSelect and then, unless it is cancelled, checks the item, redraws and raises AfterSelect.
Imports System.ComponentModel

Public Class ControlOutlookBar

#Region "Fields and Properties"
    ''' <summary>
    ''' Handlers can set Cancel on the event arguments to stop a click from changing the selection.
    ''' </summary>
    Public Event BeforeSelect As BeforeSelectEventHandler
    Public Event AfterSelect As AfterSelectEventHandler

    Private _items As New OutlookBarItems

    Private _labelFont As Font
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property LabelFont As Font
        Get
            Return _labelFont
        End Get
        Set(ByVal value As Font)
            _labelFont = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Space outside the image on each side; the checked frame uses it, and its Top and Bottom also
    ''' separate one item from the next.
    ''' </summary>
    Private _imageMargin As Padding
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property ImageMargin As Padding
        Get
            Return _imageMargin
        End Get
        Set(ByVal value As Padding)
            _imageMargin = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Never set in the constructor, so it starts at zero on every side until assigned.
    ''' </summary>
    Private _imagePadding As Padding
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property ImagePadding As Padding
        Get
            Return _imagePadding
        End Get
        Set(ByVal value As Padding)
            _imagePadding = value
            Me.Refresh()
        End Set
    End Property

    Private _textMargin As Padding
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property TextMargin As Padding
        Get
            Return _textMargin
        End Get
        Set(ByVal value As Padding)
            _textMargin = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Replacing the collection only triggers a redraw; the panel height stays the same until
    ''' Initialise is called again.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public Property Items() As OutlookBarItems
        Get
            Return _items
        End Get
        Set(ByVal value As OutlookBarItems)
            _items = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Hit rectangles, one per item in Items order, rebuilt by LoadLocations before every mouse
    ''' test.
    ''' </summary>
    Private _locations As List(Of Rectangle) = New List(Of Rectangle)()

    ''' <summary>
    ''' Exposes the designer's image list; items refer to its images by ImageIndex, and its
    ''' ImageSize drives all the layout maths.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Property ImageList As ImageList
        Get
            Return imgImages
        End Get
        Set(ByVal value As ImageList)
            imgImages = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Hover state shared between the mouse-move handler, which sets it, and Paint_Control, which
    ''' draws a focus rectangle from it.
    ''' </summary>
    Dim _isOverItem As Boolean = False
    Private _hoveredRegion As Rectangle

#End Region

#Region "Selected Index"
    ''' <summary>
    ''' Returns the position of the first checked item, or -1 when none is checked.
    ''' </summary>
    Public Property SelectedIndex() As Integer
        Get
            For index = 0 To Items.Count - 1
                If Items(index).Checked Then Return index
            Next
            Return -1
        End Get

        Set(ByVal value As Integer)
            ' An index past the end is ignored without clearing anything or raising an event.
            ' Values below -1 clear the selection in the same way as -1.
            If value > Items.Count - 1 Then Return
            For index As Integer = 0 To Items.Count - 1
                Items(index).Checked = False
            Next
            ' The panel paints the selection frame, so it is redrawn for a cleared selection too.
            pnlImages.Invalidate()
            If value > -1 Then
                Items(value).Checked = True
                ' Once value is checked, SelectedIndex reads it back, so the event carries
                ' Items(value). BeforeSelect is not raised here, so code cannot veto this path.
                RaiseEvent AfterSelect(Me, New OutlookBarEventArgs(False, Items.Item(Me.SelectedIndex)))
            Else
                RaiseEvent AfterSelect(Me, New OutlookBarEventArgs(False, Nothing))
            End If

        End Set
    End Property
#End Region 'Selected Index

#Region "Constructor"
    ''' <summary>
    ''' The property setters run before InitializeComponent and each calls Refresh. LabelFont starts
    ''' as a regular-style copy of the control's current Font.
    ''' </summary>
    Public Sub New()
        Me.ImageMargin = New Padding(3)
        Me.TextMargin = New Padding(0, 3, 0, 3)
        Me.LabelFont = New Font(Font, FontStyle.Regular)
        ' This call is required by the designer.
        InitializeComponent()
        ' Double buffering is turned on for the user control itself; the panel gets its own
        ' painting through the handlers added below.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        ' Add any initialization after the InitializeComponent() call.
        AddHandler pnlImages.Paint, AddressOf Paint_Control
        AddHandler pnlImages.MouseDown, AddressOf MouseDown_Event
        AddHandler pnlImages.MouseMove, AddressOf MouseMove_Event
    End Sub
#End Region 'Constructor

#Region "Initialisation"
    ''' <summary>
    ''' Sizes the panel so it fits every item; call it after Items and the image list are set,
    ''' because an image list is required. Example: margins of 3, zero padding, TextMargin
    ''' (0,3,0,3), 32-pixel images and 13-pixel captions give 3 + 2×57 + 3 = 120 for two items.
    ''' </summary>
    Public Sub Initialise()
        Dim imgSize As Size = imgImages.ImageSize
        Dim top As Integer = ImageMargin.Top + ImagePadding.Top

        Dim textSize As New Size(0, 0)
        For Each Item As OutlookBarItem In Items
            ' Measured as Paint_Control measures it (wrapped to the panel width).
            textSize = TextRenderer.MeasureText(Item.Text, LabelFont, New Size(pnlImages.Width, 0), TextFormatFlags.WordBreak Or TextFormatFlags.ExternalLeading Or TextFormatFlags.HorizontalCenter)
            ' Each item adds the same 57-pixel step (in the example) that Paint_Control advances
            ' by, so the height matches what is painted.
            top += ImageMargin.Bottom + imgSize.Height +
                    ImagePadding.Bottom + TextMargin.Top +
            textSize.Height +
                        ImageMargin.Top + ImagePadding.Top +
                    TextMargin.Bottom
        Next

        ' Adds a trailing gap equal to the leading one, below the last caption.
        top += ImageMargin.Top + ImagePadding.Top

        pnlImages.Height = top
    End Sub

#End Region 'Initialisation

#Region "Draw the Control"
#Region "Paint_Control"
    ''' <summary>
    ''' Stacks the items from the top, centring each image and caption on the panel width. It frames
    ''' checked items and, at run time, outlines the hovered rectangle. Any exception is handed to
    ''' the dialog helper instead of propagating from the paint event.
    ''' </summary>
    Private Sub Paint_Control(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            Dim top As Integer = ImageMargin.Top + ImagePadding.Top
            Dim imgSize As Size = imgImages.ImageSize
            Dim rect As Rectangle

            For Each Item As OutlookBarItem In Items
                ' Display Text
                Dim size As Size = TextRenderer.MeasureText(Item.Text, Me.LabelFont,
                                      New Size(pnlImages.Width, 0),
                                      TextFormatFlags.WordBreak _
                                                       Or TextFormatFlags.ExternalLeading _
                                                       Or TextFormatFlags.HorizontalCenter)

                ''  Active group is selected
                If Item.Checked Then
                    Using br As SolidBrush = New SolidBrush([BackColor])
                        ' The frame starts at the item's top margin. With the example values, a
                        ' first item at top 3 gets a frame at y 0 that is 3+32+3+3+13+3 = 57 high,
                        ' exactly one layout step.
                        Dim iCheckedTop As Integer =
                    top - ImageMargin.Top - ImagePadding.Top
                        Dim iCheckedHeight As Integer =
                            imgSize.Height + ImagePadding.Top +
                            ImageMargin.Top + ImageMargin.Bottom +
                            ImagePadding.Bottom +
                            TextMargin.Top + size.Height + TextMargin.Bottom

                        Dim iCheckedWidth As Integer =
                imgSize.Width + ImageMargin.Left + ImageMargin.Right
                        ' Centred horizontally; the frame is only as wide as the image plus its
                        ' left and right margins, so long captions can spill past it.
                        rect = New Rectangle(CInt((pnlImages.Width - iCheckedWidth) / 2),
                                                  iCheckedTop, iCheckedWidth, iCheckedHeight)
                        e.Graphics.DrawRectangle(SystemPens.ControlDarkDark, rect)
                    End Using
                End If

                ' Display Image

                Dim left As Integer = CInt((pnlImages.Width - imgSize.Width) / 2)
                rect = New Rectangle(left, top, imgSize.Width, imgSize.Height)
                e.Graphics.DrawImage(imgImages.Images(Item.ImageIndex), rect)
                If Item.Checked Then rect.Offset(-ImagePadding.Left, -ImagePadding.Top) : rect.Width += ImagePadding.Horizontal : rect.Height += ImagePadding.Vertical

                ' Moves down past the image to where the caption starts.
                top += ImageMargin.Bottom + imgSize.Height + ImagePadding.Bottom + TextMargin.Top
                Dim szTxtHalf As Integer = CInt((pnlImages.Width - size.Width) / 2)
                rect = New Rectangle(szTxtHalf, top, size.Width, size.Height)

                TextRenderer.DrawText(e.Graphics, Item.Text, LabelFont, rect,
                                     ForeColor, TextFormatFlags.WordBreak Or
                                                TextFormatFlags.ExternalLeading Or
                                                TextFormatFlags.HorizontalCenter)

                ' Completes the step to the next item's image top, using the measured caption
                ' height.
                top += ImageMargin.Top + ImagePadding.Top + rect.Height + TextMargin.Bottom
            Next

            ' Hover outlines are skipped in the designer, where the mouse handlers never record a
            ' hover.
            If DesignMode = False Then
                If _isOverItem Then
                    ControlPaint.DrawFocusRectangle(e.Graphics, _hoveredRegion)
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Builds one hit rectangle per item around the image area, including ImagePadding. It starts
    ''' at ImageMargin.Top, then advances by the image, padding and margins plus the measured
    ''' caption height.
    ''' </summary>
    Private Sub LoadLocations()
        _locations.Clear()
        Dim top As Integer = ImageMargin.Top
        Dim imgSize As Size = imgImages.ImageSize
        Dim left As Integer = CInt((pnlImages.Width - imgSize.Width) / 2)
        For Each Item As OutlookBarItem In Items
            ' selecting left for image to center.
            left = CInt((pnlImages.Width - (imgSize.Width + ImagePadding.Horizontal)) / 2)
            ' Each rectangle is centred on the panel width, widened by ImagePadding left and
            ' right.
            _locations.Add(New Rectangle(left, top,
                                        imgSize.Width + ImagePadding.Horizontal,
                                        imgSize.Height + ImagePadding.Vertical))

            top += ImageMargin.Bottom + imgSize.Height + ImagePadding.Vertical

            ' Measured as Paint_Control measures it (wrapped to the panel width), so the hit
            ' boxes stay on the painted images.
            Dim size As Size = TextRenderer.MeasureText(Item.Text, LabelFont, New Size(pnlImages.Width, 0),
                                      TextFormatFlags.WordBreak _
                                                       Or TextFormatFlags.ExternalLeading _
                                                       Or TextFormatFlags.HorizontalCenter)

            top += ImageMargin.Top + size.Height + TextMargin.Top + TextMargin.Bottom
        Next
    End Sub

#End Region 'Draw the Control

#Region "Mouse Events"
    ''' <summary>
    ''' Finds which hit rectangle, if any, is under the pointer and repaints only when the hover
    ''' changes.
    ''' </summary>
    Private Sub MouseMove_Event(
        ByVal sender As Object, ByVal e As MouseEventArgs)


        Try
            Dim oldOver As Boolean = _isOverItem
            Dim oldHoverRct As Rectangle = _hoveredRegion
            MyBase.OnMouseMove(e)

            If DesignMode = False Then
                ''  mouse went somewhere else. Force rectangle
                ''  recalculation.
                _isOverItem = False
                ' Rectangles are rebuilt on every move because the panel width, items or margins
                ' may have changed since the last one.
                LoadLocations()

                For Each r As Rectangle In _locations

                    If r.Contains(e.X, e.Y) Then
                        _isOverItem = True
                        _hoveredRegion = r
                        Exit For
                    End If
                Next
            End If
            ''  Hovering state or hovered region changed, invalidate
            ''  the connected regions.
            If (oldOver <> _isOverItem) Or (oldHoverRct <> _hoveredRegion) Then

                ' Both rectangles are inflated by 12 pixels so the whole focus outline is erased
                ' and redrawn. Update repaints at once instead of waiting for the next paint
                ' cycle.
                oldHoverRct.Inflate(12, 12)
                Dim r As Object = _hoveredRegion
                r.Inflate(12, 12)
                pnlImages.Invalidate(oldHoverRct)
                pnlImages.Invalidate(r)
                pnlImages.Update()
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Hit-tests the click against the item rectangles and selects the item under it, with
    ''' BeforeSelect able to cancel.
    ''' </summary>
    Private Sub MouseDown_Event(
        ByVal sender As Object, ByVal e As MouseEventArgs)

        Try
            MyBase.OnMouseDown(e)

            If DesignMode = False Then
                LoadLocations()
                ' Counts the rectangles passed before the hit, which gives the item position
                ' because LoadLocations adds them in Items order.
                Dim index As Integer = 0
                Dim isOver As Boolean = False

                For Each r As Rectangle In _locations

                    If r.Contains(e.X, e.Y) Then
                        isOver = True
                        Exit For
                    End If

                    index += 1
                Next

                If isOver Then


                    Dim e1 As New OutlookBarEventArgs(False, Items(index))
                    RaiseEvent BeforeSelect(Me, e1)

                    ' Cancel is read back after the handlers run; if any handler set it, the
                    ' selection and AfterSelect are skipped.
                    If Not e1.Cancel Then

                        Dim iCount As Integer = 0
                        ' Exactly one item is left checked: every flag is cleared and the one at
                        ' the clicked index is set.
                        For Each Item As OutlookBarItem In Items
                            Item.Checked = False
                            If iCount = index Then
                                Item.Checked = True
                            End If
                            iCount += 1
                        Next
                        ' Redraw the control
                        Refresh()
                        RaiseEvent AfterSelect(Me, New OutlookBarEventArgs(False, Items(index)))
                    End If
                End If
            End If
        Catch ex As Exception
            AppUtilities.ShowExceptionDialog(ex)

        End Try
    End Sub

#End Region 'Mouse Events

    ''' <summary>
    ''' Keeps the panel centred with equal gaps on both sides. For example, Left 4 and a client
    ''' width of 100 give a panel width of 92.
    ''' </summary>
    Protected Overrides Sub OnResize(e As EventArgs)
        ' resize
        pnlImages.Width = ClientRectangle.Width - (2 * pnlImages.Left)
        MyBase.OnResize(e)
        Invalidate()
    End Sub

#Region "Class OutlookBarEventArgs and the delegates for the events"
    Public Delegate Sub BeforeSelectEventHandler(ByVal sender As Object, ByVal e As OutlookBarEventArgs)
    Public Delegate Sub AfterSelectEventHandler(ByVal sender As Object, ByVal e As OutlookBarEventArgs)

    ''' <summary>
    ''' Carries the item involved and a Cancel flag. Only BeforeSelect handlers can affect behaviour
    ''' through Cancel; AfterSelect always passes False.
    ''' </summary>
    Public Class OutlookBarEventArgs
        Inherits EventArgs
        Public Cancel As Boolean
        Public Item As OutlookBarItem

        Public Sub New(ByVal Cancel As Boolean, ByVal Item As OutlookBarItem)
            Me.Cancel = Cancel
            Me.Item = Item
        End Sub
    End Class
#End Region 'Class OutlookBarEventArgs and the delegates

End Class
