' Shows a scrolling list of image sources and their images, drawing only what fits by reusing
' pools of header and image child controls instead of creating one control per item. RefreshItems
' flattens the project's sorted images into myScrollableMembers, adding a header member each time
' the source changes. RealizeItems then walks that list from myFirstVisibleMemberIndex, places
' pooled controls top-down until the client height is filled, hides the rest and syncs the
' scrollbar. The scrollbar, the mouse wheel and two off-screen focus buttons all scroll through
' ScrollTo. CurrentImage follows whichever image control holds focus, and Commands must be set
' before layout, selection or drag-drop do anything.
Option Strict On
Option Explicit On

Imports DranoFen.ValnoLia.ObjectModel

Public Class ImageListControl

#Region "Access to member components and formatting related code"

    ''' <summary>
    ''' Raised when myCurrentImage changes, and also when CheckCurrentImage(True) finds the focused
    ''' control still showing the same image.
    ''' </summary>
    Public Event CurrentImageChanged As EventHandler
    Protected Sub OnCurrentImageChanged()
        RaiseEvent CurrentImageChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Pool of child controls of one type that are created once and reused on every layout. Per
    ''' layout pass, callers call ReleaseControls, then ReserveControl once per placed item, then
    ''' HideUnusedControls. The New constraint lets the pool create instances, and IFocusable
    ''' supplies the WasFocused event it listens to.
    ''' </summary>
    Private Class ControlManager(Of ControlType As {Control, IFocusable, New})

        ''' <summary>
        ''' Raised whenever any pooled control gets Enter or WasFocused, so the owner can work out
        ''' the current image again.
        ''' </summary>
        Public Event CheckCurrentImage As EventHandler
        Protected Sub OnCheckCurrentImage()
            RaiseEvent CheckCurrentImage(Me, EventArgs.Empty)
        End Sub

        Protected Sub EnterHandler(ByVal sender As Object, ByVal e As EventArgs)
            OnCheckCurrentImage()
        End Sub

        Protected Overridable Function CreateControl() As ControlType
            Return New ControlType
        End Function

        Protected ReadOnly Property FirstControl() As ControlType
            Get
                Return myControls(0)
            End Get
        End Property

        Protected ReadOnly Property Controls() As List(Of ControlType)
            Get
                Return myControls
            End Get
        End Property
        ''' <summary>
        ''' Only grows: controls are added by EnsureControls and never removed.
        ''' </summary>
        Private myControls As New List(Of ControlType)

        ''' <summary>
        ''' Grows the pool until the controls' combined height covers the parent's client height,
        ''' and always creates at least one control, even for a parent without height, so that
        ''' ControlHeight can be read. Existing controls are only resized, never removed. Returns
        ''' True only when new controls were created.
        ''' </summary>
        Public Function EnsureControls(ByVal parent As Control, ByVal width As Integer) As Boolean
            Dim controlEnsured As Boolean
            ' A parent without height is skipped unless the pool is still empty, so a collapsed
            ' parent still gets the one control that ControlHeight needs.
            If parent.ClientRectangle.Height > 0 OrElse myControls.Count = 0 Then
                For Each Ctrl As ControlType In myControls
                    Ctrl.Width = width
                Next
                ' A fresh, unparented instance used only to read the default height, so the loop
                ' assumes every pooled control has that height.
                Dim MeasureControl As New ControlType
                Dim OverallHeight As Integer = myControls.Count * MeasureControl.Height
                ' Example: parent client height 250, control height 100, empty pool: controls are
                ' added at totals 0, 100 and 200, and the loop stops at 300, giving three
                ' controls.
                While OverallHeight < parent.ClientRectangle.Height Or myControls.Count = 0
                    Dim Ctrl As ControlType = CreateControl()
                    controlEnsured = True
                    ' New controls start hidden at the top-left; RealizeItems positions and shows
                    ' them when it reserves them.
                    Ctrl.Visible = False
                    Ctrl.Top = 0
                    Ctrl.Left = 0
                    Ctrl.Width = width
                    ' Placeholder value only; SetTabOrder assigns the real tab indices after
                    ' layout.
                    Ctrl.TabIndex = 1
                    AddHandler Ctrl.Enter, AddressOf EnterHandler
                    AddHandler Ctrl.WasFocused, AddressOf EnterHandler
                    parent.Controls.Add(Ctrl)
                    myControls.Add(Ctrl)
                    OverallHeight += MeasureControl.Height
                End While
            End If
            Return controlEnsured
        End Function

        ''' <summary>
        ''' Index of the last control handed out by ReserveControl; -1 means none has been reserved
        ''' in this pass.
        ''' </summary>
        Private myLastReservedIndex As Integer = -1
        Public Overridable Sub ReleaseControls()
            myLastReservedIndex = -1
        End Sub

        ''' <summary>
        ''' Hands out pooled controls in creation order. The caller must not reserve more than the
        ''' pool holds, and RealizeItems relies on EnsureControls having sized each pool to cover
        ''' the client height.
        ''' </summary>
        Public Function ReserveControl() As ControlType
            myLastReservedIndex += 1
            Return myControls(myLastReservedIndex)
        End Function

        ''' <summary>
        ''' After ReleaseControls with nothing reserved, the range starts at 0, so every control in
        ''' the pool is hidden.
        ''' </summary>
        Public Sub HideUnusedControls()
            For I As Integer = myLastReservedIndex + 1 To myControls.Count - 1
                myControls(I).Visible = False
            Next
        End Sub

        ''' <summary>
        ''' Needs at least one control, so EnsureControls must have run.
        ''' </summary>
        Public ReadOnly Property ControlHeight() As Integer
            Get
                Return FirstControl.Height
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Image pool that also shares the CommandHistory with each control and passes every control's
    ''' ImageEdited on as its own event.
    ''' </summary>
    Private Class ImageInfoControlManager : Inherits ControlManager(Of ImageInfoControl)

        Public Event ImageEdited As EventHandler
        Protected Sub OnImageEdited()
            RaiseEvent ImageEdited(Me, EventArgs.Empty)
        End Sub

        Private Sub ImageEditedHandler(ByVal sender As Object, ByVal e As EventArgs)
            OnImageEdited()
        End Sub

        Private myCommands As CommandHistory
        Public Property Commands() As CommandHistory
            Get
                Return myCommands
            End Get
            Set(ByVal value As CommandHistory)
                ' Existing controls get the new history here, and controls created later get it in
                ' CreateControl, so the assignment works before or after the pool grows.
                myCommands = value
                For Each Ctrl As ImageInfoControl In Controls
                    Ctrl.Commands = myCommands
                Next
            End Set
        End Property

        ''' <summary>
        ''' Builds the control itself rather than through MyBase.CreateControl, so it can attach the
        ''' history and the edit handler first.
        ''' </summary>
        Protected Overrides Function CreateControl() As ImageInfoControl
            Dim Ctrl As New ImageInfoControl
            Ctrl.Commands = myCommands
            AddHandler Ctrl.ImageEdited, AddressOf ImageEditedHandler
            Return Ctrl
        End Function

        ''' <summary>
        ''' Thumbnail size is read from the first pooled control, so EnsureControls must have run
        ''' before RefreshItems requests thumbnails.
        ''' </summary>
        Public ReadOnly Property ThumbnailWidth() As Integer
            Get
                Return FirstControl.ThumbnailWidth
            End Get
        End Property

        Public ReadOnly Property ThumbnailHeight() As Integer
            Get
                Return FirstControl.ThumbnailHeight
            End Get
        End Property

        ''' <summary>
        ''' Clears Image on every pooled control, not only the reserved ones, so hidden controls
        ''' keep no reference to images from a previous layout or project.
        ''' </summary>
        Public Overrides Sub ReleaseControls()
            MyBase.ReleaseControls()
            For Each Ctrl As ImageInfoControl In Controls
                Ctrl.Image = Nothing
            Next
        End Sub

    End Class

    ''' <summary>
    ''' Carries the source whose header was expanded or collapsed; a null source is rejected.
    ''' </summary>
    Private Class ImageSourceHeaderExpandedChangedEventArgs : Inherits EventArgs

        Public Sub New(ByVal source As ImageSourceBase)
            If source Is Nothing Then
                Throw New ArgumentNullException("source")
            End If
            mySource = source
        End Sub

        Private mySource As ImageSourceBase
        Public ReadOnly Property Source() As ImageSourceBase
            Get
                Return mySource
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Header pool that turns each header control's IsExpandedChanged into one event carrying that
    ''' header's Source.
    ''' </summary>
    Private Class ImageSourceHeaderControlManager : Inherits ControlManager(Of ImageSourceHeaderControl)

        Public Event IsExpandedChanged(ByVal sender As Object, ByVal e As ImageSourceHeaderExpandedChangedEventArgs)
        Protected Sub OnIsExpandedChanged(ByVal e As ImageSourceHeaderExpandedChangedEventArgs)
            RaiseEvent IsExpandedChanged(Me, e)
        End Sub

        Private Sub ControlIsExpandedChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
            ' The cast holds because this handler is attached only to header controls, in
            ' CreateControl below.
            Dim HeaderControl As ImageSourceHeaderControl = CType(sender, ImageSourceHeaderControl)
            OnIsExpandedChanged(New ImageSourceHeaderExpandedChangedEventArgs(HeaderControl.Source))
        End Sub

        Protected Overrides Function CreateControl() As ImageSourceHeaderControl
            Dim Ctrl As ImageSourceHeaderControl = MyBase.CreateControl()
            AddHandler Ctrl.IsExpandedChanged, AddressOf ControlIsExpandedChangedEventHandler
            Return Ctrl
        End Function

    End Class

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses further down receive the managers' events.
    ''' </summary>
    Private WithEvents myImageSourceHeaderManager As New ImageSourceHeaderControlManager
    Private WithEvents myImageInfoManager As New ImageInfoControlManager

    Private myCommands As CommandHistory
    ''' <summary>
    ''' Flat, ordered list of header and image members built by RefreshItems; hidden image members
    ''' stay in it.
    ''' </summary>
    Private myScrollableMembers As New List(Of ScrollableMemberBase)
    ''' <summary>
    ''' Index into myScrollableMembers, hidden members included, of the first member RealizeItems
    ''' lays out.
    ''' </summary>
    Private myFirstVisibleMemberIndex As Integer

    ''' <summary>
    ''' Must run before myCommands is replaced, because it detaches from the old project's
    ''' ImageSources list through the current value.
    ''' </summary>
    Private Sub RemoveRelations()
        If Not myCommands Is Nothing Then
            RemoveHandler myCommands.Project.ImageSources.ListChanged, AddressOf Me.ListChangedEventHandler
        End If
        myImageInfoManager.ReleaseControls()
    End Sub

    Private Sub AddRelations()
        If Not myCommands Is Nothing Then
            AddHandler myCommands.Project.ImageSources.ListChanged, AddressOf Me.ListChangedEventHandler
        End If
    End Sub

    Private Function ClientWidth() As Integer
        Return ClientRectangle.Width - SystemInformation.VerticalScrollBarWidth
    End Function

    Private Function ClientHeight() As Integer
        Return ClientRectangle.Height
    End Function

    Private Class TopComparer : Implements IComparer(Of Control)
        Public Function Compare(ByVal x As Control, ByVal y As Control) As Integer Implements IComparer(Of Control).Compare
            Return x.Top.CompareTo(y.Top)
        End Function
    End Class

    ''' <summary>
    ''' Gives each visible child of CPanel a tab index from 101 upward in top-to-bottom order and
    ''' turns TabStop off for hidden ones. Example: visible tops -23, 0 and 100 get 101, 102 and
    ''' 103. The up receiver sits at a negative Top and the down receiver at CPanel.Height, so they
    ''' sort first and last.
    ''' </summary>
    Private Sub SetTabOrder()
        Dim VisibleControls As New List(Of Control)
        For Each Control As Control In CPanel.Controls
            If Control.Visible Then
                VisibleControls.Add(Control)
            Else
                Control.TabStop = False
            End If
        Next
        VisibleControls.Sort(New TopComparer)
        Dim CurrentTabIndex As Integer = 100
        For Each Control As Control In VisibleControls
            CurrentTabIndex += 1
            Control.TabStop = True
            Control.TabIndex = CurrentTabIndex
        Next
    End Sub

    ''' <summary>
    ''' Buttons kept just outside CPanel's visible area. Tabbing past the first or last visible item
    ''' lands on one of them, and its GotFocus handler scrolls by one member.
    ''' </summary>
    Private WithEvents ScrollUpFocusReceiver As Button
    Private WithEvents ScrollDownFocusReceiver As Button

    Private Sub EnsureControls()
        If ScrollUpFocusReceiver Is Nothing Then
            ScrollUpFocusReceiver = New Button
            With ScrollUpFocusReceiver
                ' A negative Top equal to its own height puts the button just above the panel's
                ' visible area.
                .Top = -ScrollUpFocusReceiver.Height
                .TabIndex = 0
                .TabStop = True
            End With
            CPanel.Controls.Add(ScrollUpFocusReceiver)
        End If
        ' Or, not OrElse, so both pools always run EnsureControls; with short-circuiting, the
        ' header pool would not grow whenever the image pool did.
        If myImageInfoManager.EnsureControls(CPanel, CPanel.Width) Or myImageSourceHeaderManager.EnsureControls(CPanel, CPanel.Width) Then
            If ScrollDownFocusReceiver Is Nothing Then
                ScrollDownFocusReceiver = New Button
            End If
            With ScrollDownFocusReceiver
                ' Moved to the bottom edge whenever either pool grows, so it stays below every
                ' pooled control.
                .Top = CPanel.Height
                .Anchor = AnchorStyles.Top
                .TabStop = True
            End With
            CPanel.Controls.Add(ScrollDownFocusReceiver)
        End If
        ' Tab order is recomputed on every call, including calls where no control was added.
        SetTabOrder()
    End Sub

    ''' <summary>
    ''' Scrollbar units are visible members. LargeChange is the number of image rows that fit, at
    ''' least 1. In Windows Forms the highest Value a user can reach is Maximum - LargeChange + 1,
    ''' here count - 1. Example: 10 members, client height 300, row height 100: LargeChange 3,
    ''' Maximum 11, reachable values 0 to 9. With no members the bar is disabled.
    ''' </summary>
    Private Sub SetScrollbarMaximum(ByVal count As Integer)
        CScrollBar.Minimum = 0
        If ClientHeight() < myImageInfoManager.ControlHeight Then
            CScrollBar.LargeChange = 1
        Else
            CScrollBar.LargeChange = ClientHeight() \ myImageInfoManager.ControlHeight
        End If
        If count = 0 Then
            CScrollBar.Maximum = 1
            CScrollBar.Enabled = False
        Else
            CScrollBar.Maximum = count - 2 + CScrollBar.LargeChange
            CScrollBar.Enabled = True
        End If
    End Sub

    Private Sub RealizeItems()
        If Not myCommands Is Nothing Then

            EnsureControls()

            ' Both pools must be released before reserving, or ReserveControl would continue from
            ' the previous pass's index.
            myImageInfoManager.ReleaseControls()
            myImageSourceHeaderManager.ReleaseControls()

            ' Carried from the most recent header, so every image after a collapsed header is
            ' hidden until the next header.
            Dim mustShowImageInfos As Boolean = False
            ' Counts every image, including those in collapsed sources, so the number shown is the
            ' image's 1-based position in the sorted order.
            Dim imageNumber As Integer = 0

            ' Counts visible members (every header and each image of an expanded source), which is
            ' the scroll range in scrollbar units.
            Dim result As Integer
            Dim newFirstVisibleMemberPosition As Integer
            Dim verticalPosition As Integer = 0

            For I As Integer = 0 To myScrollableMembers.Count - 1

                ' Turns the full-list index into a visible-member position for the scrollbar.
                ' Example: members [collapsed header, image, image, header, image] with first
                ' index 3 give result 1 here, because the two hidden images were not counted.
                If I = myFirstVisibleMemberIndex Then
                    newFirstVisibleMemberPosition = result
                End If

                If TypeOf myScrollableMembers(I) Is ScrollableImageSourceMember Then
                    Dim ssm As ScrollableImageSourceMember = CType(myScrollableMembers(I), ScrollableImageSourceMember)
                    ' Members before the first index, or after the space is filled, are still
                    ' walked to update visibility and counters. The last control placed may extend
                    ' past the bottom edge.
                    If I >= myFirstVisibleMemberIndex And verticalPosition < ClientHeight() Then
                        Dim HeaderControl As ImageSourceHeaderControl = myImageSourceHeaderManager.ReserveControl
                        HeaderControl.Commands = myCommands
                        HeaderControl.Top = verticalPosition
                        HeaderControl.Visible = True
                        HeaderControl.Source = ssm.Source
                        ' IsContinued marks a header repeated for a source that already appeared
                        ' earlier in the sorted order.
                        HeaderControl.IsContinued = ssm.IsContinued
                        verticalPosition += HeaderControl.Height
                    End If
                    mustShowImageInfos = ssm.Source.IsExpanded
                    result += 1

                ElseIf TypeOf myScrollableMembers(I) Is ScrollableImageInfoMember Then
                    Dim sism As ScrollableImageInfoMember = CType(myScrollableMembers(I), ScrollableImageInfoMember)
                    imageNumber += 1
                    ' Visibility is stored on the member here, so ScrollTo and EnsureVisible see
                    ' the expansion state from the last RealizeItems.
                    sism.Visible = mustShowImageInfos
                    If mustShowImageInfos Then
                        If I >= myFirstVisibleMemberIndex And verticalPosition < ClientHeight() Then
                            Dim ImageInfoControl As ImageInfoControl = myImageInfoManager.ReserveControl
                            ImageInfoControl.Top = verticalPosition
                            ImageInfoControl.Visible = True
                            ImageInfoControl.Image = sism.ImageInfo
                            ImageInfoControl.ImageNumber = imageNumber
                            ' A bar is drawn on a side where the neighbouring member in the full
                            ' list is also an image, so the first and last images after a header
                            ' lack the top and bottom bar.
                            ImageInfoControl.TopBar = (I > 0) AndAlso (TypeOf myScrollableMembers(I - 1) Is ScrollableImageInfoMember)
                            ImageInfoControl.BottomBar = (I < myScrollableMembers.Count - 1) AndAlso (TypeOf myScrollableMembers(I + 1) Is ScrollableImageInfoMember)
                            verticalPosition += ImageInfoControl.Height
                        End If
                        result += 1
                    End If
                End If
            Next

            ' Pooled controls not reserved in this pass are hidden, which removes items that
            ' scrolled out or were collapsed.
            myImageInfoManager.HideUnusedControls()
            myImageSourceHeaderManager.HideUnusedControls()

            SetScrollbarMaximum(result)
            ' Value is set only after SetScrollbarMaximum has set the range it has to fall within.
            CScrollBar.Value = newFirstVisibleMemberPosition

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds myScrollableMembers from the project's sorted images, requests thumbnails, lays out
    ''' again and then focuses focusImage, or a default image when it is Nothing.
    ''' </summary>
    Private Sub RefreshItems(ByVal focusImage As ImageInfo)

        ' Sources that already have a header, used to mark later headers for the same source as
        ' continued.
        Dim added As New Hashtable

        If Not myCommands Is Nothing Then

            EnsureControls()

            myScrollableMembers.Clear()
            Dim currentSource As ImageSourceBase = Nothing

            Dim SortedImages() As SortedImageInfo = myCommands.Project.ImageSources.GetSortedImages(False)

            For Each OneImage As SortedImageInfo In SortedImages
                ' A header is added each time the source differs from the previous image's source.
                ' Example: sorted A1, A2, B1, A3 gives header A, A1, A2, header B, B1, continued
                ' header A, A3.
                If OneImage.Source IsNot currentSource Then
                    currentSource = OneImage.Source
                    myScrollableMembers.Add(New ScrollableImageSourceMember(currentSource, added.Contains(OneImage.Source), myImageSourceHeaderManager.ControlHeight))
                    If Not added.Contains(OneImage.Source) Then
                        added.Add(currentSource, currentSource)
                    End If
                End If
                myScrollableMembers.Add(New ScrollableImageInfoMember(OneImage.Image, myImageInfoManager.ControlHeight))
            Next

            ' Requests a thumbnail for every sorted image, from last to first, at the size the
            ' image controls display.
            For I As Integer = SortedImages.Length - 1 To 0 Step -1
                ThumbnailGenerator.Instance.RequestThumbnail(SortedImages(I).Image, myImageInfoManager.ThumbnailWidth, myImageInfoManager.ThumbnailHeight, False)
            Next

            RealizeItems()

            EnsureVisible(focusImage)

        End If

    End Sub

#End Region

#Region "User Interface Handling"

    ''' <summary>
    ''' Setter order: detach from the old project, drop pending thumbnail requests, scroll back to
    ''' the top, pass the history to image controls, attach, rebuild, then force a current-image
    ''' notification. When Nothing is assigned, only the detach, the cleared requests and a cleared
    ''' current image take effect.
    ''' </summary>
    Public Property Commands() As CommandHistory
        Get
            Return myCommands
        End Get
        Set(ByVal value As CommandHistory)
            RemoveRelations()
            ThumbnailGenerator.Instance.ClearRequests()
            myCommands = value
            myFirstVisibleMemberIndex = 0
            If Not myCommands Is Nothing Then
                myImageInfoManager.Commands = myCommands
                AddRelations()
                RefreshItems(Nothing)
            End If
            CheckCurrentImage(True)
        End Set
    End Property

    ''' <summary>
    ''' A drop is accepted when at least one dropped path is an existing directory or a path
    ''' ImageSourceBase.IsImage accepts.
    ''' </summary>
    Private Function IsValidForDragDrop(ByVal data As IDataObject) As Boolean
        If data.GetDataPresent(DataFormats.FileDrop) Then
            For Each path As String In CType(data.GetData(DataFormats.FileDrop), String())
                If IO.Directory.Exists(path) OrElse ImageSourceBase.IsImage(path) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    Private Sub ImageListControl_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragEnter
        If IsValidForDragDrop(e.Data) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub ImageListControl_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles Me.DragDrop
        If IsValidForDragDrop(e.Data) Then
            e.Effect = DragDropEffects.Copy
            ' All dropped paths go to the command history as one AddImagesViaDragDrop command.
            myCommands.Execute(New Commands.AddImagesViaDragDrop(CType(e.Data.GetData(DataFormats.FileDrop), String())))
        End If
    End Sub

    Private Sub ImageListControl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' Resizing lays out again, and EnsureControls inside RealizeItems grows the pools when the
        ' control gets taller.
        RealizeItems()
    End Sub

    ''' <summary>
    ''' The argument is a position among visible members, the scrollbar's unit, and is turned into
    ''' an index in the full list. Example: members [header, hidden, hidden, header, image, image]
    ''' with position 2 give index 4. Positions past the end clamp to the last visible member, and
    ''' negative ones to 0.
    ''' </summary>
    Private Sub ScrollTo(ByVal firstVisibleMember As Integer)
        Dim previousVisible As Integer = -1
        Dim newFirstVisible As Integer = -1
        Dim lastVisible As Integer = -1
        ' Children are validated before any relayout, because RealizeItems gives the pooled
        ' controls different images.
        ValidateChildren()
        If firstVisibleMember < 0 Then
            firstVisibleMember = 0
        End If
        For I As Integer = 0 To myScrollableMembers.Count - 1
            If myScrollableMembers(I).Visible Then
                lastVisible = I
                previousVisible += 1
                If previousVisible = firstVisibleMember Then
                    newFirstVisible = I
                    Exit For
                End If
            End If
        Next
        If newFirstVisible < 0 And lastVisible >= 0 Then
            newFirstVisible = lastVisible
        End If
        ' Layout runs only when the first index really changes, but the current image is checked
        ' again every time.
        If newFirstVisible >= 0 And newFirstVisible <> myFirstVisibleMemberIndex Then
            myFirstVisibleMemberIndex = newFirstVisible
            RealizeItems()
        End If
        CheckCurrentImage(False)
    End Sub

    Private Sub CScrollBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles CScrollBar.Scroll
        ScrollTo(e.NewValue)
    End Sub

    Private Sub ImageListControl_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' One wheel notch is a Delta of 120, so a notch up scrolls back one member; with integer
        ' division, deltas under 120 in size scroll nothing.
        ScrollTo(CScrollBar.Value - e.Delta \ 120)
    End Sub

    Private Sub myImageSourceHeaderManager_CheckCurrentImage(ByVal sender As Object, ByVal e As System.EventArgs) Handles myImageSourceHeaderManager.CheckCurrentImage
        ' Focusing a header control means no image is current.
        CurrentImage = Nothing
    End Sub

    Private Sub myImageSourceHeaderManager_ExpandedChanged(ByVal sender As Object, ByVal e As ImageSourceHeaderExpandedChangedEventArgs) Handles myImageSourceHeaderManager.IsExpandedChanged
        RealizeItems()
    End Sub

    Private Sub myImageInfoManager_CheckCurrentImage(ByVal sender As Object, ByVal e As EventArgs) Handles myImageInfoManager.CheckCurrentImage
        CheckCurrentImage(False)
    End Sub

    Private Sub myImageInfoManager_ImageEdited(ByVal sender As Object, ByVal e As EventArgs) Handles myImageInfoManager.ImageEdited
        ' Forced, so listeners hear of an edit even though the current image has not changed.
        CheckCurrentImage(True)
    End Sub

    Private Sub ListChangedEventHandler(ByVal sender As Object, ByVal e As ImageSourceCollectionChangedEventArgs)
        ' Any change to the project's source list rebuilds all members and focuses the image named
        ' in the event.
        Me.RefreshItems(e.FocusImage)
        CheckCurrentImage(True)
    End Sub

    ''' <summary>
    ''' Reached by tabbing backwards past the topmost item. After scrolling up one member, focus
    ''' moves to the visible child with the smallest Top, ignoring both receivers. At the top of the
    ''' list nothing happens and focus stays on the button.
    ''' </summary>
    Private Sub ScrollUpFocusReceiver_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollUpFocusReceiver.GotFocus
        If Me.myFirstVisibleMemberIndex > 0 Then
            ScrollTo(CScrollBar.Value - 1)
            Dim newControl As Control = Nothing
            Dim newControlTop As Integer = Integer.MaxValue
            For Each Control As Control In CPanel.Controls
                If Control.Top < newControlTop And Control.Visible And Not Control Is ScrollUpFocusReceiver And Not Control Is ScrollDownFocusReceiver Then
                    newControlTop = Control.Top
                    newControl = Control
                End If
            Next
            If Not newControl Is Nothing Then
                newControl.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tab counterpart for scrolling down: after scrolling one member forward, focus goes to the
    ''' visible child with the largest Top, receivers excluded.
    ''' </summary>
    Private Sub ScrollDownFocusReceiver_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ScrollDownFocusReceiver.GotFocus
        If Me.myFirstVisibleMemberIndex < Me.myScrollableMembers.Count - 1 Then
            ScrollTo(CScrollBar.Value + 1)
            Dim newControl As Control = Nothing
            Dim newControlTop As Integer = Integer.MinValue
            For Each Control As Control In CPanel.Controls
                If Control.Top > newControlTop And Control.Visible And Not Control Is ScrollUpFocusReceiver And Not Control Is ScrollDownFocusReceiver Then
                    newControlTop = Control.Top
                    newControl = Control
                End If
            Next
            If Not newControl Is Nothing Then
                newControl.Focus()
            End If
        End If
    End Sub

    Private myCurrentImage As ImageInfo

    ''' <summary>
    ''' Reading this while CPanel holds focus first re-checks the focused control, so a read can
    ''' raise CurrentImageChanged.
    ''' </summary>
    Public Property CurrentImage() As ImageInfo
        Get
            If CPanel.ContainsFocus Then
                CheckCurrentImage(False)
            End If
            Return myCurrentImage
        End Get
        Private Set(ByVal value As ImageInfo)
            ' Compared by reference; the event is raised only when the value changes.
            If Not value Is myCurrentImage Then
                myCurrentImage = value
                OnCurrentImageChanged()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Finds the image control that contains focus and takes its image as current; force re-raises
    ''' the event when that image is already current. With no history or no focused image control,
    ''' the current image becomes Nothing.
    ''' </summary>
    Private Sub CheckCurrentImage(ByVal force As Boolean)
        If Not myCommands Is Nothing Then
            For Each ctrl As Control In CPanel.Controls
                If TypeOf ctrl Is ImageInfoControl Then
                    With CType(ctrl, ImageInfoControl)
                        If .ContainsFocus Then
                            If force And .Image Is myCurrentImage Then
                                OnCurrentImageChanged()
                            Else
                                CurrentImage = .Image
                            End If
                            Return
                        End If
                    End With
                End If
            Next
        End If
        CurrentImage = Nothing
    End Sub

    ''' <summary>
    ''' Focuses the visible image control showing image, but only if it fits fully inside the client
    ''' height or is taller than the client area. Example: client height 250, control height 100 at
    ''' Top 200 ends at 300, so it is not accepted and Nothing is returned.
    ''' </summary>
    Private Function GoToControl(ByVal image As ImageInfo) As ImageInfoControl
        For Each control As Control In CPanel.Controls
            If TypeOf control Is ImageInfoControl AndAlso control.Visible AndAlso CType(control, ImageInfoControl).Image Is image AndAlso ((ClientHeight() >= control.Top + control.Height) Or (ClientHeight() < control.Height)) Then
                control.Focus()
                Return CType(control, ImageInfoControl)
            End If
        Next
        Return Nothing
    End Function

    Private Function EnsureVisible(ByVal image As ImageInfo) As ImageInfoControl
        If image Is Nothing Then
            ' With no target, the first image of an expanded source is used; if there is none,
            ' nothing is focused.
            For Each sii As SortedImageInfo In myCommands.Project.ImageSources.GetSortedImages(False)
                If sii.Source.IsExpanded Then
                    image = sii.Image
                    Exit For
                End If
            Next
            If image Is Nothing Then
                Return Nothing
            End If
        End If
        Dim CurrentControl As ImageInfoControl = GoToControl(image)
        If Not CurrentControl Is Nothing Then
            Return CurrentControl
        End If
        Dim I As Integer = 0
        Dim scrollIndex As Integer = -1
        For Each Member As ScrollableMemberBase In myScrollableMembers
            If Member.Visible Then
                If TypeOf Member Is ScrollableImageInfoMember AndAlso CType(Member, ScrollableImageInfoMember).ImageInfo Is image Then
                    scrollIndex = I
                    Exit For
                End If
                I += 1
            End If
        Next
        ' An image not among the visible members, such as one in a collapsed source, falls back to
        ' the default image.
        If scrollIndex = -1 Then
            Return EnsureVisible(Nothing)
        End If
        ' When scrolling down, scrollIndex steps back while the preceding visible member still fits
        ' above the target, so the target ends up near the bottom rather than at the top. Example:
        ' client height 300 with 100-pixel rows leaves spaceLeft 200, so two rows fit above.
        ' scrollIndex counts visible members, as the scrollbar value does.
        If scrollIndex > CScrollBar.Value Then
            Dim spaceLeft As Integer = ClientHeight() - myImageInfoManager.ControlHeight
            Dim visibleMembers As List(Of ScrollableMemberBase) = myScrollableMembers.FindAll(Function(member) member.Visible)
            While (scrollIndex > 0) AndAlso visibleMembers(scrollIndex - 1).ControlHeight <= spaceLeft
                scrollIndex -= 1
                spaceLeft -= visibleMembers(scrollIndex).ControlHeight
            End While
        End If
        ' GoToControl can still return Nothing when the control does not fit fully after
        ' scrolling.
        ScrollTo(scrollIndex)
        Return GoToControl(image)
    End Function


