' Binds to a document viewer control and adds an annotation editing layer on top of it: a balloon
' editor for the single selected annotation, hover tooltips, a right-click or Space context menu,
' and confirmation prompts for deletes and unsaved edits. The Viewer setter subscribes the viewer
' events. Those handlers route through recalculateAnnotation and showBalloon to open or move the
' balloon, and through hideBaloon to close it. They re-raise the viewer activity as this
' component's own annotation events. SyncXDocToViewer loads one page's image and annotations from
' a CscXDocument into the viewer, and SyncViewerToXDoc writes the viewer's annotations back into
' that same page. Most of the behaviour depends on three shared fields: m_IsAnnOpen,
' m_LastAnnotationIndex and m_bSync, the last of which mutes prompts and events while a page is
' being loaded.
#Region " Imports "

Imports Galtarix.Annotations.Controls
Imports Galtarix.Memphis.Viewer
Imports System.Reflection
Imports System.Threading
Imports System.Text
Imports Galtarix.Cascade.XDoc
Imports Galtarix.Transformation.Shared
Imports Galtarix.Annotations.Events

#End Region

Namespace Components

<System.ComponentModel.Designer(GetType(Galtarix.Annotations.Design.AnnotationProviderDesigner)), _
    System.ComponentModel.ProvideProperty("AnnotationContainer", GetType(Control)), _
    ToolboxBitmapAttribute(GetType(AnnotationProvider), "Galtarix.Annotations.Ant.ico")> _
Public Class AnnotationProvider
    Inherits System.ComponentModel.Component
    Implements System.ComponentModel.IExtenderProvider

#Region " Private members "

    ''' <summary>
    ''' Field initializers run in declaration order, so this value is already set when m_ResMgr is
    ''' built on the next lines; changing it later has no effect on the resource lookups.
    ''' </summary>
    Public ROOT_NAMESPACE As String = "Galtarix.Annotations"
    ''' <summary>
    ''' Compared with the lower-cased FileType of a page's source file to choose the PDF loading
    ''' path in SyncXDocToViewer.
    ''' </summary>
    Private Const SOURCE_TYPE_PDF As String = "pdf"
    ''' <summary>
    ''' Supplies every localized string used here: DeleteText, SaveText, ViewerSizeTooSmall, the
    ''' three context menu captions and the balloon's button texts.
    ''' </summary>
    Private m_ResMgr As New System.Resources.ResourceManager(ROOT_NAMESPACE & ".AnnotationProvider_lng", _
    GetType(AnnotationProvider).Module.Assembly)
    ''' <summary>
    ''' Set only through the Viewer property. Apart from HideAll and ShowAll, the public methods
    ''' dereference it without a null check, so a viewer must be bound before they are called.
    ''' </summary>
    Private m_Viewer As AxMpsViewer
    ''' <summary>
    ''' One balloon serves every annotation; it is re-parented into each bound viewer's Controls so
    ''' its position is expressed in viewer client coordinates.
    ''' </summary>
    Private m_Baloon As AnnotationBalloon = New AnnotationBalloon
    Private m_AnnotationWidth As Integer
    Private m_AnnotationForeColor As Color
    Private m_AnnotationBackColor As Color
    Private m_AnnotationHeight As Integer
    ''' <summary>
    ''' Starts at 20 but reaches the balloon only when the AnnotationPointerSize setter runs.
    ''' </summary>
    Private m_AnnotationPointerSize As Integer = 20
    ''' <summary>
    ''' When False, most viewer handlers return early or only close the balloon;
    ''' recalculateAnnotation still opens it when called with bForce True.
    ''' </summary>
    Private m_bEnabled As Boolean
    Private m_bAllowMultiselection As Boolean
    ''' <summary>
    ''' Index of the annotation whose balloon was last opened, added or navigated to, with -1
    ''' meaning none. hideBaloon resets it to -1 after raising AnnotationClosed; the save and
    ''' balloon-close handlers leave it unchanged.
    ''' </summary>
    Private m_LastAnnotationIndex As Integer = -1
    Private m_oForm As Form
    ''' <summary>
    ''' showContextMenu does nothing unless this is True.
    ''' </summary>
    Private m_bContextMenues As Boolean
    ''' <summary>
    ''' Icon size in client pixels. It offsets the tooltip, centres the balloon pointer and new
    ''' annotations on the icon, and widens the visibility margin in recalculateAnnotation.
    ''' </summary>
    Private m_AnnIconWidth As Integer = 16
    Private m_AnnIconHeight As Integer = 16
    ''' <summary>
    ''' True while the balloon is open. hideBaloon is a no-op while it is False, and the mouse-move
    ''' handler suppresses tooltips while it is True.
    ''' </summary>
    Private m_IsAnnOpen As Boolean
    ''' <summary>
    ''' Raised around SyncXDocToViewer and exposed as IsInSync; while True, the delete prompt,
    ''' AnnotationAdded and AnnotationDeleted are suppressed and SyncViewerToXDoc returns at once.
    ''' </summary>
    Private m_bSync As Boolean
    Private m_XDoc As CscXDocument
    ''' <summary>
    ''' -1 until the first SyncXDocToViewer; SyncViewerToXDoc refuses to run while it is negative.
    ''' </summary>
    Private m_PageIndex As Integer = -1
    ''' <summary>
    ''' Stops showTooltip from calling Show again on every mouse move over the same icon;
    ''' hideTooltip clears it.
    ''' </summary>
    Private m_bTooltipShown As Boolean = False
    Private m_sMsgBoxCaption As String = String.Empty
    Private m_Icon As Icon
    ''' <summary>
    ''' Native GDI bitmap handle stored as an Integer, with 0 meaning no custom icon; it is released
    ''' through DeleteObject whenever the Icon property is replaced.
    ''' </summary>
    Private m_IconPointer As Integer = 0
    ''' <summary>
    ''' Read by the "add" context command as the client point on which the new annotation's icon is
    ''' centred.
    ''' </summary>
    Private m_LastX As Integer
    Private m_lastY As Integer
    ''' <summary>
    ''' Set by InsertOneAnnotationByUserClick; the next AnnotationAdded event selects the new
    ''' annotation and clears it.
    ''' </summary>
    Private m_bInserting As Boolean

    ''' <summary>
    ''' Declares the gdi32 DeleteObject function, which the Icon setter calls to free the previous
    ''' HBITMAP before creating a new one.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("gdi32.dll")> _
    Public Shared Function DeleteObject(ByVal handle As IntPtr) As Boolean
    End Function

#End Region

#Region " Construction "

    ''' <summary>
    ''' Without a container, Me.Container is Nothing, so initControls skips initTooltip.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' This call is required by the Component Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        initControls()
        initHandlers()

    End Sub

    ''' <summary>
    ''' Adding to the container first sites the component, so Me.Container is non-null by the time
    ''' initControls decides whether to create the tooltip.
    ''' </summary>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' This call is required by the Component Designer.
        container.Add(Me)
        ' This call is required by the Component Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        initControls()
        initHandlers()

    End Sub

    ''' <summary>
    ''' The caption is stored last, after initialization; message boxes use an empty caption until
    ''' this constructor or MessageBoxCaption sets one.
    ''' </summary>
    Public Sub New(ByVal container As System.ComponentModel.IContainer, ByVal MsgBoxCaption As String)
        ' This call is required by the Component Designer.
        container.Add(Me)
        ' This call is required by the Component Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        initControls()
        initHandlers()
        m_sMsgBoxCaption = MsgBoxCaption
    End Sub

    ''' <summary>
    ''' Returns False for every object, so the designer attaches the declared AnnotationContainer
    ''' property to no control.
    ''' </summary>
    Public Function CanExtend(ByVal extendee As Object) As Boolean Implements System.ComponentModel.IExtenderProvider.CanExtend
        Return False
    End Function
#End Region

#Region "Properties"

    Public WriteOnly Property MessageBoxCaption() As String
        Set(ByVal value As String)
            ' Used as the title of every message box this component shows.
            m_sMsgBoxCaption = value
        End Set
    End Property

    Public Property AnnotationPointerSize() As Integer
        Get
            Return m_AnnotationPointerSize
        End Get
        Set(ByVal value As Integer)
            m_AnnotationPointerSize = value
            ' Forwarded immediately, unlike width, height and colours, which are copied to the
            ' balloon only when it is next positioned.
            m_Baloon.BaloonPointerSize = value
        End Set
    End Property

    Public Property IsInSync() As Boolean
        Get
            Return m_bSync
        End Get
        Set(ByVal value As Boolean)
            ' Setting this from outside has the same muting effect as a running SyncXDocToViewer.
            m_bSync = value
        End Set
    End Property

    Public Property Visible() As Boolean
        Get
            ' Any exception from the balloon is swallowed, so the getter reports False and the
            ' setter silently does nothing.
            Try
                Return m_Baloon.Visible
            Catch
                Return False
            End Try
        End Get
        Set(ByVal value As Boolean)
            Try
                m_Baloon.Visible = value
            Catch
            End Try
        End Set
    End Property

    Public ReadOnly Property AnnotationText() As String
        Get
            ' Returns the balloon's current text, which may hold unsaved edits that differ from
            ' the annotation's stored AnnotationText.
            Return m_Baloon.BaloonText
        End Get
    End Property

    Public Property Viewer() As AxMpsViewer
        Get
            Return m_Viewer
        End Get
        Set(ByVal value As AxMpsViewer)
            'Unbind the viewer if we are setting a null viewer
            If value Is Nothing Then
                ' Assigning Nothing detaches the old viewer's handlers; the balloon stays in that
                ' viewer's Controls collection.
                If Not m_Viewer Is Nothing Then
                    unBindViewer()
                End If
                m_Viewer = Nothing
                Return
            End If

            'Otherwise set the viewer and proceed
            If Not m_Viewer Is Nothing Then
                ' Detaching first means the old viewer no longer drives the balloon once the new
                ' one is bound.
                unBindViewer()
            End If
            m_Viewer = value

            ' These flags can only be applied once the control has a handle; otherwise
            ' _viewerInitProperties applies them when HandleCreated fires.
            If m_Viewer.IsHandleCreated Then
                m_Viewer.AllowAnnotationDeletion = True
                m_Viewer.AllowAnnotationSelection = True
                m_Viewer.AllowAnnotationMove = True
                m_Viewer.DisallowAnnotationMultiSelect = Not m_bAllowMultiselection
            End If
            If Not m_Viewer Is Nothing Then
                If m_Viewer.IsHandleCreated Then
                    If m_IconPointer <> 0 Then
                        m_Viewer.SetCustomAnnotationIcon(m_IconPointer)
                    End If
                End If
            End If

            'Bind the new viewer
            initViewerHandlers()
            ' The Contains check prevents adding the balloon twice when the same viewer is
            ' assigned again.
            If Not m_Viewer.Controls.Contains(m_Baloon) Then
                m_Viewer.Controls.Add(m_Baloon)
            End If
        End Set
    End Property

    Public Property AnnotationWidth() As Integer
        Get
            Return m_AnnotationWidth
        End Get
        Set(ByVal value As Integer)
            ' Copied to the balloon's Width, and used as its fixed min and max size, on the next
            ' recalculateAnnotation and showBalloon.
            m_AnnotationWidth = value
        End Set
    End Property

    Public Property AnnotationHeight() As Integer
        Get
            Return m_AnnotationHeight
        End Get
        Set(ByVal value As Integer)
            m_AnnotationHeight = value
        End Set
    End Property

    Public Property AnnotationBackColor() As Color
        Get
            Return m_AnnotationBackColor
        End Get
        Set(ByVal value As Color)
            ' Applied to the balloon only on the next recalculateAnnotation, not immediately.
            m_AnnotationBackColor = value
        End Set
    End Property

    Public Property AnnotationForeColor() As Color
        Get
            Return m_AnnotationForeColor
        End Get
        Set(ByVal value As Color)
            m_AnnotationForeColor = value
        End Set
    End Property

    Public Property Enabled() As Boolean
        Get
            Return m_bEnabled
        End Get
        Set(ByVal value As Boolean)
            m_bEnabled = value
        End Set
    End Property

    Public ReadOnly Property IsAnnotationFocused() As Boolean
        Get
            ' ContainsFocus is True when the balloon itself or any of its child controls has
            ' focus.
            Return m_Baloon.ContainsFocus
        End Get
    End Property

    Public ReadOnly Property IsInserting() As Boolean
        Get
            ' True between InsertOneAnnotationByUserClick and the next AnnotationAdded event or
            ' StopInserting.
            Return m_bInserting
        End Get
    End Property

    Public Property AllowMultiSelection() As Boolean
        Get
            Return m_bAllowMultiselection
        End Get
        Set(ByVal value As Boolean)
            ' The viewer flag is inverted; it is also reapplied by the Viewer setter and on
            ' HandleCreated, so it holds across handle recreation.
            m_bAllowMultiselection = value
            If Not Me.m_Viewer Is Nothing Then
                Me.m_Viewer.DisallowAnnotationMultiSelect = Not m_bAllowMultiselection
            End If
        End Set
    End Property

    Public Property DrawContextMenues() As Boolean
        Get
            Return m_bContextMenues
        End Get
        Set(ByVal value As Boolean)
            ' Checked on every showContextMenu call, so it can be toggled at any time.
            m_bContextMenues = value
        End Set
    End Property

    Public Property Icon() As Icon
        Get
            Return m_Icon
        End Get
        Set(ByVal value As Icon)
            m_Icon = value
            ' The previous native bitmap is freed before the new one is made, so at most one
            ' handle is held at a time.
            If m_IconPointer <> 0 Then
                DeleteObject(New IntPtr(m_IconPointer))
                m_IconPointer = 0
            End If
            If Not value Is Nothing Then
                Dim hbmp As IntPtr
                ' The temporary Bitmap is disposed after GetHbitmap; the returned HBITMAP is a
                ' separate native object that stays alive until DeleteObject. Black is the
                ' background colour used for transparent pixels.
                Using bmp As Bitmap = m_Icon.ToBitmap()
                    hbmp = bmp.GetHbitmap(Color.Black)
                End Using
                m_IconPointer = hbmp.ToInt32()
                If Not m_Viewer Is Nothing Then
                    ' Without a handle, the icon is applied later by _viewerInitProperties or
                    ' showBalloon.
                    If m_Viewer.IsHandleCreated Then
                        m_Viewer.SetCustomAnnotationIcon(m_IconPointer)
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property XDocument() As CscXDocument
        Get
            ' The document last passed to SyncXDocToViewer, or Nothing before the first sync.
            Return m_XDoc
        End Get
    End Property

#End Region

#Region "events"

    ''' <summary>
    ''' Every event below carries the affected annotation index in AnnIndex; the sender is this
    ''' provider, except AnnotationSelected and the balloon-close AnnotationClosed, which pass on
    ''' their original sender.
    ''' </summary>
    Public Delegate Sub AnnotationEventHandler(ByVal sender As Object, ByVal e As AnnotationEventArgs)
    Public Delegate Sub MakeInvisibleDelegate()

    Public Event AnnotationOpened As AnnotationEventHandler
    Public Event AnnotationClosed As AnnotationEventHandler
    Public Event AnnotationSaved As AnnotationEventHandler
    Public Event AnnotationSelected As AnnotationEventHandler
    Public Event AnnotationAdded As AnnotationEventHandler
    Public Event AnnotationDeleted As AnnotationEventHandler
    Public Event AnnotationMoved As AnnotationEventHandler

#End Region