#End Region

    ''' <summary>
    ''' Common base of list members: a visibility flag, used when counting scroll positions, and the
    ''' pixel height of the control that displays the member.
    ''' </summary>
    Private MustInherit Class ScrollableMemberBase

        Private myVisible As Boolean = True
        Private myControlHeight As Integer

        Public Sub New(ByVal controlHeight As Integer)
            If controlHeight < 0 Then
                Throw New ArgumentOutOfRangeException("controlHeight", "controlHeight must not be negative")
            End If
            myControlHeight = controlHeight
        End Sub

        Public Overridable Property Visible() As Boolean
            Get
                Return myVisible
            End Get
            Set(ByVal value As Boolean)
                myVisible = value
            End Set
        End Property

        Public ReadOnly Property ControlHeight() As Integer
            Get
                Return myControlHeight
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Header member; headers are always visible, and setting Visible to False throws.
    ''' </summary>
    Private Class ScrollableImageSourceMember : Inherits ScrollableMemberBase

        Public Sub New(ByVal source As ImageSourceBase, ByVal isContinued As Boolean, ByVal controlHeight As Integer)
            MyBase.New(controlHeight)
            If source Is Nothing Then
                Throw New ArgumentNullException("source")
            End If
            mySource = source
            myIsContinued = isContinued
            MyBase.Visible = True
        End Sub

        Private mySource As ImageSourceBase
        Public ReadOnly Property Source() As ImageSourceBase
            Get
                Return mySource
            End Get
        End Property

        Public Overrides Property Visible() As Boolean
            Get
                Return MyBase.Visible
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    MyBase.Visible = value
                Else
                    Throw New ArgumentException("ScrollableImageSourceMember.Visible cannot be set to False")
                End If
            End Set
        End Property

        Private myIsContinued As Boolean
        Public ReadOnly Property IsContinued() As Boolean
            Get
                Return myIsContinued
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Image member wrapping one ImageInfo; RealizeItems sets its visibility from the expansion
    ''' state of the preceding header.
    ''' </summary>
    Private Class ScrollableImageInfoMember : Inherits ScrollableMemberBase

        Public Sub New(ByVal imageInfo As ImageInfo, ByVal controlHeight As Integer)
            MyBase.New(controlHeight)
            If imageInfo Is Nothing Then
                Throw New ArgumentNullException("imageInfo")
            End If
            myImageInfo = imageInfo
        End Sub

        Private myImageInfo As ImageInfo
        Public ReadOnly Property ImageInfo() As ImageInfo
            Get
                Return myImageInfo
            End Get
        End Property

    End Class

    Public ReadOnly Property MoveUpPossible() As Boolean
        Get
            ' Or evaluates both sides; reading CurrentImage may re-check focus and raise
            ' CurrentImageChanged.
            If myScrollableMembers.Count = 0 Or CurrentImage Is Nothing Then
                Return False
            End If
            For Each Member As ScrollableMemberBase In myScrollableMembers
                If TypeOf Member Is ScrollableImageInfoMember Then
                    ' Returns at the first image member in the whole list, hidden ones included,
                    ' so moving up is possible unless the current image is that first one.
                    Return Not CurrentImage Is CType(Member, ScrollableImageInfoMember).ImageInfo
                End If
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Moving down is possible unless the current image is the last image member in the whole list,
    ''' hidden ones included.
    ''' </summary>
    Public ReadOnly Property MoveDownPossible() As Boolean
        Get
            If myScrollableMembers.Count = 0 Or CurrentImage Is Nothing Then
                Return False
            Else
                Dim LastScrollableImageInfoMember As ScrollableImageInfoMember = Nothing
                For Each member As ScrollableMemberBase In myScrollableMembers
                    If TypeOf member Is ScrollableImageInfoMember Then
                        LastScrollableImageInfoMember = CType(member, ScrollableImageInfoMember)
                    End If
                Next
                If LastScrollableImageInfoMember Is Nothing Then
                    Return False
                Else
                    Return Not CurrentImage Is LastScrollableImageInfoMember.ImageInfo
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Expands any collapsed source that contains image and lays out again, then scrolls to the
    ''' image and focuses its description or its title. Exit For leaves only the inner loop, so the
    ''' remaining sources are still checked.
    ''' </summary>
    Public Sub SelectImage(ByVal image As ImageInfo, ByVal focusDescription As Boolean)
        For Each Source As ImageSourceBase In myCommands.Project.ImageSources
            If Not Source.IsExpanded Then
                For Each ImageInfo As ImageInfo In Source.GetAllImages
                    If ImageInfo Is image Then
                        Source.IsExpanded = True
                        RealizeItems()
                        Exit For
                    End If
                Next
            End If
        Next
        Dim ControlWithImage As ImageInfoControl = EnsureVisible(image)
        ControlWithImage.Focus()
        If focusDescription Then
            ControlWithImage.FocusDescription()
        Else
            ControlWithImage.FocusTitle()
        End If
    End Sub

    Public Sub GoToImageNumber(ByVal imageNumber As Integer)
        ' imageNumber is a zero-based index into the sorted array, unlike the 1-based number
        ' RealizeItems shows on each control.
        Dim SortedImage As SortedImageInfo = myCommands.Project.ImageSources.GetSortedImages(False)(imageNumber)
        If Not SortedImage.Source.IsExpanded Then
            ' The source is expanded and laid out again first, so the image member is visible when
            ' EnsureVisible searches for it.
            SortedImage.Source.IsExpanded = True
            RealizeItems()
        End If
        EnsureVisible(SortedImage.Image)
    End Sub

End Class