#Region "eventHandlers"

    ''' <summary>
    ''' Fires before the viewer deletes an annotation; e.annIndex of -1 is ignored.
    ''' </summary>
    Private Sub _viewerPreDelete(ByVal sender As Object, ByVal e As _IMpsViewerEvents_AnnotationDeletedEvent)
        If e.annIndex = -1 Then
            Return
        End If
        If Not Me.IsInSync Then
            ' DeleteText is formatted with the annotation index as {0}; anything other than Yes
            ' sets bCancel so the viewer keeps the annotation.
            If Not DialogResult.Yes = MessageBox.Show(String.Format(m_ResMgr.GetString("DeleteText").ToString(), _
                    e.annIndex.ToString()), m_sMsgBoxCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button1) Then
                e.bCancel = True
                'Refocus the viewer
                m_Viewer.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires after the deletion; AnnotationDeleted is re-raised only outside sync and for a
    ''' non-negative index.
    ''' </summary>
    Private Sub _viewerDeleted(ByVal sender As Object, ByVal e As _IMpsViewerEvents_AnnotationDeleted2Event)
        'Repaint the viewer so that the ancestor tree gets deactivated
        m_Viewer.Refresh()

        If Not Me.IsInSync Then
            If e.annIndex >= 0 Then
                Dim oEventArgs As AnnotationEventArgs
                oEventArgs = New AnnotationEventArgs
                oEventArgs.AnnIndex = e.annIndex
                RaiseEvent AnnotationDeleted(Me, oEventArgs)
            End If
        End If
    End Sub

    Private Sub _viewerMove(ByVal sender As Object, ByVal e As _IMpsViewerEvents_AnnotationMovedEvent)
        If Me.Enabled Then
            ' Repositions the balloon only when it is open and an index is recorded, so that it
            ' follows the moved icon.
            If Not m_LastAnnotationIndex = -1 And m_IsAnnOpen Then
                Me.recalculateAnnotation(False, True)
            End If
        Else
            hideBaloon()
        End If
        ' The UTC timestamp is updated and AnnotationMoved is raised even when the provider is
        ' disabled or in sync.
        m_Viewer.Annotations.Item(e.annIndex).AnnotationTimeStamp = getTimestamp()
        Dim oEventArgs As New AnnotationEventArgs
        oEventArgs.AnnIndex = e.annIndex
        RaiseEvent AnnotationMoved(Me, oEventArgs)
    End Sub

    Private Sub _viewerOpened(ByVal sender As Object, ByVal e As _IMpsViewerEvents_AnnotationOpenedEvent)

        If Me.Enabled Then
            ' Opens the balloon without bForce, which is fine here because Enabled was just
            ' checked; focus moves into the balloon.
            Me.recalculateAnnotation(False, True)
            Dim oEventArgs As New AnnotationEventArgs
            oEventArgs.AnnIndex = e.annIndex
            RaiseEvent AnnotationOpened(Me, oEventArgs)
        Else
            hideBaloon()
        End If
    End Sub

    ''' <summary>
    ''' Handles every annotation the viewer reports as added. For example, after
    ''' InsertOneAnnotationByUserClick the user clicks and the viewer adds index 3: insertion is
    ''' switched off, 3 is selected and m_bInserting cleared, AnnotationAdded(3) is raised, and
    ''' because its text is empty the balloon opens focused.
    ''' </summary>
    Private Sub _viewerAdded(ByVal sender As Object, ByVal e As _IMpsViewerEvents_AnnotationAddedEvent)
        If Me.Enabled Then
            Dim i As Integer = e.annIndex

            'Makes sure that you cannot insert further annotations
            m_Viewer.AllowAnnotationInsert = False

            m_Viewer.Annotations.DeselectAnnotations()
            m_Viewer.Annotations.Item(i).Locked = False
            ' New annotations take the collection's default visibility and are unlocked so
            ' SetAnnotationText can edit them.
            m_Viewer.Annotations.Item(i).Visible = m_Viewer.Annotations.DefVisible
            If m_bInserting Then
                m_Viewer.Annotations.SelectAnnotation(i)
                m_bInserting = False
            End If

            m_LastAnnotationIndex = i
            If Not Me.m_bSync Then
                Dim oEventArgs As New AnnotationEventArgs
                oEventArgs.AnnIndex = i
                RaiseEvent AnnotationAdded(Me, oEventArgs)
            End If

            ' Only an empty, non-sync annotation auto-opens, so annotations that already carry
            ' text stay closed.
            If Not Me.m_LastAnnotationIndex = -1 And m_Viewer.Annotations.Item(i).AnnotationText = String.Empty And Not Me.m_bSync Then
                m_Viewer.Annotations.Item(i).Selected() = True

                Me.recalculateAnnotation(True, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the flags and icon that the Viewer setter could not apply because the viewer had no
    ''' handle yet.
    ''' </summary>
    Private Sub _viewerInitProperties(ByVal sender As Object, ByVal e As EventArgs)

        If Not m_Viewer Is Nothing Then
            If m_Viewer.IsHandleCreated Then
                m_Viewer.AllowAnnotationDeletion = True
                m_Viewer.AllowAnnotationSelection = True
                m_Viewer.AllowAnnotationMove = True
                If m_IconPointer <> 0 Then
                    m_Viewer.SetCustomAnnotationIcon(m_IconPointer)
                End If
                m_Viewer.DisallowAnnotationMultiSelect = Not Me.m_bAllowMultiselection
            End If
        End If
    End Sub

    Private Sub _viewerKeyUp(ByVal sender As Object, ByVal e As _IMpsViewerEvents_KeyUpEvent)
        If Not Me.Enabled Then
            Return
        End If
        ' With exactly one selection, the menu appears at the annotation's icon corner instead of
        ' at the mouse.
        If e.keyCode = 32 And e.shift = 0 Then ' KEY_SPACE
            If Me.m_Viewer.Annotations.SelectedCount = 1 Then
                Dim x As Integer = m_Viewer.Annotations.Item(m_Viewer.Annotations.SelectedIndex(0)).Left
                Dim y As Integer = m_Viewer.Annotations.Item(m_Viewer.Annotations.SelectedIndex(0)).Top
                ' x and y are converted in place from document to client coordinates before being
                ' used as the menu position.
                m_Viewer.Doc2Client(x, y)

                showContextMenu(x, y)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the hovered annotation's text as a tooltip; e.annIndex is -1 when the pointer is over
    ''' no icon.
    ''' </summary>
    Private Sub _viewerMouseMove(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseMoveEvent)
        If Not Me.Enabled Then
            Return
        End If
        If Me.m_IsAnnOpen Then
            'Annotation is already open, don't show the tooltip
            e.bHandled = True
            hideTooltip()
            Return
        End If
        If e.annIndex <> -1 Then
            showTooltip(e.annIndex)
        Else
            hideTooltip()
        End If

    End Sub

    Private Sub _viewerMouseUp(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseUpEvent)
        If Not Me.Enabled Then
            Return
        End If
        Dim annIndex As Integer
        Dim bHandled As Boolean = False

        ' transform the coordinates
        Dim x As Integer = e.x
        Dim y As Integer = e.y
        ' Only the copy is converted; hit testing uses document coordinates, while the menu below
        ' still uses the original client point e.x, e.y.
        m_Viewer.Client2Doc(x, y)


        ' find annotation with the point in icon
        annIndex = m_Viewer.GetAnnotationAt(x, y)
        ' first change selection (if requested)

        If e.button = 2 Then ' RMB
            If annIndex >= 0 Then
                ' change selection
                m_Viewer.Annotations.DeselectAnnotations()
                ' A right click on an icon makes that annotation the only selection, so the menu
                ' acts on it and not on an earlier multi-selection.
                m_Viewer.Annotations.Item(annIndex).Selected() = True
            End If
            showContextMenu(e.x, e.y)
        Else
            ' A left or middle click on empty space closes an open balloon, which may prompt to
            ' save.
            If m_IsAnnOpen And annIndex < 0 Then
                hideBaloon()
            End If
        End If

        ' finally, set the bHandled
        e.bHandled = bHandled

    End Sub

    Private Sub _viewerMouseDblClicked(ByVal sender As Object, ByVal e As _IMpsViewerEvents_MouseDoubleClickEvent)
        If Not Me.m_Viewer Is Nothing AndAlso Me.m_Viewer.IsHandleCreated Then
            ' With a selection present, the double click is marked handled so the viewer's own
            ' double-click processing is skipped.
            If Me.m_Viewer.Annotations.SelectedCount > 0 Then
                e.bHandled = True
            End If
        End If
    End Sub

    Private Sub _viewerSelect(ByVal sender As Object, ByVal e As _IMpsViewerEvents_AnnotationSelectionChangedEvent)
        'raise the AnnotationSelected event    
        If Me.Enabled Then
            hideTooltip()
            If e.bSelected Then
                Dim oEventArgs As New AnnotationEventArgs
                oEventArgs.AnnIndex = e.annIndex
                ' When the balloon is already open, it moves to the newly selected annotation; a
                ' closed balloon stays closed on selection.
                If Not m_LastAnnotationIndex = -1 And m_IsAnnOpen Then
                    Me.recalculateAnnotation(False, e.bSelected)
                End If
                RaiseEvent AnnotationSelected(sender, oEventArgs)
            Else
                ' Deselection closes the balloon, which may prompt to save and raises
                ' AnnotationClosed.
                Me.hideBaloon()
            End If
        Else
            hideBaloon()
        End If
    End Sub

    Private Sub _viewerOffsetChanged(ByVal sender As Object, ByVal e As _IMpsViewerEvents_OffsetChangedEvent)
        ' The balloon is placed in client coordinates, so any scroll would leave it detached from
        ' its icon; it is closed instead of moved.
        hideBaloon()
    End Sub

    Private Sub _viewerZoomChanged(ByVal sender As Object, ByVal e As EventArgs)
        hideBaloon()
    End Sub

    ''' <summary>
    ''' m_IsAnnOpen is cleared first, so later hideBaloon calls return early and neither prompt
    ''' again nor raise AnnotationClosed for this save.
    ''' </summary>
    Private Sub _baloon_AnnotationSaved(ByVal sender As Object, ByVal e As EventArgs)
        m_IsAnnOpen = False
        Me.SaveAnnotation()
        ' The worker thread marshals MakeInvisible back through Invoke, so the balloon is hidden
        ' on its own UI thread once this handler has returned and the message loop runs.
        Dim oThread As System.Threading.Thread = New System.Threading.Thread(AddressOf StartMakingInvisible)
        oThread.Start()
        m_Viewer.Focus()
    End Sub

    Private Sub MakeInvisible()
        m_Baloon.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on the worker thread; Invoke blocks it until the UI thread has executed MakeInvisible.
    ''' </summary>
    Private Sub StartMakingInvisible()
        Dim myinvoker As MakeInvisibleDelegate = New MakeInvisibleDelegate(AddressOf MakeInvisible)
        m_Baloon.Invoke(myinvoker)
    End Sub

    ''' <summary>
    ''' Index for the event is the first selected annotation; m_LastAnnotationIndex is not reset on
    ''' this path.
    ''' </summary>
    Private Sub _baloon_AnnotationClosed(ByVal sender As Object, ByVal e As EventArgs)
        ' The AnnotationClosed event should only be raised once.
        ' However in some cases mostly when baloon is closed but because of
        ' multiple click events there may be more than one event raised.
        ' As after baloon is closed we set the m_IsAnnOpen to false
        ' set the m_IsAnnOpen to false first so other click event will 
        ' see it false here and will not enter the if block

        m_IsAnnOpen = False

        Dim oEventArgs As New AnnotationEventArgs()
        oEventArgs.AnnIndex = m_Viewer.Annotations.SelectedIndex(0)
        m_Baloon.Visible = False
        RaiseEvent AnnotationClosed(sender, oEventArgs)
        m_Viewer.Focus()
    End Sub

    Private Sub _baloon_MoveNext(ByVal sender As Object, ByVal e As EventArgs)
        ' Balloon next/previous buttons use the same wrap-around navigation as the public methods,
        ' starting from m_LastAnnotationIndex.
        Me.MoveToNextAnnotation()
    End Sub

    Private Sub _baloon_MovePrevious(ByVal sender As Object, ByVal e As EventArgs)
        Me.MoveToPreviousAnnotation()
    End Sub

#End Region

#Region "methods"

    Public Sub HideAll()
        If m_Viewer Is Nothing Then
            Return
        End If

        ' The balloon is closed first, because hiding the annotations would otherwise leave it
        ' pointing at an invisible icon.
        hideBaloon()

        m_Viewer.AnnotationsVisible = False
        m_Viewer.Refresh()

    End Sub

    Public Sub ShowAll()
        If m_Viewer Is Nothing Then
            Return
        End If

        ' Does not reopen the balloon closed by HideAll.
        m_Viewer.AnnotationsVisible = True

        m_Viewer.Refresh()
    End Sub

    ''' <summary>
    ''' Start from the iFrom annotation and move to the next
    ''' If iFrom is not set use the Last moved annotation
    ''' As the last moved annotation is selected after the
    ''' operation use this one as iFrom. If the iFrom is not set
    ''' and the last moved is -1 return -1. This means user moved
    ''' to the Annotation marker with the mouse.
    ''' </summary>
    ''' <param name="iFrom"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MoveToNextAnnotation(Optional ByVal iFrom As Integer = -1) As Integer

        ' For example, with 3 annotations: from 0 it moves to 1, and from 2 it wraps to 0; with no
        ' annotations it returns -1.
        Dim iNext As Integer = -1
        Dim last As Integer = m_LastAnnotationIndex
        Dim Open As Boolean = m_IsAnnOpen
        ' hideBaloon may prompt to save and resets the index and open flag, so both are saved
        ' beforehand and restored afterwards; the balloon then reopens on the next annotation if
        ' it had been open.
        hideBaloon()
        m_LastAnnotationIndex = last
        m_IsAnnOpen = Open
        If iFrom = -1 Then
            If m_LastAnnotationIndex = -1 Then
                Return -1
            End If
        Else
            m_LastAnnotationIndex = iFrom
        End If

        If m_LastAnnotationIndex < Me.m_Viewer.Annotations.Count - 1 Then
            Me.m_LastAnnotationIndex += 1
        Else
            ' Wraps to the first annotation, or yields -1 when the collection is empty.
            Me.m_LastAnnotationIndex = If(Me.m_Viewer.Annotations.Count > 0, 0, -1)
        End If
        iNext = Me.m_LastAnnotationIndex

        If iNext >= 0 Then
            Dim drawBaloon As Boolean = Me.m_IsAnnOpen
            Me.m_Viewer.Annotations.DeselectAnnotations()
            m_Viewer.Annotations.Item(iNext).Selected() = True
            m_LastAnnotationIndex = iNext

            If Not m_LastAnnotationIndex = -1 And drawBaloon Then
                ' Forced, so navigation reopens the balloon even when the provider is disabled.
                Me.recalculateAnnotation(True, True)
            End If

            Return iNext
        End If

        'No next annotation
        Return -1

    End Function

    Public Sub SetAnnotationText(ByVal sText As String, Optional ByVal index As Integer = -1)
        ' -1 means the last opened or navigated annotation; if that is also -1, nothing happens.
        If index = -1 Then
            index = m_LastAnnotationIndex
        End If
        ' Locked annotations are left unchanged without any notice.
        If index >= 0 AndAlso Not Me.m_Viewer.Annotations.Item(index).Locked Then
            Me.m_Viewer.Annotations.Item(index).AnnotationText = sText
            If Not m_LastAnnotationIndex = -1 And m_IsAnnOpen Then
                ' The open balloon is redrawn from the annotation, so it shows the new text.
                Me.recalculateAnnotation(True, True)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Start from the iFrom annotation and move to the previous
    ''' If iFrom is not set use the Last moved annotation
    ''' As the last moved annotation is selected after the
    ''' operation use this one as iFrom. If the iFrom is not set
    ''' and the last moved is -1 return -1. This means user moved
    ''' to the Annotation marker with the mouse.
    ''' </summary>
    ''' <param name="iFrom"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MoveToPreviousAnnotation(Optional ByVal iFrom As Integer = -1) As Integer
        ' For example, with 3 annotations: from 2 it moves to 1, and from 0 it wraps to 2; with
        ' none it computes -1 and returns -1.
        Dim iNext As Integer = -1
        Dim last As Integer = m_LastAnnotationIndex
        Dim open As Boolean = m_IsAnnOpen
        hideBaloon()
        m_LastAnnotationIndex = last
        m_IsAnnOpen = open
        If iFrom = -1 Then
            If m_LastAnnotationIndex = -1 Then
                Return -1
            End If
        Else
            m_LastAnnotationIndex = iFrom
        End If

        ' m_LastAnnotationIndex is at least 0 here, so the else branch handles index 0 by wrapping
        ' to the end.
        If m_LastAnnotationIndex >= 1 Then
            Me.m_LastAnnotationIndex -= 1
        Else
            Me.m_LastAnnotationIndex = Me.m_Viewer.Annotations.Count - 1
        End If
        iNext = Me.m_LastAnnotationIndex

        If iNext >= 0 Then
            Dim drawBaloon As Boolean = Me.m_IsAnnOpen
            Me.m_Viewer.Annotations.DeselectAnnotations()
            m_Viewer.Annotations.Item(iNext).Selected() = True
            m_LastAnnotationIndex = iNext
            If Not m_LastAnnotationIndex = -1 And drawBaloon Then
                Me.recalculateAnnotation(True, True)
            End If

            Return iNext
        End If
        'No next annotation
        Return -1

    End Function

    Public Function AddAnnotation(ByVal sText As String, ByVal lXCoord As Integer, _
            ByVal lYCoord As Integer, ByVal Author As String, ByVal TimeStamp As String) As Integer

        ' Coordinates are document coordinates; returns the index of the newly selected
        ' annotation, or -1 when any exception occurs.
        Dim retval As Integer
        Try
            Dim annotation2 As MpsAnnotation = Me.m_Viewer.Annotations.Add(lXCoord, lYCoord, sText, Author, TimeStamp)
            annotation2.Visible = True
            Me.m_Viewer.Annotations.DeselectAnnotations()
            ' Selects the last index, relying on Add appending to the end of the collection.
            Me.m_Viewer.Annotations.SelectAnnotation(Me.m_Viewer.Annotations.Count - 1)
            ' Turns all annotations visible again, undoing a prior HideAll.
            m_Viewer.AnnotationsVisible = True

            retval = Me.m_Viewer.Annotations.SelectedIndex(Me.m_Viewer.Annotations.SelectedCount - 1)
            Return retval
        Catch
            Return -1
        End Try
    End Function

    Public Sub MoveAnnotation(ByVal vector As Size, Optional ByVal index As Integer = -1)
        If index = -1 Then
            ' Defaults to the last opened or navigated annotation; without one the call is
            ' ignored.
            index = m_LastAnnotationIndex
        End If
        If index = -1 Then
            Return
        End If
        Dim editedAnnotation As MpsAnnotation = Me.m_Viewer.Annotations.Item(index)
        ' The vector is in document units. For example, Size(10, -5) moves the icon 10 right and 5
        ' up.
        editedAnnotation.Left += vector.Width
        editedAnnotation = Me.m_Viewer.Annotations.Item(index)
        editedAnnotation.Top += vector.Height
        If Me.m_IsAnnOpen Then
            Me.recalculateAnnotation(True, True)
        End If

    End Sub

    Public Sub SaveAnnotation(Optional ByVal bSaveTheLastClosed As Boolean = False)

        ' A single selection takes priority: it is written even when bSaveTheLastClosed is True,
        ' while the event below then reports m_LastAnnotationIndex.
        If Me.m_Viewer.Annotations.SelectedCount = 1 Then
            Me.m_Viewer.Annotations.Item(Me.m_Viewer.Annotations.SelectedIndex(0)).AnnotationText = Me.m_Baloon.BaloonText
            ' Stored as a UTC round-trip string from getTimestamp; the balloon shows it in local
            ' time through formatTimestamp.
            Me.m_Viewer.Annotations.Item(Me.m_Viewer.Annotations.SelectedIndex(0)).AnnotationTimeStamp = getTimestamp()
        ElseIf bSaveTheLastClosed Then
            ' Path used by hideBaloon after the selection has already changed, while
            ' m_LastAnnotationIndex still holds the closed annotation.
            Me.m_Viewer.Annotations.Item(Me.m_LastAnnotationIndex).AnnotationText = Me.m_Baloon.BaloonText
            Me.m_Viewer.Annotations.Item(Me.m_LastAnnotationIndex).AnnotationTimeStamp = getTimestamp()
        End If
        Dim oEventArgs As New AnnotationEventArgs()
        If bSaveTheLastClosed Then
            oEventArgs.AnnIndex = Me.m_LastAnnotationIndex
        Else
            oEventArgs.AnnIndex = Me.m_Viewer.Annotations.SelectedIndex(0)
        End If
        Me.m_Baloon.BaloonText = Me.m_Baloon.BaloonText
        ' The balloon shows the saved timestamp, converted to local time when it parses.
        Me.m_Baloon.BaloonTimeStamp = formatTimestamp(Me.m_Viewer.Annotations.Item(oEventArgs.AnnIndex).AnnotationTimeStamp)

        RaiseEvent AnnotationSaved(Me, oEventArgs)
        ' Redraws the viewer so the changed annotation is repainted.
        m_Viewer.Refresh()
    End Sub

    ''' <summary>
    ''' x and y are viewer client coordinates; they are converted to screen coordinates only when
    ''' the popup is shown.
    ''' </summary>
    Public Sub showContextMenu(ByVal x As Integer, ByVal y As Integer)
        If Not m_bContextMenues Then
            Return
        End If

        If ContextMenuStrip1 Is Nothing Then
            ' The menu is built lazily because it needs the bound viewer and its form.
            initContextMenu()
        End If

        Dim canInsert As Boolean
        Dim canDelete As Boolean
        Dim canOpen As Boolean

        ' Delete requires the viewer's deletion permission and at least one selected annotation.
        If Not m_Viewer.AllowAnnotationDeletion Or Me.m_Viewer.Annotations.SelectedCount < 1 Then
            canDelete = False
        Else
            canDelete = True
        End If

        canInsert = False

        ' Open is offered only for exactly one selection while the balloon is hidden.
        If m_Viewer.Annotations.SelectedCount <> 1 Or m_Baloon.Visible Then
            canOpen = False
        Else
            canOpen = True
        End If

        ' Insert is always False, so the menu can appear only with Delete or Open; if neither
        ' applies, no empty popup is shown.
        If Not canDelete AndAlso Not canInsert AndAlso Not canOpen Then
            Return
        End If

        DeleteToolStripMenuItem.SharedProps.Visible = canDelete
        InsertToolStripMenuItem.SharedProps.Visible = canInsert
        PropertiesToolStripMenuItem.SharedProps.Visible = canOpen

        hideTooltip()

        ContextMenuStrip1.ShowPopup(m_Viewer.PointToScreen(New Point(x, y)))
    End Sub


    Public Sub HideContextMenu()
        If Not ContextMenuStrip1 Is Nothing Then
            ContextMenuStrip1.ClosePopup()
        End If

    End Sub

    'handles keyboard
    Public Function IsKeyHandled(ByVal keyCode As Keys, ByVal bAlt As Boolean, ByVal bCtrl As Boolean, ByVal bShift As Boolean) As Boolean

        ' Reports the key combinations this component claims so the host can avoid acting on them;
        ' it performs no action itself.
        If keyCode = System.Windows.Forms.Keys.Delete AndAlso Not bCtrl AndAlso Not bAlt AndAlso Not bShift Then
            Return True

        ElseIf keyCode = Keys.Tab AndAlso bCtrl AndAlso Not bAlt Then
            Return True
        ElseIf keyCode = Keys.Enter AndAlso Not bAlt AndAlso Not bShift Then
            Return True
        ElseIf keyCode = Keys.Space AndAlso Not bAlt AndAlso Not bShift AndAlso Not bCtrl Then
            Return True
        ElseIf keyCode = Keys.C AndAlso Not bAlt AndAlso Not bShift AndAlso bCtrl Then
            Return True
        ElseIf keyCode = Keys.V AndAlso Not bAlt AndAlso Not bShift AndAlso bCtrl Then
            Return True
        End If

        Return False
    End Function

    Public Sub ShowAnnotation()
        ' Forced and focused, so it opens even when disabled, but only for exactly one selected
        ' annotation.
        Me.recalculateAnnotation(True, True)
    End Sub

    Public Sub HideAnnotation()
        hideBaloon()
    End Sub

    Public Sub FocusOnAnnotation()
        m_Baloon.SetFocus()
    End Sub

#End Region

#Region "Sync XDoc and the Viewer"

    ' Sync the current view to the XDoc
    Public Sub SyncViewerToXDoc(ByVal bSave As Boolean)
        ' Needs a prior SyncXDocToViewer to have set the document and page, and does nothing while
        ' a sync is running.
        If m_Viewer Is Nothing Or Me.m_bSync Or m_XDoc Is Nothing Or m_PageIndex < 0 Then
            Return
        End If

        ' Closing the balloon first lets the user save a pending edit before the viewer is copied.
        Me.hideBaloon()

        ' Walks backwards so that removing an item does not shift the indices still to be visited.
        ' For example, with page matches at 1 and 3, index 3 is removed before 1.
        For i As Integer = m_XDoc.Annotations.Count - 1 To 0 Step -1
            If m_XDoc.Annotations.ItemByIndex(i).PageIndex = m_PageIndex Then
                m_XDoc.Annotations.Remove(i)
            End If
        Next

        ' Every viewer annotation is appended as new, so the page's set in the document is fully
        ' replaced rather than merged.
        For i As Integer = 0 To m_Viewer.Annotations.Count - 1
            Dim annotation As MpsAnnotation = m_Viewer.Annotations.Item(i)

            Dim ann As CscXDocAnnotation = New CscXDocAnnotationClass()
            ann.PageIndex = m_PageIndex
            ann.Text = annotation.AnnotationText
            ann.Left = annotation.Left
            ann.Top = annotation.Top
            ann.Author = annotation.AnnotationAuthor
            ann.TimeStamp = annotation.AnnotationTimeStamp

            m_XDoc.Annotations.Add(ann)
        Next

        If bSave Then
            ' With bSave the document is written at once through
            ' HighAvailability.TryFileOperation; otherwise it is only flagged as modified in its
            ' parent folder, if it has one.
            HighAvailability.TryFileOperation(Sub() m_XDoc.Save())
        ElseIf m_XDoc.ParentFolder IsNot Nothing Then
            m_XDoc.ParentFolder.DocInfos.ItemByIndex(m_XDoc.IndexInFolder).SetModified(True)
        End If

    End Sub

    Public Sub InsertOneAnnotationByUserClick()
        ' Arms one-shot insertion; the next user click in the viewer adds an annotation that
        ' _viewerAdded selects.
        m_bInserting = True
        m_Viewer.AllowAnnotationInsert = True
    End Sub

    Public Sub StopInserting()
        m_bInserting = False
        m_Viewer.AllowAnnotationInsert = False
    End Sub

    ' Sync XDoc to the Viewer (open a new document or different page)
    Public Sub SyncXDocToViewer(ByVal xdc As CscXDocument, ByVal pageIndex As Integer, ByVal reloadImage As Boolean)
        ' Convenience overload without a bitonal image.
        SyncXDocToViewer(xdc, pageIndex, reloadImage, Nothing)
    End Sub

    Public Sub SyncXDocToViewer(ByVal xdc As CscXDocument, ByVal pageIndex As Integer, ByVal reloadImage As Boolean, ByVal bitonalImage As ICscImage)

        ' The balloon is closed before the page changes, so any unsaved-edit prompt refers to the
        ' old page.
        Me.hideBaloon()

        ' Raised for the whole load and reset in Finally, so an exception while loading cannot
        ' leave prompts and events muted.
        m_bSync = True
        Try

        m_XDoc = xdc
        m_PageIndex = pageIndex

        m_Viewer.Annotations.Clear()

        ' pageIndex must be a valid index into the document's pages; it also locates the source
        ' file for the type check.
        Dim sourceFileIndex As Integer = m_XDoc.CDoc.Pages.ItemByIndex(m_PageIndex).IndexOfSourceFile
        Dim isPDF As Boolean = m_XDoc.CDoc.SourceFiles.ItemByIndex(sourceFileIndex).FileType.ToLower() = SOURCE_TYPE_PDF

        ' Non-PDF pages keep the current image unless it is missing or its pixel size differs. For
        ' example, a loaded 1240x1754 image for a 2480x3508 page forces a reload.
        If (Not isPDF) And (Not reloadImage) Then
            ' Note: checking sizes instead of dimensions, to avoid possible rounding errors.
            If (m_Viewer.Document Is Nothing) Then
                reloadImage = True
            Else
                Dim imageSize As Size = New Size(CType(m_Viewer.Document, ICscImage).Width, CType(m_Viewer.Document, ICscImage).Height)
                Dim pageSize As Size = New Size(m_XDoc.CDoc.Pages.ItemByIndex(m_PageIndex).Width, m_XDoc.CDoc.Pages.ItemByIndex(m_PageIndex).Height)
                If (pageSize <> imageSize) Then
                    reloadImage = True
                End If
            End If
        End If

        ' PDF pages are reloaded only when the caller asks for it.
        If reloadImage Then
            ' An explicit bitonal image takes precedence over both the PDF and page-image sources.
            If bitonalImage Is Nothing Then
                If isPDF Then
                    ' For PDFs the whole source document is loaded and the page is chosen through
                    ' DisplayPage.
                    m_Viewer.Document = m_XDoc.CDoc.SourceFiles.ItemByIndex(sourceFileIndex).PDFDocument
                    m_Viewer.DisplayPage = m_PageIndex
                Else

                    m_Viewer.Document = m_XDoc.CDoc.Pages.ItemByIndex(m_PageIndex).GetImage()
                End If
            Else
                m_Viewer.Document = bitonalImage
            End If
        End If

        ' Only annotations with the matching page index are loaded; the rest of the document's
        ' annotations stay untouched.
        For i As Integer = 0 To m_XDoc.Annotations.Count - 1
            Dim ary As CscXDocAnnotation = m_XDoc.Annotations.ItemByIndex(i)
            If ary.PageIndex = m_PageIndex Then
                m_Viewer.Annotations.Add(ary.Left, ary.Top, ary.Text, ary.Author, ary.TimeStamp)
            End If
        Next

        Finally
            m_bSync = False
        End Try


    End Sub

#End Region

#Region " Annotation Methods "


    Private Sub showTooltip(ByVal annIndex As Integer)

        ' No tooltip while the balloon is open or when the pointer is over no annotation.
        If annIndex = -1 Or m_IsAnnOpen Then
            Return
        End If

        Dim location As Point
        location = New Point(m_Viewer.Annotations.Item(annIndex).Left, m_Viewer.Annotations.Item(annIndex).Top)
        'Icon height and width is 16 x 16 so we make an adjustment
        Dim tooltipText As String = m_Viewer.Annotations.Item(annIndex).AnnotationText
        ' The text is normalised by clsStringUtil.NormalizeForTooltip into lines, which are joined
        ' with CRLF.
        tooltipText = String.Join(vbCrLf, clsStringUtil.NormalizeForTooltip(tooltipText, New Integer() {100, 100, 100}, 300).ToArray())

        m_Viewer.Doc2Client(location.X, location.Y)

        ' Shifts from the icon's top-left to its bottom-right corner, so the tooltip does not
        ' cover the icon.
        location.X += m_AnnIconWidth
        location.Y += m_AnnIconHeight


        Tooltip.UseFading = True
        Tooltip.UseAnimation = True
        Tooltip.IsBalloon = False
        Tooltip.InitialDelay = 500

        ' The tooltip properties are set on every call, but Show runs only once until hideTooltip
        ' resets the flag.
        If m_bTooltipShown Then
            Return
        End If
        m_bTooltipShown = True
        Tooltip.Show(tooltipText, m_Viewer, location)

    End Sub

    Private Sub hideTooltip()

        ' Returns when no tooltip was created, for example when no container was available.
        If Tooltip Is Nothing Then
            Return
        End If
        m_bTooltipShown = False
        Tooltip.Hide(m_Viewer)

    End Sub

    Private Sub deleteAnnotation(ByVal antIndex As Integer)
        Try
            ' Can be called for indices taken from the current selection by the Delete menu
            ' command.
            m_Viewer.Annotations.Remove(antIndex)
        Catch COMEx As System.Runtime.InteropServices.COMException
            ' Only this one COM error is swallowed, returning without raising the event; every
            ' other COM error propagates to the caller.
            If COMEx.ErrorCode = -2147471326 Then
                ' Error Annotations cannot be deleted 
                ' from within annotationOpened event handler
                Return
            Else
                Throw
            End If

        End Try

        'raised the AnnotationDeleted event    
        RaiseEvent AnnotationDeleted(Me, New AnnotationEventArgs())

    End Sub

#End Region

#Region " Private methods "

    Private Sub initTooltip()
        If Not Tooltip Is Nothing Then
            Return
        End If
        ' Passing the container ties the tooltip's lifetime to the component container.
        Tooltip = New System.Windows.Forms.ToolTip(Me.Container)
    End Sub

    Private Sub initContextMenu()
        ' Idempotent, and does nothing while no viewer is bound.
        If Not ContextMenuStrip1 Is Nothing Or Me.m_Viewer Is Nothing Then
            Return
        End If

        m_oForm = m_Viewer.FindForm()

        ' The three tool keys "delete", "add" and "open" are matched again in
        ' UltraToolbarsManager1_ToolClick and used as image list keys, so they must stay in step.
        Me.ContextMenuStrip1 = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("ContextMenuStrip1")
        Me.DeleteToolStripMenuItem = New Infragistics.Win.UltraWinToolbars.ButtonTool("delete")
        Me.InsertToolStripMenuItem = New Infragistics.Win.UltraWinToolbars.ButtonTool("add")
        Me.PropertiesToolStripMenuItem = New Infragistics.Win.UltraWinToolbars.ButtonTool("open")

        Me.UltraToolbarsManager1.DockWithinContainer = m_Viewer
        Me.UltraToolbarsManager1.Tools.Add(ContextMenuStrip1)
        Me.UltraToolbarsManager1.Tools.Add(DeleteToolStripMenuItem)
        Me.UltraToolbarsManager1.Tools.Add(InsertToolStripMenuItem)
        Me.UltraToolbarsManager1.Tools.Add(PropertiesToolStripMenuItem)

        ' The popup shows the tools in the order delete, open, add.
        Me.ContextMenuStrip1.Tools.AddToolRange(New String() {"delete", "open", "add"})


        Me.DeleteToolStripMenuItem.SharedProps.Caption = m_ResMgr.GetString("CM_Delete")
        Me.DeleteToolStripMenuItem.SharedProps.AppearancesSmall.Appearance.Image = UltraToolbarsManager1.ImageListSmall.Images("delete")
        Me.InsertToolStripMenuItem.SharedProps.Caption = m_ResMgr.GetString("CM_Add")
        Me.InsertToolStripMenuItem.SharedProps.AppearancesSmall.Appearance.Image = UltraToolbarsManager1.ImageListSmall.Images("add")
        Me.PropertiesToolStripMenuItem.SharedProps.Caption = Me.m_ResMgr.GetString("CM_Show")
        Me.PropertiesToolStripMenuItem.SharedProps.AppearancesSmall.Appearance.Image = UltraToolbarsManager1.ImageListSmall.Images("open")

    End Sub

    Private Sub recalculateAnnotation(ByVal bForce As Boolean, ByVal bFocus As Boolean)

        ' Treats the annotation as selected.
        recalculateAnnotation(bForce, True, bFocus)

    End Sub

    Private Sub recalculateAnnotation(ByVal bForce As Boolean, ByVal bSelected As Boolean, ByVal bFocus As Boolean)
        ' Disabled providers open the balloon only when forced.
        If Not Me.Enabled And Not bForce Then
            Return
        End If

        initContextMenu()

        ' The configured size and colours are pushed on every open; getBestPointer relies on this
        ' Width and Height.
        Me.m_Baloon.Width = Me.AnnotationWidth
        Me.m_Baloon.Height = Me.AnnotationHeight
        Me.m_Baloon.ForeColor = Me.AnnotationForeColor
        Me.m_Baloon.BackColor = Me.AnnotationBackColor


        ' Only a single selection gets a balloon; zero or several selections close it.
        If Me.m_Viewer.Annotations.SelectedCount = 1 And bSelected Then
            Dim currentAnnotation As MpsAnnotation = m_Viewer.Annotations.Item(m_Viewer.Annotations.SelectedIndex(0))
            Dim annotationXClient As Integer = currentAnnotation.Left
            Dim annotationYClient As Integer = currentAnnotation.Top

            Me.m_Viewer.Doc2Client(annotationXClient, annotationYClient)

            ' The icon may lie up to one icon size outside the client area before the balloon is
            ' closed. For example, with 16-pixel icons, x = -10 still shows the balloon and x =
            ' -20 hides it.
            If annotationXClient < 0 - m_AnnIconWidth Or annotationYClient < 0 - m_AnnIconHeight _
                    Or annotationXClient > Me.m_Viewer.Width + m_AnnIconWidth _
                    Or annotationYClient > Me.m_Viewer.Height + 15 _
                    Or annotationYClient > m_Viewer.Height + m_AnnIconHeight Then

                Me.hideBaloon()
            Else

                showBalloon(annotationXClient, annotationYClient, currentAnnotation.AnnotationText, bFocus, _
                        currentAnnotation.AnnotationAuthor, formatTimestamp(currentAnnotation.AnnotationTimeStamp))
            End If
            ' Forces an immediate repaint of the viewer after the balloon was shown or hidden.
            m_Viewer.Update()
        Else
            Me.hideBaloon()
        End If
    End Sub

    Private Sub showBalloon(ByVal x As Integer, ByVal y As Integer, ByVal sText As String, ByVal bFocus As Boolean, _
            ByVal sAuthor As String, ByVal sTimeStamp As String)

        'when annotation is opened make sure it has the small Checkin icon
        If m_IconPointer <> 0 Then
            m_Viewer.SetCustomAnnotationIcon(m_IconPointer)
        End If

        Try
            ' The pointer targets the icon centre; CInt(16 / 2) gives 8, and CInt rounds halves to
            ' even, so an odd width of 15 also gives 8.
            m_Baloon.BaloonPointer = getBestPointer(x + CInt(m_AnnIconWidth / 2), y + CInt(m_AnnIconHeight / 2))
        Catch Ex As InvalidOperationException
            ' Matches the "too small" messages thrown by getBestPointer. The annotation is
            ' deselected and the user informed, and the balloon stays closed with m_IsAnnOpen
            ' unchanged.
            If Ex.Message.ToLower().Contains("small") Then
                If m_Viewer.Annotations.SelectedCount > 0 Then
                    Dim selectedAnnotationIndex As Integer = m_Viewer.Annotations.SelectedIndex(0)
                    m_Viewer.Annotations.Item(selectedAnnotationIndex).Selected = False
                End If
                MessageBox.Show(m_ResMgr.GetString("ViewerSizeTooSmall"), m_sMsgBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Return
            Else
                Throw
            End If
        End Try

        ' Equal min and max sizes pin the balloon to AnnotationWidth by AnnotationHeight.
        m_Baloon.BaloonMaxSize = New Size(AnnotationWidth, AnnotationHeight)
        m_Baloon.BaloonMinSize = New Size(AnnotationWidth, AnnotationHeight)

        m_Baloon.ShowBaloonToolTip(sText, x + CInt(m_AnnIconWidth / 2), y + CInt(m_AnnIconHeight / 2))
        m_Baloon.BaloonAuthor = sAuthor
        If sTimeStamp = String.Empty OrElse sTimeStamp Is Nothing Then
            ' A missing timestamp is displayed as the current local time; the annotation itself is
            ' not changed.
            m_Baloon.BaloonTimeStamp = DateTime.Now.ToString
        Else
            m_Baloon.BaloonTimeStamp = sTimeStamp
        End If
        m_IsAnnOpen = True
        Me.hideTooltip()
        If bFocus Then
            FocusOnAnnotation()
        End If
        ' Records which annotation is open, so hideBaloon and the Move methods know where to
        ' continue.
        m_LastAnnotationIndex = m_Viewer.Annotations.SelectedIndex(0)
    End Sub

    Private Function formatTimestamp(ByVal utcDateTime As String) As String
        Try
            ' Accepts only the round-trip "o" format produced by getTimestamp, and converts it to
            ' local time formatted with the current culture.
            Dim parsedTime As DateTime = System.DateTime.ParseExact(utcDateTime, "o", _
                System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Return parsedTime.ToLocalTime.ToString
        Catch
            ' Unparseable strings are shown as stored, such as the local DateTime.Now.ToString
            ' stamp written by the "add" menu command.
            Return utcDateTime
        End Try
    End Function

    Private Function getTimestamp() As String
        Dim currentTime As DateTime = DateTime.Now.ToUniversalTime
        ' Round-trip format of a UTC value, so it ends in "Z" and is parsed back exactly by
        ' formatTimestamp.
        Return currentTime.ToString("o")
    End Function

    Private Sub hideBaloon()
        ' Makes repeated close requests harmless, for example several click events in quick
        ' succession.
        If Not Me.m_IsAnnOpen Then
            Return
        End If

        Dim viewerOrBaloonIsFocused As Boolean = m_Baloon.Focused Or _
                m_Baloon.NotifyBalloon1.IsFocused Or m_Viewer.Focused

        ' Acts only when a recorded annotation's balloon is actually visible.
        If Not m_LastAnnotationIndex = -1 And m_Baloon.Visible Then
            m_Baloon.NotifyBalloon1.IsAnnotationModified = False
            Try
                m_Baloon.Hide()
            Catch ex As Exception
                ' A failure while hiding is reported to the user and closing continues.
                MessageBox.Show(ex.Message, m_sMsgBoxCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            m_Viewer.Refresh()
            ' Cleared before the save prompt, so events fired while the dialog is modal see the
            ' balloon as closed and do not re-enter.
            m_IsAnnOpen = False
            If m_Baloon.IsAnnotationModified Then
                If DialogResult.Yes = MessageBox.Show(m_ResMgr.GetString("SaveText"), _
                        m_sMsgBoxCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                            MessageBoxDefaultButton.Button1) Then
                    ' Saves into m_LastAnnotationIndex, which is still set at this point and is
                    ' only reset after the event below.
                    SaveAnnotation(True)
                End If
            End If
            Dim oEventArgs As New AnnotationEventArgs()

            oEventArgs.AnnIndex = m_LastAnnotationIndex
            m_LastAnnotationIndex = -1

            RaiseEvent AnnotationClosed(Me, oEventArgs)

        End If
    End Sub

    ''' <summary>
    ''' Try to estimate the best pointer location direction.
    ''' Return the corner, whose direction is most suitable.
    ''' This method is meaningful only if following condition
    ''' is satisfied: (2*width &lt; m_Baloon.Width &amp;&amp; 2*height &lt; m_Baloon.Height)
    ''' </summary>
    ''' <param name="x">current x coordinate</param>
    ''' <param name="y">current y coordinate</param>
    ''' <returns>One of 4 main point locations.</returns>
    ''' <remarks></remarks>
    Private Function getBestPointer(ByVal x As Integer, ByVal y As Integer) As AnnotationBalloon.PointerPositions
        ' Chooses the pointer corner for a point in client coordinates. For example, in an 800x600
        ' viewer with a 300x200 balloon, the point (100, 100) gives TopLeft and (700, 150) gives
        ' TopRight.
        Dim draw_down As Boolean
        Dim draw_right As Boolean
        Dim pos As AnnotationBalloon.PointerPositions

        ' test for drawing positions
        ' A - vertical
        Dim width As Integer
        Dim height As Integer
        height = m_Baloon.Height

        ' Down is chosen when the balloon's height fits above the point, including the exact-fit
        ' case where they are equal.
        If (height < y) Then
            draw_down = True
        Else
            If (height > y) Then
                draw_down = False
            Else
                draw_down = True
            End If
        End If

        width = m_Baloon.Width

        ' Right is chosen only when the balloon fits to the left of the point and would overflow
        ' to the right; all other cases resolve to not-right.
        If x > width And x > m_Viewer.Width - m_Baloon.Width Then
            draw_right = True
        Else
            If x < m_Baloon.Width Then
                draw_right = False
            Else
                draw_right = False
            End If
        End If

        If draw_down And draw_right Then
            pos = AnnotationBalloon.PointerPositions.BottomRight
        Else
            If draw_down And Not draw_right Then
                pos = AnnotationBalloon.PointerPositions.BottomLeft
            Else
                If Not draw_down And draw_right Then
                    pos = AnnotationBalloon.PointerPositions.TopRight
                Else
                    If Not draw_down And Not draw_right Then
                        pos = AnnotationBalloon.PointerPositions.TopLeft
                    End If
                End If
            End If
        End If

        ' Throws InvalidOperationException messages containing "small", which showBalloon catches.
        ' For example, TopLeft at x = 100 in a 250-wide viewer with a 300-wide balloon fails,
        ' because 100 + 300 > 250.
        Select Case pos
            Case AnnotationBalloon.PointerPositions.BottomLeft
                If x + width > m_Viewer.Width Then
                    Throw New InvalidOperationException("Viewer width too small")
                End If
                If y < height Then
                    Throw New InvalidOperationException("Viewer height too small")
                End If
            Case AnnotationBalloon.PointerPositions.TopLeft
                If x + width > m_Viewer.Width Then
                    Throw New InvalidOperationException("Viewer width too small")
                End If

                If y + height > m_Viewer.Height Then
                    Throw New InvalidOperationException("Viewer height too small")
                End If
            Case AnnotationBalloon.PointerPositions.BottomRight
                If x < width Then
                    Throw New InvalidOperationException("Viewer width too small")
                End If
                If y < height Then
                    Throw New InvalidOperationException("Viewer height too small")
                End If
            Case AnnotationBalloon.PointerPositions.TopRight
                If x < width Then
                    Throw New InvalidOperationException("Viewer width too small")
                End If

                If y + height > m_Viewer.Height Then
                    Throw New InvalidOperationException("Viewer height too small")
                End If

        End Select
        Return pos
    End Function

    ''' <summary>
    ''' Runs once per construction, before any viewer is bound.
    ''' </summary>
    Private Sub initControls()
        ' Without WPF (Mono) the balloon has no inner box.
        If m_Baloon.NotifyBalloon1 IsNot Nothing Then
            ' The balloon's cancel and save buttons get their localized captions.
            m_Baloon.NotifyBalloon1.btnClose2.Content = m_ResMgr.GetString("AnnCancelBtn")
            m_Baloon.NotifyBalloon1.btnSave.Content = m_ResMgr.GetString("AnnSaveBtn")
        End If
        ' The balloon starts hidden; only showBalloon makes it visible.
        m_Baloon.Visible() = False
        If Not Me.Container Is Nothing Then
            initTooltip()
        End If

    End Sub

    Private Sub initHandlers()
        ' Balloon events are wired once here, since the same balloon instance persists across
        ' viewers.
        AddHandler m_Baloon.UserMoveNext, AddressOf _baloon_MoveNext
        AddHandler m_Baloon.UserMovePrevious, AddressOf _baloon_MovePrevious
        AddHandler m_Baloon.AnnotationClosed, AddressOf _baloon_AnnotationClosed
        AddHandler m_Baloon.AnnotationSaved, AddressOf _baloon_AnnotationSaved
    End Sub

    Private Sub unBindViewer()

        ' Removes all thirteen viewer subscriptions; this list must stay identical to the one in
        ' initViewerHandlers.
        RemoveHandler m_Viewer.AnnotationDeleted, AddressOf _viewerPreDelete
        RemoveHandler m_Viewer.AnnotationDeleted2, AddressOf _viewerDeleted
        RemoveHandler m_Viewer.AnnotationMoved, AddressOf _viewerMove
        RemoveHandler m_Viewer.AnnotationSelectionChanged, AddressOf _viewerSelect
        RemoveHandler m_Viewer.OffsetChanged, AddressOf _viewerOffsetChanged
        RemoveHandler m_Viewer.ZoomChanged, AddressOf _viewerZoomChanged
        RemoveHandler m_Viewer.MouseUpEvent, AddressOf _viewerMouseUp
        RemoveHandler m_Viewer.AnnotationAdded, AddressOf _viewerAdded

        RemoveHandler m_Viewer.AnnotationOpened, AddressOf _viewerOpened
        RemoveHandler m_Viewer.MouseMoveEvent, AddressOf _viewerMouseMove
        RemoveHandler m_Viewer.KeyUpEvent, AddressOf _viewerKeyUp
        RemoveHandler m_Viewer.HandleCreated, AddressOf _viewerInitProperties


        RemoveHandler m_Viewer.MouseDoubleClickEvent, AddressOf _viewerMouseDblClicked

    End Sub


    Private Sub initViewerHandlers()

        ' Detaching first guarantees each handler is attached at most once, even on repeated
        ' binding of the same viewer.
        unBindViewer()


        AddHandler m_Viewer.AnnotationDeleted, AddressOf _viewerPreDelete
        AddHandler m_Viewer.AnnotationDeleted2, AddressOf _viewerDeleted
        AddHandler m_Viewer.AnnotationMoved, AddressOf _viewerMove
        AddHandler m_Viewer.AnnotationSelectionChanged, AddressOf _viewerSelect
        AddHandler m_Viewer.OffsetChanged, AddressOf _viewerOffsetChanged
        AddHandler m_Viewer.ZoomChanged, AddressOf _viewerZoomChanged
        AddHandler m_Viewer.MouseUpEvent, AddressOf _viewerMouseUp
        AddHandler m_Viewer.AnnotationAdded, AddressOf _viewerAdded
        AddHandler m_Viewer.AnnotationOpened, AddressOf _viewerOpened

        AddHandler m_Viewer.MouseMoveEvent, AddressOf _viewerMouseMove
        AddHandler m_Viewer.KeyUpEvent, AddressOf _viewerKeyUp
        AddHandler m_Viewer.HandleCreated, AddressOf _viewerInitProperties

        AddHandler m_Viewer.MouseDoubleClickEvent, AddressOf _viewerMouseDblClicked


    End Sub

    Private Sub UltraToolbarsManager1_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles UltraToolbarsManager1.ToolClick
        ' The popup is closed before the chosen command runs.
        Me.HideContextMenu()

        If e.Tool.Key = "delete" Then
            ' Walks the selection from its last entry to its first, calling deleteAnnotation for
            ' each selected index.
            For i As Integer = Me.m_Viewer.Annotations.SelectedCount - 1 To 0 Step -1
                deleteAnnotation(Me.m_Viewer.Annotations.SelectedIndex(i))
            Next
        ElseIf e.Tool.Key = "add" Then
            Dim x, y As Integer
            Dim annotation2 As MpsAnnotation

            ' transform the coordinates
            x = m_LastX - CInt(m_AnnIconWidth / 2)
            y = m_lastY - CInt(m_AnnIconHeight / 2)
            m_Viewer.Client2Doc(x, y)

            ' The new annotation has empty text and author and a local-time stamp, which
            ' formatTimestamp cannot parse and therefore shows as stored.
            annotation2 = Me.m_Viewer.Annotations.Add(x, y, "", String.Empty, DateTime.Now.ToString)

            Me.m_Viewer.Annotations.DeselectAnnotations()
            annotation2.Selected = True

            ' Opens the balloon on the new annotation, so the user can type its text right away.
            Me.ShowAnnotation()
        ElseIf e.Tool.Key = "open" Then
            Me.ShowAnnotation()
        End If

    End Sub

#End Region

End Class


End Namespace
