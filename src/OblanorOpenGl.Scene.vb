Imports System.ComponentModel
Imports OblanorInterface
Imports System.Globalization
Imports System.Text

''' <summary> User control for OblanorOpenGl Core Library scene</summary>
Partial Public Class Scene

#Region "Public events"

#Region "Event management"

    ''' <summary>
    ''' Values passed as nModKey in OnMouseAnalyzedEx.
    ''' </summary>
    Public Enum MODKEY
        NONE = 0
        [SHIFT] = 1
        [CTRL] = 2
        [ALT] = 3
    End Enum

#End Region

#Region "Mouse events"

    ''' <summary>
    ''' Event that arise when pick a point from graphic selected object,
    ''' MUST set active filter objects for selection parameters in this method
    ''' </summary>
    Public Event OnMouseSetObjFilterForSelect(ByVal sender As Object, ByVal bZeroDim As Boolean, ByVal bCurve As Boolean,
                                              ByVal bSurf As Boolean, ByVal bVolume As Boolean, ByVal bExtra As Boolean)
    ''' <summary> Event that arise when user select all objects </summary>
    Public Event OnMouseSelectedAll(ByVal sender As Object, ByVal bOnlyVisible As Boolean)
    ''' <summary> Event that arise when user deselect all objects </summary>
    Public Event OnMouseDeselectedAll(ByVal sender As Object)
    ''' <summary> Event that arise when user select geometric object(s) </summary>
    ''' <remarks> Last determines if it is the last of group </remarks>
    Public Event OnMouseSelectedObj(ByVal sender As Object, ByVal nId As Integer, ByVal bLast As Boolean)
    ''' <summary> Event that arise when user select all objects with specified color </summary>
    Public Event OnMouseSelectedColor(ByVal sender As Object, ByVal nId As Integer)
    ''' <summary> Event that arise when user select all geometric object(s) of same part(s) </summary>
    Public Event OnMouseSelectedPart(ByVal sender As Object, ByVal nId As Integer)
    ''' <summary> Event that arise when user select layer(s) </summary>
    Public Event OnMouseSelectedLayer(ByVal sender As Object, ByVal nId As Integer)
    ''' <summary> Event that arise when select geometric object(s) path </summary>
    Public Event OnMouseSelectedPath(ByVal sender As Object, ByVal nId As Integer, ByVal bHaltOnFork As Boolean)
    ''' <summary> Event that arise when analyze geometric object(s) </summary>
    Public Event OnMouseAnalyzed(ByVal sender As Object, ByVal nId As Integer)
    ''' <summary> Event that arise when analyze geometric object(s) </summary>
    Public Event OnMouseAnalyzedEx(ByVal sender As Object, ByVal nId As Integer, ByVal nSub As Integer,
                                   ByVal ptP As Point3d, ByVal nModKey As Integer)
    ''' <summary> Event that arise when pick a point from graphic selected object </summary>
    Public Event OnMousePointFromSelection(ByVal sender As Object, ByVal nId As Integer, ByVal PtP As Point3d, ByVal nAux As Integer)
    ''' <summary> Event that arise when starting before pick a point </summary>
    Public Event OnStartingMouseDownScene(ByVal sender As Object, ByVal e As MouseEventArgs, ByRef bContinue As Boolean)
    ''' <summary> Event that arise when pick a point </summary>
    Public Event OnMouseDownScene(ByVal sender As Object, ByVal e As MouseEventArgs)
    ''' <summary> Event that arise when end pick a point </summary>
    Public Event OnMouseUpScene(ByVal sender As Object, ByVal e As MouseEventArgs)
    ''' <summary> Event that arise when move mouse </summary>
    Public Event OnMouseMoveScene(ByVal sender As Object, ByVal e As MouseEventArgs)
    ''' <summary> Show cursor position event </summary>
    Public Event OnCursorPos(ByVal sender As Object, ByVal sCursorPos As String)
    ''' <summary> Show distance event </summary>
    Public Event OnShowDistance(ByVal sender As Object, ByVal sDistance As String)
    ''' <summary> Show distance event </summary>
    Public Event OnShowDistanceVector(ByVal sender As Object, ByVal vtDist As Vector3d)
    ''' <summary> Close analyze event </summary>
    Public Event OnCloseAnalyze(ByVal sender As Object)
    ''' <summary> Close get distance event </summary>
    Public Event OnCloseGetDist(ByVal sender As Object)

    ''' <summary> Event when current selection of points or directions is done </summary>
    Public Event OnMouseDone(ByVal sender As Object)
    ''' <summary> Event that arise when user select a point </summary>
    Public Event OnMouseSelectedPoint(ByVal sender As Object, ByVal PtP As Point3d, ByVal nSep As SEP, ByVal nId As Integer)
    ''' <summary> Event that arise when user select a direction </summary>
    Public Event OnMouseSelectedDir(ByVal sender As Object, ByVal VtDir As Vector3d)
    ''' <summary> Event that arise when select a point, to follow mouse move </summary>
    Public Event OnMouseMoveSelPoint(ByVal sender As Object, ByVal PtP As Point3d)

#End Region

#Region "Mouse events for object selection"

    ''' <summary> Event when snap point type is changed </summary>
    Public Event OnChangedSnapPointType(ByVal sender As Object, ByVal nSpType As SP, ByVal bForced As Boolean)
    ''' <summary> Event when begins selection of an objects </summary>
    Public Event OnStartingMouseSelectingObj(ByVal sender As Object)
    ''' <summary> Event when selecting an objects starting at ID </summary>
    Public Event OnMouseSelectingObj(ByVal sender As Object, ByVal nId As Integer, ByRef bOk As Boolean)

#End Region

#End Region

#Region "Declarations"

    ''' <summary>Graphic objects dimension for selection (in pixel) </summary>
    Public Const DIM_SEL As Integer = 13

#End Region

#Region "Private variables"

    ''' <summary>
    ''' 0 means no library context. Init sets it and Terminate clears it.
    ''' </summary>
    Private m_nGseContext As Integer

    ''' <summary> Private variabile to hold enable status </summary>
    Private m_bEnabled As Boolean = True
    ''' <summary> Private variabile to button Select checked </summary>
    Private m_nStatus As ST = ST.NULL
    ''' <summary> Private variabile to button Select checked before another button </summary>
    Private m_nOldStatus As ST = ST.NULL
    ''' <summary> Private variabile for snap point type </summary>
    Private m_nSnapType As SP = SP.PT_GRID
    ''' <summary>
    ''' When True, a picked point also raises OnMouseSelectedDir.
    ''' </summary>
    Private m_bAlsoSelDir As Boolean = False
    ''' <summary>
    ''' When True, intersection snap may use the objects of the drag group.
    ''' </summary>
    Private m_bAlsoDragIntersForSnap As Boolean = False
    ''' <summary> Private variabile for choose objects </summary>
    Private m_bZeroDimForSel As Boolean = False
    Private m_bCurveForSel As Boolean = False
    Private m_bSurfForSel As Boolean = False
    Private m_bVolumeForSel As Boolean = False
    Private m_bExtraForSel As Boolean = False
    ''' <summary> Private variabile for snap </summary>
    Private m_bZeroDimForSnap As Boolean = False
    Private m_bCurveForSnap As Boolean = False
    Private m_bSurfForSnap As Boolean = False
    Private m_bVolumeForSnap As Boolean = False
    Private m_bExtraForSnap As Boolean = False
    ''' <summary>
    ''' Controls whether the exclude-surfaces item shows in the selection menu.
    ''' </summary>
    Private m_bExcludeSurfInSelMenu As Boolean = False

    ''' <summary>
    ''' Screen anchor in pixels: the window or zoom corner, the last pan or rotate position, or the
    ''' projected first distance point.
    ''' </summary>
    Private m_PrevPoint As Point
    ''' <summary>
    ''' 3D point: the first distance point, or the last point picked in SELPOINT or SELPOINTZ.
    ''' </summary>
    Private m_ptPrev As Point3d
    ''' <summary>
    ''' Base point of a height pick, held while in SELPOINTZ.
    ''' </summary>
    Private m_ptGrid As Point3d
    ''' <summary> Private variable for display cursor coordindate in grid frame </summary>
    Private m_bGridCursorPos As Boolean = False

    ''' <summary> Private variable for Driver render required </summary>
    Private m_nDriver As Integer
    ''' <summary> Private variable for Double buffer required </summary>
    Private m_b2Buff As Boolean
    ''' <summary> Private variable for Color buffer bits required </summary>
    Private m_nColorBits As Integer
    ''' <summary> Private variable for Depth buffer bits required </summary>
    Private m_nDepthBits As Integer

    ''' <summary>Default background top color </summary>
    Private m_BackTopColor As Color3d
    ''' <summary>Default background bottom color </summary>
    Private m_BackBotColor As Color3d
    ''' <summary>Default color </summary>
    Private m_DefColor As Color3d
    ''' <summary>Default line width </summary>
    Private m_nLineWidth As Integer
    ''' <summary>Default mark color </summary>
    Private m_MarkColor As Color3d
    ''' <summary>Default mark color secondary </summary>
    Private m_Mark2Color As Color3d
    ''' <summary>Default selected surface fill color </summary>
    Private m_SelSurfColor As Color3d
    ''' <summary>Default show of zoom window outline </summary>
    Private m_bZwOutline As Boolean
    ''' <summary>Default zoom window line color </summary>
    Private m_ZwColor As Color3d
    ''' <summary>Default lines color for distance or angle </summary>
    Private m_DstLnColor As Color3d

    Private m_bSetFocusOnMove As Boolean = True
    ''' <summary>
    ''' Focus margins as fractions of the control size, set by SetFocusOnMove.
    ''' </summary>
    Private m_dSfBordPuXm As Double = 0.15
    Private m_dSfBordPuXp As Double = 0.15
    Private m_dSfBordPuYm As Double = 0.15
    Private m_dSfBordPuYp As Double = 0.15

    ''' <summary>
    ''' Set by PrepareMenuScene on a right-button press and read when the menu opens.
    ''' </summary>
    Private m_bShowMenuScene As Boolean = False

    ''' <summary>
    ''' Snap types shown in the menu and reachable by key only while enabled.
    ''' </summary>
    Private m_bTangentPointOn As Boolean = False
    Private m_bPerpendicularPointOn As Boolean = False
    Private m_bMinDistPointOn As Boolean = False

    ''' <summary>
    ''' False after Drag Off. Clicks in SELPOINT then only look for the drag group, and snap
    ''' shortcuts are off.
    ''' </summary>
    Private m_bDragOn As Boolean = True
    ''' <summary> Private variable for current dragging group </summary>
    Private m_nDragGroup As Integer = -1

#End Region

    ''' <summary>
    ''' GETDIST2 waits for the second distance point, and SELPOINTZ waits for the height point of a
    ''' pick started with Shift.
    ''' </summary>
    Private Enum ST
        [NULL] = 0
        [SEL] = 1
        [PAN] = 2
        [ROT] = 3
        [ZOOMWIN] = 4
        [WINSEL] = 5
        [SELPART] = 6
        [SELLAYER] = 7
        [SELPATH] = 8
        [SELPATHAUTO] = 9
        [ANALYZE] = 10
        [GETDIST] = 11
        [GETDIST2] = 12
        [SELPOINT] = 13
        [SELPOINTZ] = 14
        [SELCOLOR] = 15
    End Enum

    ''' <summary>
    ''' The constructor runs after InitializeComponent, so the designer's cross cursor is replaced
    ''' by Select.cur, loaded as a resource next to this type.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        BorderStyle = BorderStyle.FixedSingle

        ' Style for dynamic resizing
        SetStyle(ControlStyles.Opaque, True) ' Now the background drawing is retained
        SetStyle(ControlStyles.UserPaint, True) ' Disable control automatic painting
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        m_nGseContext = 0

        'initialize status variables 
        m_bEnabled = True
        ' The scene starts in SEL, with SEL saved as the mode to return to and every object type
        ' enabled for selection and snap.
        m_nStatus = ST.SEL
        m_nOldStatus = ST.SEL
        m_nSnapType = SP.PT_GRID
        m_bAlsoSelDir = False
        m_bZeroDimForSel = True
        m_bCurveForSel = True
        m_bSurfForSel = True
        m_bVolumeForSel = True
        m_bExtraForSel = True
        m_bZeroDimForSnap = True
        m_bCurveForSnap = True
        m_bSurfForSnap = True
        m_bVolumeForSnap = True
        m_bExtraForSnap = True
        m_bExcludeSurfInSelMenu = True

        ' Setup default attributes
        m_PrevPoint = Point.Empty
        m_bGridCursorPos = False
        ' These render attributes are read only by Init.
        m_nDriver = 3
        m_b2Buff = True
        m_nColorBits = 24
        m_nDepthBits = 32
        m_BackTopColor.Setup(140, 154, 168, 100) ' Default azure color
        m_BackBotColor.Setup(40, 44, 48, 100) ' Default graphite color
        m_DefColor.Setup(255, 165, 0, 100) ' Default orange color
        m_nLineWidth = 1
        m_MarkColor.Setup(255, 255, 0, 100) ' Default yellow color
        m_Mark2Color.Setup(255, 96, 96, 100) ' Default color secondary red color
        m_SelSurfColor.Setup(255, 255, 192, 100) ' Default selected surface fill light yellow color
        m_bZwOutline = True
        m_ZwColor.Setup(0, 0, 0, 100) ' Default zoom window line color black
        m_DstLnColor.Setup(255, 0, 0, 100) ' Default lines color for distance or angle red color

        ' Set default cursor shape
        Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Select.cur")

    End Sub

#Region "Public functions attributes of new renders (only visible in panel later)"

    ''' <summary>Sets the attributes of the new scene</summary>
    Public Sub SetViewAttributes(ByVal nDriver As Integer, ByVal b2Buff As Boolean, ByVal nColorBits As Integer, ByVal nDepthBits As Integer)
        ' Setup desired attributes
        m_nDriver = nDriver
        ' Only Init reads these values, so changing them later does not affect a scene already
        ' initialized.
        m_b2Buff = b2Buff
        m_nColorBits = nColorBits
        m_nDepthBits = nDepthBits
    End Sub
    ''' <summary>Sets the view background</summary>
    Public Sub SetViewBackground(ByRef BackTopColor As Color3d, ByRef BackBotColor As Color3d)
        ' Setup new color
        m_BackTopColor = BackTopColor
        m_BackBotColor = BackBotColor

        ' Update in current context view (if any)
        If (m_nGseContext <> 0) Then
            ' The library has one current context shared by all scenes. This scene's context is
            ' made current only when needed, and the caller's is put back afterwards. Before Init
            ' the color is only stored, and Init applies it.
            Dim nCurrCtx As Integer = OblanorGetCurrentContext()
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(m_nGseContext)
            OblanorSetBackground(m_BackTopColor, m_BackBotColor, True)
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(nCurrCtx)
        End If
    End Sub
    ''' <summary>Sets the new default material attributes</summary>
    Public Sub SetDefaultMaterial(ByRef DefColor As Color3d)
        ' Setup new color
        m_DefColor = DefColor

        ' Update in current context view (if any)
        If (m_nGseContext <> 0) Then
            ' Same switch and restore as in SetViewBackground.
            Dim nCurrCtx As Integer = OblanorGetCurrentContext()
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(m_nGseContext)
            OblanorSetDefaultMaterial(m_DefColor)
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(nCurrCtx)
        End If
    End Sub
    ''' <summary>Set default line default width </summary>
    Public Sub SetLineWidth(ByVal nWidth As Integer)
        ' Like the other setters in this region, this only stores the value; Init sends it to the
        ' library.
        m_nLineWidth = nWidth
    End Sub
    ''' <summary>Set default mark color</summary>
    Public Sub SetMarkMaterial(ByRef DefColor As Color3d)
        m_MarkColor = DefColor
    End Sub
    ''' <summary>Set default color secondary mark</summary>
    Public Sub SetMark2Material(ByRef DefColor As Color3d)
        m_Mark2Color = DefColor
    End Sub
    ''' <summary>Set default color of selected surface</summary>
    Public Sub SetSelSurfMaterial(ByRef DefColor As Color3d)
        m_SelSurfColor = DefColor
    End Sub
    ''' <summary> Set default zoom window attributes
    ''' show outline and line color </summary>
    Public Sub SetZoomWinAttribs(ByVal bZwOutline As Boolean, ByRef ZwColor As Color3d)
        m_bZwOutline = bZwOutline
        m_ZwColor = ZwColor
    End Sub
    ''' <summary> Set default line color for distance or angle </summary>
    Public Sub SetDistLineMaterial(ByRef DstLnColor As Color3d)
        m_DstLnColor = DstLnColor
    End Sub

    ''' <summary>
    ''' Affects both the coordinate readout and the dX, dY, dZ of a distance.
    ''' </summary>
    Public Sub SetGridCursorPos(ByVal bGridCursorPos As Boolean)
        m_bGridCursorPos = bGridCursorPos
    End Sub

#End Region

#Region "Public functions for library global management"

    ''' <summary>Initialize the scene</summary>
    Public Function Init() As Boolean
        ' Initialize new context
        Dim nCtxId As Integer = OblanorInitContext()
        ' Setup materials
        Dim bMatOk As Boolean = OblanorSetDefaultMaterial(m_DefColor)
        ' Initialize the scene
        OblanorInitScene(Me.Handle, m_nDriver, m_b2Buff, m_nColorBits, m_nDepthBits)
        ' Setup view background
        OblanorSetBackground(m_BackTopColor, m_BackBotColor, True)
        ' Setup default lines width
        OblanorSetLineAttribs(m_nLineWidth)
        ' Setup mark attributes
        OblanorSetMarkAttribs(m_MarkColor, m_Mark2Color)
        ' Setup default selected surface fill attributes
        OblanorSetSelSurfAttribs(m_SelSurfColor)
        ' Setup default zoom window attributes
        OblanorSetWinRectAttribs(m_bZwOutline, m_ZwColor)
        ' Setup default lines color for distance or angle
        OblanorSetGeoLineAttribs(m_DstLnColor)
        ' Triangles use the distance line color too. The context id is stored only after all
        ' setup. OnChangedSnapPointType is raised with bForced True so listeners learn the
        ' starting snap type. The result reflects only the material setup.
        OblanorSetGeoTriaAttribs(m_DstLnColor)
        ' Prepare Trio environment
        OblanorInitTscExec()
        '
        m_nGseContext = nCtxId
        '
        RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
        '
        Return bMatOk
    End Function

    ''' <summary> Terminate the scene, cancel the context </summary>
    Public Sub Terminate()
        ' A second call does nothing. With the id back to 0, painting and resizing stop calling
        ' the library.
        If (m_nGseContext <> 0) Then
            OblanorDeleteContext(m_nGseContext)
            m_nGseContext = 0
        End If
    End Sub

    ''' <summary> Enable or disable scene draw </summary>
    Public Sub Enable(ByVal bEnable As Boolean)
        m_bEnabled = bEnable
    End Sub

    ''' <summary> Return enable or disable status </summary>
    Public Function IsEnabled() As Boolean
        Return m_bEnabled
    End Function

    ''' <summary>Return graphic context id</summary>
    Public Function GetCtx() As Integer
        Return m_nGseContext
    End Function

#End Region

#Region "Overridden functions"

    ''' <summary> Draw the scene </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        ' Call base function
        MyBase.OnPaint(e)
        ' If enabled
        If (m_bEnabled AndAlso (m_nGseContext <> 0)) Then
            ' Draw in current context view (if any)
            Dim nCurrCtx As Integer = OblanorGetCurrentContext()
            ' Nothing is drawn while disabled or before Init, and with the Opaque style the
            ' background is not painted either.
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(m_nGseContext)
            OblanorDraw()
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(nCurrCtx)
        End If
    End Sub

    ''' <summary> Paint the background </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
        MyBase.OnPaintBackground(pevent)
    End Sub

    ''' <summary> Resize the scene </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        ' Call base function
        MyBase.OnResize(e)
        ' If enabled
        If (m_bEnabled AndAlso (m_nGseContext <> 0)) Then
            ' Resize in current context view (if any)
            Dim nCurrCtx As Integer = OblanorGetCurrentContext()
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(m_nGseContext)
            ' ClientSize excludes the FixedSingle border.
            OblanorResize(ClientSize.Width, ClientSize.Height)
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(nCurrCtx)
        End If
    End Sub

#End Region

#Region "Mouse functions"

    ''' <summary>
    ''' The margins are fractions of the width and height, measured from the left, right, top and
    ''' bottom edges in that order. bVal False stops taking focus on move altogether.
    ''' </summary>
    Public Sub SetFocusOnMove(ByVal bVal As Boolean, Optional ByVal dBordPuXm As Double = 0.15,
                        Optional ByVal dBordPuXp As Double = 0.15, Optional ByVal dBordPuYm As Double = 0.15,
                        Optional ByVal dBordPuYp As Double = 0.15)
        m_bSetFocusOnMove = bVal
        m_dSfBordPuXm = dBordPuXm
        m_dSfBordPuXp = dBordPuXp
        m_dSfBordPuYm = dBordPuYm
        m_dSfBordPuYp = dBordPuYp
    End Sub

    ''' <summary>
    ''' The left button acts by mode, the middle button starts pan, rotation or zoom window, and the
    ''' right button prepares the context menu. Control.MouseDown is raised only for other buttons,
    ''' so listeners use OnMouseDownScene.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        ' If enabled
        If (m_bEnabled) Then
            ' set current context
            OblanorSetCurrentContext(m_nGseContext)
            ' variables
            Dim nId As Integer
            Dim PtP As Point3d
            Dim nAux As Integer

            ' check if event has to be prevented to default handler
            Dim bContinue As Boolean = True
            ' A handler that sets bContinue to False skips all built-in handling. The scene then
            ' only takes focus, and OnMouseDownScene is not raised.
            RaiseEvent OnStartingMouseDownScene(Me, e, bContinue)
            If Not bContinue Then

                If e.Button <> MouseButtons.Left AndAlso e.Button <> MouseButtons.Middle AndAlso e.Button <> MouseButtons.Right Then _
                    MyBase.OnMouseDown(e)
                Focus()
                Exit Sub
            End If

            ' In SEL, modifiers choose the mode for one click: Shift gives window, Ctrl gives
            ' path, Ctrl+Alt gives layer and Alt gives part. A path pick passes only curves, and
            ' only when curve selection is on. It halts on forks except in SELPATHAUTO.
            If (e.Button = MouseButtons.Left) Then
                ' Shift is tested first, so Shift with any other modifier starts a window
                ' selection. WINSEL lasts until the button is released in OnMouseUp.
                If ((m_nStatus = ST.WINSEL) Or _
                    (m_nStatus = ST.SEL And ((Control.ModifierKeys And Keys.Shift) = Keys.Shift))) Then
                    ' select window
                    ' change state
                    If m_nStatus <> ST.WINSEL Then
                        Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "WinSelect.cur")
                        m_nStatus = ST.WINSEL
                    End If

                    ' save first point
                    m_PrevPoint = e.Location


                ElseIf ((m_nStatus = ST.SELPATH) Or _
                        (m_nStatus = ST.SELPATHAUTO) Or _
                        (m_nStatus = ST.SEL And ((Control.ModifierKeys And Keys.Control) = Keys.Control) And _
                        ((Control.ModifierKeys And Keys.Alt) = 0))) Then
                    ' section methods only for curve
                    OblanorSetObjFilterForSelWin(False, m_bCurveForSel, False, False, False)
                    ' select entity 
                    nId = ChooseOneSelectedObj(e.Location, m_nStatus)
                    ' if entity selected 
                    If nId <> -1 Then
                        ' raise on selection
                        RaiseEvent OnMouseSelectedPath(Me, nId, (m_nStatus <> ST.SELPATHAUTO))
                        ' raise on point from selection
                        If OblanorGetPointFromSelect(nId, e.Location, PtP, nAux) Then
                            RaiseEvent OnMousePointFromSelection(Me, nId, PtP, nAux)
                        End If
                        ' reset status
                        m_nStatus = ST.SEL
                    End If

                ElseIf ((m_nStatus = ST.SEL) Or (m_nStatus = ST.SELCOLOR) Or (m_nStatus = ST.SELPART) Or (m_nStatus = ST.SELLAYER)) Then
                    ' completed selection
                    ' if classic selection
                    If (m_nStatus = ST.SEL And ((Control.ModifierKeys And Keys.Control) = Keys.Control) And _
                        ((Control.ModifierKeys And Keys.Alt) = Keys.Alt)) Then
                        ' completed selection and chose layer
                        m_nStatus = ST.SELLAYER
                    End If
                    ' The Ctrl+Alt test above must run before this one. It moves the status to
                    ' SELLAYER, so this Alt-only test, which needs SEL, no longer matches and
                    ' Ctrl+Alt stays a layer pick. Swapping the two tests would turn Ctrl+Alt into
                    ' a part pick.
                    If (m_nStatus = ST.SEL And ((Control.ModifierKeys And Keys.Alt) = Keys.Alt)) Then
                        ' completed selection and chose part
                        m_nStatus = ST.SELPART
                    End If
                    ' set filter objects for selection
                    OblanorSetObjFilterForSelWin(m_bZeroDimForSel, m_bCurveForSel, m_bSurfForSel, m_bVolumeForSel, m_bExtraForSel)
                    ' select entity 
                    nId = ChooseOneSelectedObj(e.Location, m_nStatus)
                    ' if entity selected 
                    If nId <> -1 Then
                        ' A single-click OnMouseSelectedObj always has bLast True. The status
                        ' returns to SEL only after a hit, so a color, part or layer pick chosen
                        ' from the menu stays active until something is picked.
                        Select Case (m_nStatus)
                            Case ST.SEL : RaiseEvent OnMouseSelectedObj(Me, nId, True)
                            Case ST.SELCOLOR : RaiseEvent OnMouseSelectedColor(Me, nId)
                            Case ST.SELPART : RaiseEvent OnMouseSelectedPart(Me, nId)
                            Case ST.SELLAYER : RaiseEvent OnMouseSelectedLayer(Me, nId)
                        End Select
                        ' raise on point from selection
                        If OblanorGetPointFromSelect(nId, e.Location, PtP, nAux) Then
                            RaiseEvent OnMousePointFromSelection(Me, nId, PtP, nAux)
                        End If
                        ' reset status
                        m_nStatus = ST.SEL
                    End If

                ElseIf (m_nStatus = ST.PAN) Then
                    ' pan
                    ' set cursor
                    Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Pan.cur")
                    ' save first point
                    m_PrevPoint = e.Location

                ElseIf (m_nStatus = ST.ROT) Then
                    ' rotate
                    ' set cursor
                    Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Rotate.cur")
                    ' save first point
                    m_PrevPoint = e.Location

                ElseIf (m_nStatus = ST.ZOOMWIN) Then

                    ' set cursor
                    Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "ZoomWin.cur")

                    ' save first point
                    m_PrevPoint = e.Location

                ElseIf (m_nStatus = ST.ANALYZE) Then
                    ' analyze
                    ' modifier key
                    Dim nMod As Integer = MODKEY.NONE
                    ' Only one modifier is reported, with Shift over Ctrl over Alt. Analyze mode
                    ' stays active after a pick.
                    If ((Control.ModifierKeys And Keys.Shift) = Keys.Shift) Then
                        nMod = MODKEY.SHIFT
                    ElseIf ((Control.ModifierKeys And Keys.Control) = Keys.Control) Then
                        nMod = MODKEY.CTRL
                    ElseIf ((Control.ModifierKeys And Keys.Alt) = Keys.Alt) Then
                        nMod = MODKEY.ALT
                    End If

                    ' set filter objects for selection
                    OblanorSetObjFilterForSelWin(m_bZeroDimForSel, m_bCurveForSel, m_bSurfForSel, m_bVolumeForSel, m_bExtraForSel)
                    ' analyze entity
                    nId = ChooseOneSelectedObj(e.Location, m_nStatus)
                    ' if entity selected
                    If nId <> -1 Then
                        ' raise on analyzed
                        RaiseEvent OnMouseAnalyzed(Me, nId)
                        ' raise on point from selection
                        Dim nSub As Integer = GDB_ID.NULL
                        ' The return value is not checked. OnMouseAnalyzedEx is raised for every
                        ' hit, and nSub starts as GDB_ID.NULL.
                        OblanorGetPointFromSelect(nId, e.Location, PtP, nSub)
                        RaiseEvent OnMouseAnalyzedEx(Me, nId, nSub, PtP, nMod)
                    End If

                ElseIf (m_nStatus = ST.GETDIST) Then
                    ' set filter objects for snap
                    OblanorSetObjFilterForSelWin(m_bZeroDimForSnap, m_bCurveForSnap, m_bSurfForSnap, m_bVolumeForSnap, m_bExtraForSnap)
                    ' On the first distance click, the snapped 3D point is kept in m_ptPrev and
                    ' its projection in m_PrevPoint. The status moves to GETDIST2 only when a
                    ' point was snapped; otherwise the click changes nothing. The pick box is 13
                    ' by 13 pixels, the same as DIM_SEL.
                    If OblanorGetGraphicSnapPoint(m_nSnapType, e.Location, 13, 13, m_ptPrev) Then
                        ' convert point in graphic coordinate and saves
                        Dim ptpoint As Point3d
                        OblanorProjectPoint(m_ptPrev, ptpoint)
                        ' CInt rounds to the nearest pixel, with halves going to even: 120.5 gives
                        ' 120 and 121.5 gives 122.
                        m_PrevPoint = New Point(CInt(ptpoint.x), CInt(ptpoint.y))
                        m_nStatus = ST.GETDIST2
                    End If
                ElseIf (m_nStatus = ST.GETDIST2) Then
                    ' set filter objects for snap
                    OblanorSetObjFilterForSelWin(m_bZeroDimForSnap, m_bCurveForSnap, m_bSurfForSnap, m_bVolumeForSnap, m_bExtraForSnap)
                    ' saves and shows 2nd point and interval 
                    Dim ptCurr As Point3d
                    ' When the second click snaps, the line is drawn, the result is reported and
                    ' the status returns to GETDIST, so the next click starts a new measure. A
                    ' failed snap keeps GETDIST2 and the first point.
                    If OblanorGetGraphicSnapPoint(m_nSnapType, e.Location, 13, 13, ptCurr) Then
                        ' traccio distanza
                        OblanorSetGeoLine(m_ptPrev, ptCurr, True)

                        ' determinazione vettore distanza
                        Dim vtDist As Vector3d = (ptCurr - m_ptPrev)
                        ' With grid cursor position on, dX, dY and dZ are expressed in the grid
                        ' frame instead of the world axes.
                        If m_bGridCursorPos Then
                            Dim frGrid As Frame3d = OblanorGetGridFrame()
                            vtDist.ToLoc(frGrid)
                        End If

                        ' costruzione stringa con distanza e coordinate 
                        Dim stbDistance As New StringBuilder
                        stbDistance.Append(OblanorMsg(1301))
                        ' Values are converted to UI units and formatted with the invariant
                        ' culture, so the decimal separator is always '.' whatever the user's
                        ' locale. A converted value of 12.5 is shown as 12.5000.
                        stbDistance.Append(OblanorToUiUnits(vtDist.Len()).ToString("F4", CultureInfo.InvariantCulture))
                        stbDistance.Append(" dX=")
                        stbDistance.Append(OblanorToUiUnits(vtDist.x).ToString("F4", CultureInfo.InvariantCulture))
                        stbDistance.Append(" dY=")
                        stbDistance.Append(OblanorToUiUnits(vtDist.y).ToString("F4", CultureInfo.InvariantCulture))
                        stbDistance.Append(" dZ=")
                        stbDistance.Append(OblanorToUiUnits(vtDist.z).ToString("F4", CultureInfo.InvariantCulture))
                        Dim dPhi As Double
                        Dim dThe As Double
                        Dim dMod As Double
                        vtDist.ToSpherical(dMod, dThe, dPhi)
                        stbDistance.Append(" φ=")
                        stbDistance.Append(dPhi.ToString("F2", CultureInfo.InvariantCulture))
                        stbDistance.Append(" θ=")
                        stbDistance.Append(dThe.ToString("F2", CultureInfo.InvariantCulture))

                        ' raise on show distance with details
                        RaiseEvent OnShowDistance(Me, stbDistance.ToString)

                        ' raise on show distance vector
                        RaiseEvent OnShowDistanceVector(Me, vtDist)

                        ' set status
                        m_nStatus = ST.GETDIST
                    End If
                ElseIf (m_nStatus = ST.SELPOINT) Then
                    ' set filter objects for snap
                    OblanorSetObjFilterForSelWin(m_bZeroDimForSnap, m_bCurveForSnap, m_bSurfForSnap, m_bVolumeForSnap, m_bExtraForSnap)

                    ' select point
                    If (Not m_bDragOn) Then
                        ' make the dragging group selectable
                        OblanorUnselectableRemove(m_nDragGroup)

                        ' cerco qualcosa nel gruppo
                        nId = -1
                        ' With drag off, a click on the drag group ends the pick. The group is
                        ' selectable only around this hit test and is made unselectable again
                        ' before the hit list is read.
                        OblanorSelect(e.Location, DIM_SEL, DIM_SEL, nId)
                        ' make the dragging group unselectable again
                        OblanorUnselectableAdd(m_nDragGroup)

                        ' cerco nel gruppo di dragging
                        Dim nItemId As Integer = OblanorGetFirstObjInSelWin()
                        ' Only direct children of the drag group count. The first one found raises
                        ' OnMouseDone once and stops the scan. A click anywhere else raises
                        ' nothing.
                        While nItemId <> GDB_ID.NULL
                            If OblanorGetParent(nItemId) = m_nDragGroup Then
                                RaiseEvent OnMouseDone(Me)
                                Exit While
                            End If
                            nItemId = OblanorGetNextObjInSelWin()
                        End While
                    Else

                        ' With drag on, the drag group is kept unselectable so snapping ignores
                        ' the objects being dragged. It is made selectable only after
                        ' SetDragIntersForSelPoint(True) and only with intersection snap.
                        If (m_bAlsoDragIntersForSnap And m_nSnapType = SP.PT_INTERS) Then
                            ' make the dragging group selectable
                            OblanorUnselectableRemove(m_nDragGroup)
                        Else
                            ' make the dragging group unselectable
                            OblanorUnselectableAdd(m_nDragGroup)
                        End If
                        If OblanorGetGraphicSnapPoint(m_nSnapType, e.Location, DIM_SEL, DIM_SEL, m_ptPrev) Then
                            ' Shift with sketch or grid snap makes this click the base of a height
                            ' pick. The snapped point is kept in m_ptGrid, and the next click, in
                            ' SELPOINTZ, picks a point above or below it. No point event is raised
                            ' for this first click.
                            If (m_nSnapType = SP.PT_SKETCH Or m_nSnapType = SP.PT_GRID) And ((Control.ModifierKeys And Keys.Shift) = Keys.Shift) Then

                                m_nStatus = ST.SELPOINTZ
                                m_ptGrid = m_ptPrev
                            Else
                                ' A direction requested through SetStatusSelPoint(True) is raised
                                ' before the point, and only if the library returns a snap
                                ' direction.
                                If (m_bAlsoSelDir) Then
                                    ' Check if direction selection also
                                    ' raise on direction selection
                                    Dim VtDir As Vector3d
                                    If OblanorGetLastSnapDir(VtDir) Then
                                        RaiseEvent OnMouseSelectedDir(Me, VtDir)
                                    End If
                                End If
                                ' Tangent, perpendicular and min-distance snaps are reported with
                                ' their own SEP kind, and every other snap type as PT_STD. The id
                                ' is the one from the last snap.
                                If m_nSnapType = SP.PT_TANGENT Then
                                    ' raise on point selection
                                    RaiseEvent OnMouseSelectedPoint(Me, m_ptPrev, SEP.PT_TG, OblanorGetLastSnapId())
                                ElseIf m_nSnapType = SP.PT_PERPENDICULAR Then
                                    ' raise on point selection
                                    RaiseEvent OnMouseSelectedPoint(Me, m_ptPrev, SEP.PT_PERP, OblanorGetLastSnapId())
                                ElseIf m_nSnapType = SP.PT_MINDIST Then
                                    ' raise on point selection
                                    RaiseEvent OnMouseSelectedPoint(Me, m_ptPrev, SEP.PT_MINDIST, OblanorGetLastSnapId())
                                Else
                                    ' raise on point selection
                                    RaiseEvent OnMouseSelectedPoint(Me, m_ptPrev, SEP.PT_STD, OblanorGetLastSnapId())
                                End If
                            End If
                        End If
                    End If

                ElseIf (m_nStatus = ST.SELPOINTZ) Then
                    ' the third point of a rectangle is selected
                    If OblanorGetGridSnapPointZ(m_nSnapType = SP.PT_SKETCH, e.Location, m_ptGrid, m_ptPrev) Then
                        ' set status
                        m_nStatus = ST.SELPOINT
                        ' raise on point selection
                        RaiseEvent OnMouseSelectedPoint(Me, m_ptPrev, SEP.PT_STD, GDB_ID.NULL)
                    End If

                End If

            ElseIf e.Button = MouseButtons.Middle Then
                ' middle button
                If (IsRestorableCurrStatus) Then	' If actual interactive operations can be restored
                    ' Shift gives zoom window, Ctrl gives rotation and no modifier gives pan. The
                    ' mode is saved first so OnMouseUp can restore it.
                    If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                        SaveCurrStatus()
                        ' new state zoom window
                        m_nStatus = ST.ZOOMWIN
                        ' set cursor
                        Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "ZoomWin.cur")
                    ElseIf (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                        SaveCurrStatus()
                        ' new state rotate
                        m_nStatus = ST.ROT
                        ' set cursor
                        Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Rotate.cur")
                    Else
                        SaveCurrStatus()
                        ' new state pan
                        m_nStatus = ST.PAN
                        ' set cursor
                        Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Pan.cur")
                    End If
                    ' save first point
                    m_PrevPoint = e.Location
                End If

            ElseIf e.Button = MouseButtons.Right Then
                ' Menu scene
                PrepareMenuScene()

            Else
                MyBase.OnMouseDown(e)

            End If

            ' raise on mouse down
            RaiseEvent OnMouseDownScene(Me, e)

            ' Set focus
            Focus()

        End If

    End Sub

    ''' <summary>
    ''' Ends window select and zoom window, and returns from pan, rotation or zoom window to the
    ''' saved mode. The library context is switched only for this call and put back at the end.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        ' If enabled
        If (m_bEnabled) Then
            ' Select in current context view (if any)
            Dim nCurrCtx As Integer = OblanorGetCurrentContext()
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(m_nGseContext)

            ' The middle button is handled here too, because a middle-button press starts pan,
            ' rotation or zoom window.
            If (e.Button = MouseButtons.Left) Or (e.Button = MouseButtons.Middle) Then
                If m_nStatus = ST.WINSEL Then
                    ' selection window
                    ' end winrect
                    OblanorResetWinRect(True)

                    ' set filter objects for selection
                    OblanorSetObjFilterForSelWin(m_bZeroDimForSel, m_bCurveForSel, m_bSurfForSel, m_bVolumeForSel, m_bExtraForSel)

                    ' selection
                    Dim PtMid As Point = New Point(CInt(0.5 * (e.Location.X + m_PrevPoint.X)), _
                                                  CInt(0.5 * (e.Location.Y + m_PrevPoint.Y))) ' mid point
                    ' Window select is a box hit test centred on the midpoint. Example: a press at
                    ' (100, 40) and a release at (300, 140) give centre (200, 90) and a 200 by 100
                    ' box. Math.Abs gives the same box whichever way the mouse is dragged.
                    Dim nTol As Integer = 0
                    Dim nWinDimX As Integer = Math.Abs(e.Location.X - m_PrevPoint.X)
                    Dim nWinDimY As Integer = Math.Abs(e.Location.Y - m_PrevPoint.Y)
                    OblanorSelect(PtMid, nWinDimX, nWinDimY, nTol)

                    ' raise on starting selection
                    RaiseEvent OnStartingMouseSelectingObj(Me)

                    ' nIdLast stays GDB_ID.NULL if no object is accepted.
                    ' OnMousePointFromSelection is raised only when OblanorGetPointFromSelect
                    ' succeeds for it.
                    Dim nIdLast As Integer = GDB_ID.NULL
                    ' scorro lista selezioni
                    Dim nIdCurr As Integer = OblanorGetFirstObjInSelWin()
                    While nIdCurr <> -1
                        ' The next id is read before the events, so bLast can be set for the
                        ' current one. bLast is True only for the last hit in the library list.
                        Dim nIdNext As Integer = OblanorGetNextObjInSelWin()

                        ' call on selecting
                        Dim bOk As Boolean = True
                        ' A handler that sets bOk to False skips the object, and no selected event
                        ' is raised for it.
                        RaiseEvent OnMouseSelectingObj(Me, nIdCurr, bOk)
                        If Not bOk Then
                            nIdCurr = nIdNext
                            Continue While
                        End If

                        ' raise on selection
                        RaiseEvent OnMouseSelectedObj(Me, nIdCurr, (nIdNext = GDB_ID.NULL))
                        nIdLast = nIdCurr

                        nIdCurr = nIdNext
                    End While

                    ' raise on point from selection
                    Dim ptPAux As Point3d
                    Dim nAux As Integer
                    If OblanorGetPointFromSelect(nIdLast, e.Location, ptPAux, nAux) Then
                        RaiseEvent OnMousePointFromSelection(Me, nIdLast, ptPAux, nAux)
                    End If

                    ' set status
                    m_nStatus = ST.SEL
                    ' set cursor
                    Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Select.cur")

                ElseIf (m_nStatus = ST.ZOOMWIN) Then
                    ' zoom window
                    ' end winrect
                    OblanorResetWinRect(False)
                    ' zoom
                    OblanorZoomWin(m_PrevPoint, e.Location, True)


                End If

                ' se pan o rot o zoom win
                If ((m_nStatus = ST.PAN) Or (m_nStatus = ST.ROT) Or (m_nStatus = ST.ZOOMWIN)) Then
                    ' Pan, rotation and zoom window last for one drag. On release the saved mode
                    ' comes back, so a middle-button pan during point picking returns to SELPOINT
                    ' with its cursor.
                    If (Not RestoreStatus()) Then	' If restore of previous operation has not been done
                        If m_nStatus <> ST.SEL Then
                            m_nStatus = ST.SEL
                            ' set cursor
                            Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Select.cur")
                        End If
                    End If
                End If

            Else
                MyBase.OnMouseUp(e)

            End If

            ' Raise on Up
            RaiseEvent OnMouseUpScene(Me, e)

            ' Ripristina context originario
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(nCurrCtx)
        End If
    End Sub

    ''' <summary>
    ''' On every move this updates focus, the coordinate readout and the cursor shape, then drives
    ''' the active drag or preview.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        ' If enabled
        If (m_bEnabled) Then
            ' set current context if not current
            Dim nCurrCtx As Integer = OblanorGetCurrentContext()
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(m_nGseContext)

            ' set focus on move
            If m_bSetFocusOnMove Then
                ' Focus is taken only inside an inner rectangle whose margins are fractions of the
                ' control size. Example: at a width of 1000 with the default 0.15 margins, focus
                ' is taken only for 150 < X < 850.
                If e.Location.X > m_dSfBordPuXm * Size.Width AndAlso e.Location.X < (1.0 - m_dSfBordPuXp) * Size.Width _
               AndAlso e.Location.Y > m_dSfBordPuYm * Size.Height AndAlso e.Location.Y < (1.0 - m_dSfBordPuYp) * Size.Height Then
                    Focus()
                End If
            End If

            ' show cursor position
            ShowCursorPos(e.Location)

            ' set cursor status
            If m_nStatus = ST.WINSEL Then
                ' selection window
                Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "WinSelect.cur")
            ElseIf m_nStatus = ST.ZOOMWIN Then
                ' zoom window
                Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "ZoomWin.cur")
            ElseIf m_nStatus = ST.ROT Then
                ' rotate
                Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Rotate.cur")
            ElseIf m_nStatus = ST.PAN Then
                ' pan
                Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Pan.cur")
            ElseIf m_nStatus = ST.WINSEL Then
                ' selection window
                Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "WinSelect.cur")
            ElseIf m_nStatus = ST.ANALYZE Then
                ' analyze
                Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Analyze.cur")
            ElseIf (m_nStatus = ST.GETDIST) Or (m_nStatus = ST.GETDIST2) Then
                ' get distance
                Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "GetDist.cur")
            ElseIf (m_nStatus = ST.SELPOINT) Or (m_nStatus = ST.SELPOINTZ) Then
                ' select point
                Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "SelPoint.cur")
            End If

            ' Either button drives the drag. During rotate and pan, m_PrevPoint moves on every
            ' step, so each call gets only the motion since the previous event. Window select and
            ' zoom window keep the press point as a fixed corner.
            If (e.Button = MouseButtons.Left) Or (e.Button = MouseButtons.Middle) Then
                ' mouse left 
                If (m_nStatus = ST.WINSEL) Then
                    ' selection window
                    OblanorSetWinRect(m_PrevPoint, e.Location, True)
                ElseIf (m_nStatus = ST.ZOOMWIN) Then
                    ' zoom window
                    OblanorSetWinRect(m_PrevPoint, e.Location, True)
                ElseIf (m_nStatus = ST.ROT) Then
                    ' rotate
                    OblanorRotateView(m_PrevPoint, e.Location, True)
                    ' save first point
                    m_PrevPoint = e.Location
                ElseIf (m_nStatus = ST.PAN) Then
                    ' pan
                    OblanorPanView(m_PrevPoint, e.Location, True)
                    ' salva primo punto
                    m_PrevPoint = e.Location
                ElseIf (m_nStatus <> ST.NULL And e.Button = MouseButtons.Middle) Then
                    ' middle button
                    m_nStatus = ST.SEL
                End If

            ElseIf (m_nStatus = ST.GETDIST2) Then
                ' get distance second point
                ' if graphic unproject
                Dim ptCurr As Point3d
                ' The second distance point follows the unprojected cursor without snapping. The
                ' snapped point is taken only on the click.
                OblanorUnProjectPoint(e.Location, ptCurr)
                ' traccio distanza
                OblanorSetGeoLine(m_ptPrev, ptCurr, True)

            ElseIf (m_nStatus = ST.SELPOINT) Then
                ' select point
                Dim PtCurr As Point3d
                ' While the mouse moves, only grid or sketch snapping is used, and every other
                ' snap type is previewed as a sketch point. So the point followed by
                ' OnMouseMoveSelPoint can differ from the one a click snaps to. Nothing is raised
                ' with drag off.
                If OblanorGetGraphicSnapPoint((If(m_nSnapType = SP.PT_GRID, SP.PT_GRID, SP.PT_SKETCH)), e.Location, 13, 13, PtCurr) Then
                    If m_bDragOn Then
                        RaiseEvent OnMouseMoveSelPoint(Me, PtCurr)
                    End If
                End If

            ElseIf (m_nStatus = ST.SELPOINTZ) Then
                ' set the 3 point of a rectangle
                Dim ptCurr As Point3d
                ' The rubber-band line goes from the base point to the height point. With drag off
                ' the line is still drawn, but the point is not reported.
                If OblanorGetGridSnapPointZ((m_nSnapType = SP.PT_SKETCH), e.Location, m_ptGrid, ptCurr) Then
                    OblanorSetGeoLine(m_ptGrid, ptCurr, True)
                    If m_bDragOn Then
                        RaiseEvent OnMouseMoveSelPoint(Me, ptCurr)
                    End If
                End If

            Else
                MyBase.OnMouseMove(e)
            End If

            ' set cursor status
            If m_nStatus = ST.NULL Then
                ' normal
                Cursor = System.Windows.Forms.Cursors.Default
            ElseIf m_nStatus = ST.SEL Then
                ' selection
                Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Select.cur")
            End If

            RaiseEvent OnMouseMoveScene(Me, e)

            ' Restore original context
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(nCurrCtx)
        End If
    End Sub

    ''' <summary>
    ''' Deltas below 30 are ignored. The factor shrinks by 0.1 per 120 of delta and is inverted for
    ''' negative deltas: +120 gives 0.9, +60 gives 0.95, and -120 gives 1/0.9, about 1.111.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        ' If enabled and wheel moved more than one notch
        If (m_bEnabled AndAlso IsRestorableCurrStatus() AndAlso (Math.Abs(e.Delta) >= 30)) Then
            ' Determine zoom factor
            Dim dFact As Double = 1.0 - 0.1 * Math.Abs(e.Delta) / 120
            If (e.Delta < 0) Then _
                dFact = 1.0 / dFact
            ' Select in current context view (if any)
            Dim nCurrCtx As Integer = OblanorGetCurrentContext()
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(m_nGseContext)
            ' Do the zoom
            OblanorZoomOnPoint(e.Location, dFact, True)
            ' Ripristina context originario
            If (nCurrCtx <> m_nGseContext) Then _
                OblanorSetCurrentContext(nCurrCtx)
        End If
    End Sub

    ''' <summary>
    ''' Hit-tests a DIM_SEL box around WinXY and reduces the hits to one id.
    ''' OnStartingMouseSelectingObj is raised even when nothing is hit.
    ''' </summary>
    Private Function ChooseOneSelectedObj(ByVal WinXY As Point, ByVal Status As ST) As Integer
        ' select object
        Dim nTol As Integer
        OblanorSelect(WinXY, DIM_SEL, DIM_SEL, nTol)

        ' list of objects
        Dim llistTotal As List(Of Integer) = New List(Of Integer)()

        ' raise on selecting
        RaiseEvent OnStartingMouseSelectingObj(Me)

        ' scorro lista dei selezionabili
        Dim nIdCurr As Integer = OblanorGetFirstObjInSelWin()
        ' Each hit is offered to OnMouseSelectingObj. Objects refused with bOk False take no part
        ' in the choice.
        Do While nIdCurr <> -1

            ' call on selecting
            Dim bOk As Boolean = True
            RaiseEvent OnMouseSelectingObj(Me, nIdCurr, bOk)
            If bOk Then
                ' save entity in list
                llistTotal.Add(nIdCurr)
            End If

            ' prossimo selezionabile
            nIdCurr = OblanorGetNextObjInSelWin()
        Loop

        ' if select layer
        If Status = ST.SELLAYER Then
            ' removes objects in the same layers already present in the list
            Dim nCount As Integer = 0
            ' A layer pick keeps one object per parent. Later objects whose parent matches an
            ' earlier one are removed in place, so hit order is kept. Objects whose parent is -1
            ' are never merged. Example: hits A, B, C with parents 5, 7, 5 leave A and B.
            While nCount < llistTotal.Count
                Dim nIdParent As Integer = OblanorGetParent(llistTotal.Item(nCount))

                Dim nIdRepeat As Integer = nCount + 1
                ' scorro la lista sotto per togliere gli elementi con stesso padre a quello corrente
                While nIdRepeat < llistTotal.Count
                    If nIdParent <> -1 And OblanorGetParent(llistTotal.Item(nIdRepeat)) = nIdParent Then
                        llistTotal.RemoveAt(nIdRepeat)
                    Else
                        nIdRepeat += 1
                    End If
                End While
                nCount += 1
            End While

            ' if select part
        ElseIf Status = ST.SELPART Then

            ' removes objects in the same parts already present in the list
            Dim nCount As Integer = 0
            While nCount < llistTotal.Count
                ' A part pick does the same on the grandparent, that is, the parent of the parent.
                Dim nIdParent As Integer = OblanorGetParent(OblanorGetParent(llistTotal.Item(nCount)))

                Dim nIdRepeat As Integer = nCount + 1
                ' scorro la lista sotto per togliere gli elementi con stesso padre a quello corrente
                While nIdRepeat < llistTotal.Count
                    If nIdParent <> -1 And OblanorGetParent(OblanorGetParent(llistTotal.Item(nIdRepeat))) = nIdParent Then
                        llistTotal.RemoveAt(nIdRepeat)
                    Else
                        nIdRepeat += 1
                    End If
                End While
                nCount += 1
            End While
        End If

        ' if just one object remains it is a valid selection
        If llistTotal.Count = 1 Then
            ' returns first object
            Return llistTotal.Item(0)
        ElseIf llistTotal.Count > 1 Then
            ' otherwise ask user
            Using selMul As SelectMulti = New SelectMulti(llistTotal)
                ' When several candidates remain, the user picks one in SelectMulti, placed 10 pixels
                ' right of the click in screen coordinates. StartPosition must be Manual, or Location
                ' is ignored.
                selMul.StartPosition = FormStartPosition.Manual
                Dim ptDlg As Point = PointToScreen(WinXY)
                ptDlg.Offset(10, 0)
                selMul.Location = ptDlg
                If selMul.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Return selMul.GetId()
                End If
            End Using
        End If
        ' -1 means that nothing was hit, every hit was refused, or the dialog was not closed with
        ' OK.
        Return -1
    End Function

    ''' <summary>
    ''' There are three cases: a grid-frame readout through a snapped point, the height pick of
    ''' SELPOINTZ, and a plain unprojected point. If the snap fails in the first case, the plain
    ''' case is used.
    ''' </summary>
    Private Sub ShowCursorPos(ByVal WinXY As Point)
        If m_bGridCursorPos AndAlso m_nStatus <> ST.SELPOINTZ Then
            ' gestione visualizzazione coordinate cursore nel sistema griglia
            Dim nCurrSp As SP = SP.PT_SKETCH
            ' Grid snapping is used only while picking points with grid snap; every other case
            ' reads a sketch point.
            If m_nStatus = ST.SELPOINT AndAlso m_nSnapType = SP.PT_GRID Then
                nCurrSp = SP.PT_GRID
            End If
            Dim ptLoc As Point3d
            If OblanorGetGraphicSnapPoint(nCurrSp, WinXY, DIM_SEL, DIM_SEL, ptLoc) Then
                Dim frGrid As Frame3d = OblanorGetGridFrame()
                ptLoc.ToLoc(frGrid)
                Dim msg As New StringBuilder
                msg.Append("X=")
                msg.Append(OblanorToUiUnits(ptLoc.x).ToString("F4", CultureInfo.InvariantCulture))
                msg.Append(" Y=")
                msg.Append(OblanorToUiUnits(ptLoc.y).ToString("F4", CultureInfo.InvariantCulture))
                msg.Append(" Z=")
                msg.Append(OblanorToUiUnits(ptLoc.z).ToString("F4", CultureInfo.InvariantCulture))
                RaiseEvent OnCursorPos(Me, msg.ToString())
                Return

            End If
        End If

        ' the third point of a rectangle is to be selected
        Dim ptCurrZ As Point3d
        ' During the height pick, the readout follows the same point as the rubber-band line drawn
        ' in OnMouseMove.
        If m_nStatus = ST.SELPOINTZ AndAlso OblanorGetGridSnapPointZ((m_nSnapType = SP.PT_SKETCH), WinXY, m_ptGrid, ptCurrZ) Then
            If m_bGridCursorPos Then
                Dim frGrid As Frame3d = OblanorGetGridFrame()
                ptCurrZ.ToLoc(frGrid)
            End If
            Dim msg As New StringBuilder
            msg.Append("X=")
            msg.Append(OblanorToUiUnits(ptCurrZ.x).ToString("F4", CultureInfo.InvariantCulture))
            msg.Append(" Y=")
            msg.Append(OblanorToUiUnits(ptCurrZ.y).ToString("F4", CultureInfo.InvariantCulture))
            msg.Append(" Z=")
            msg.Append(OblanorToUiUnits(ptCurrZ.z).ToString("F4", CultureInfo.InvariantCulture))
            RaiseEvent OnCursorPos(Me, msg.ToString())
            Return

        Else
            ' gestione normale
            Dim ptRefr As Point3d
            OblanorUnProjectPoint(WinXY, ptRefr)

            If Not m_bGridCursorPos Then
                ' visualizzazione punto di riferimento
                Dim nView As Integer
                OblanorGetView(nView)
                Dim msg As New StringBuilder
                ' Only the two axes lying in the view plane are shown. Any other view gets three
                ' spaces.
                Select Case nView
                    Case VT.TOP, VT.CPLANE
                        msg.Append("X=")
                        msg.Append(OblanorToUiUnits(ptRefr.x).ToString("F4", CultureInfo.InvariantCulture))
                        msg.Append(" Y=")
                        msg.Append(OblanorToUiUnits(ptRefr.y).ToString("F4", CultureInfo.InvariantCulture))
                    Case VT.FRONT, VT.BACK
                        msg.Append("X=")
                        msg.Append(OblanorToUiUnits(ptRefr.x).ToString("F4", CultureInfo.InvariantCulture))
                        msg.Append(" Z=")
                        msg.Append(OblanorToUiUnits(ptRefr.z).ToString("F4", CultureInfo.InvariantCulture))
                    Case VT.LEFT, VT.RIGHT
                        msg.Append("Y=")
                        msg.Append(OblanorToUiUnits(ptRefr.y).ToString("F4", CultureInfo.InvariantCulture))
                        msg.Append(" Z=")
                        msg.Append(OblanorToUiUnits(ptRefr.z).ToString("F4", CultureInfo.InvariantCulture))
                    Case Else
                        msg.Append("   ")
                End Select
                RaiseEvent OnCursorPos(Me, msg.ToString())
            Else
                ' visualizzazione coordinate in sistema CP
                Dim ptCurr = ptRefr.Loc(GDB_ID.GRID)
                ' retrieve view direction
                Dim dPhi As Double, dTheta As Double
                OblanorGetGenericView(dPhi, dTheta)
                Dim vtDir = Vector3d.FromSpherical(1.0, dPhi, dTheta).Loc(GDB_ID.GRID)
                ' build message according with view direction
                Dim msg As New StringBuilder
                ' The axes are chosen from the view direction, converted with the same Loc(GDB_ID.GRID) as
                ' the point. A component under 0.001 counts as zero, so a direction of (0, 0, 1)
                ' shows X and Y, and oblique views get three spaces.
                If (Math.Abs(vtDir.x) < 0.001 And Math.Abs(vtDir.y) < 0.001) Then
                    msg.Append("X=")
                    msg.Append(OblanorToUiUnits(ptCurr.x).ToString("F4", CultureInfo.InvariantCulture))
                    msg.Append(" Y=")
                    msg.Append(OblanorToUiUnits(ptCurr.y).ToString("F4", CultureInfo.InvariantCulture))
                ElseIf (Math.Abs(vtDir.x) < 0.001 And Math.Abs(vtDir.z) < 0.001) Then
                    msg.Append("X=")
                    msg.Append(OblanorToUiUnits(ptCurr.x).ToString("F4", CultureInfo.InvariantCulture))
                    msg.Append(" Z=")
                    msg.Append(OblanorToUiUnits(ptCurr.z).ToString("F4", CultureInfo.InvariantCulture))
                ElseIf (Math.Abs(vtDir.y) < 0.001 And Math.Abs(vtDir.z) < 0.001) Then
                    msg.Append("Y=")
                    msg.Append(OblanorToUiUnits(ptCurr.y).ToString("F4", CultureInfo.InvariantCulture))
                    msg.Append(" Z=")
                    msg.Append(OblanorToUiUnits(ptCurr.z).ToString("F4", CultureInfo.InvariantCulture))
                Else
                    msg.Append("   ")
                End If
                ' raise event to show coordinates
                RaiseEvent OnCursorPos(Me, msg.ToString())
            End If
        End If
    End Sub

#End Region

#Region "Handling Snap Points Types. Add Menu Command enable/disable"

    ''' <summary> Enable snap for tangency point </summary>
    Public Sub EnableTangentPoint()
        m_bTangentPointOn = True
    End Sub
    ''' <summary> Enable snap for perpendicularity point </summary>
    Public Sub EnablePerpendicularPoint()
        m_bPerpendicularPointOn = True
    End Sub
    ''' <summary> Enable snap for minimum distance point </summary>
    Public Sub EnableMinDistPoint()
        m_bMinDistPointOn = True
    End Sub
    ''' <summary> Disable snap for tangency point </summary>
    Public Sub DisableTangentPoint()
        m_bTangentPointOn = False
        ' Disabling the active snap type falls back to grid and notifies with bForced False. Only
        ' these three disable methods raise the event with False.
        If m_nSnapType = SP.PT_TANGENT Then
            m_nSnapType = SP.PT_GRID
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, False)
        End If
    End Sub
    ''' <summary> Disable snap for perpendicularity point </summary>
    Public Sub DisablePerpendicularPoint()
        m_bPerpendicularPointOn = False
        If m_nSnapType = SP.PT_PERPENDICULAR Then
            m_nSnapType = SP.PT_GRID
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, False)
        End If
    End Sub
    ''' <summary> Disable snap for minimum distance point </summary>
    Public Sub DisableMinDistPoint()
        m_bMinDistPointOn = False
        If m_nSnapType = SP.PT_MINDIST Then
            m_nSnapType = SP.PT_GRID
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, False)
        End If
    End Sub

#End Region

#Region "Menu"

    ''' <summary> Prepare menu according with scene status </summary>
    Private Sub PrepareMenuScene()

        ' Each branch visits every item of MenuScene and hides any item it does not name, so one
        ' menu serves selection, point picking and the drag-off case. The flag set here is read
        ' when the menu opens.
        If (m_nStatus = ST.SEL Or m_nStatus = ST.WINSEL Or m_nStatus = ST.SELCOLOR Or m_nStatus = ST.SELPART Or _
            m_nStatus = ST.SELLAYER Or m_nStatus = ST.SELPATH Or m_nStatus = ST.SELPATHAUTO) Then

            ' set menu item - selecting objects
            For Each item As ToolStripItem In MenuScene.Items
                Select Case item.Name
                    Case "cmdSelectAllVisible"
                        item.Text = OblanorMsg(1016)
                        item.Visible = True

                    Case "cmdSelectAll"
                        item.Text = OblanorMsg(1001)
                        item.Visible = True

                    Case "cmdDeselectAll"
                        item.Text = OblanorMsg(1003)
                        item.Visible = True

                    Case "sepSel1"
                        item.Visible = True

                    Case "cmdWinSelect"
                        item.Text = OblanorMsg(1005)
                        item.Visible = True
                        CType(item, ToolStripMenuItem).Checked = (m_nStatus = ST.WINSEL)

                    Case "cmdColorSelect"
                        item.Text = OblanorMsg(1006)
                        item.Visible = True
                        CType(item, ToolStripMenuItem).Checked = (m_nStatus = ST.SELCOLOR)

                    Case "cmdSelectPart"
                        item.Text = OblanorMsg(1007)
                        item.Visible = True
                        CType(item, ToolStripMenuItem).Checked = (m_nStatus = ST.SELPART)

                    Case "cmdSelectLayer"
                        item.Text = OblanorMsg(1009)
                        item.Visible = True
                        CType(item, ToolStripMenuItem).Checked = (m_nStatus = ST.SELLAYER)

                    Case "cmdSelectPath"
                        item.Text = OblanorMsg(1011)
                        item.Visible = True
                        CType(item, ToolStripMenuItem).Checked = (m_nStatus = ST.SELPATH)

                    Case "cmdSelectPathAuto"
                        item.Text = OblanorMsg(1013)
                        item.Visible = True
                        CType(item, ToolStripMenuItem).Checked = (m_nStatus = ST.SELPATHAUTO)

                    Case "cmdSelectEntity"
                        item.Text = OblanorMsg(1015)
                        item.Visible = True
                        CType(item, ToolStripMenuItem).Checked = (m_nStatus = ST.SEL)

                    Case "sepSelPnt1"
                        ' This separator goes with the exclude-surfaces item, so both share the
                        ' same visibility.
                        item.Visible = m_bExcludeSurfInSelMenu

                    Case "cmdExcludeSurfFromSel"
                        item.Text = OblanorMsg(1123)
                        item.Visible = m_bExcludeSurfInSelMenu
                        CType(item, ToolStripMenuItem).Checked = (Not m_bSurfForSel)

                    ' Point-picking items are hidden here, so they never show in a selection menu.
                    Case Else
                        item.Visible = False

                End Select
            Next

            m_bShowMenuScene = True

            ' else if getting a point
        ElseIf m_nStatus = ST.SELPOINT Or m_nStatus = ST.GETDIST Or m_nStatus = ST.GETDIST2 Then
            ' if dragging can be interrupted
            If m_bDragOn Or m_nStatus = ST.GETDIST Or m_nStatus = ST.GETDIST2 Then
                ' set menu item - selecting points
                For Each item As ToolStripItem In MenuScene.Items
                    Select Case item.Name
                        Case "cmdSketchPoint"
                            item.Text = OblanorMsg(1101)
                            item.Visible = True
                            CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.PT_SKETCH)

                        Case "cmdGridPoint"
                            item.Text = OblanorMsg(1103)
                            item.Visible = True
                            CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.PT_GRID)

                        Case "cmdEndPoint"
                            item.Text = OblanorMsg(1105)
                            item.Visible = True
                            CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.PT_END)

                        Case "cmdMidPoint"
                            item.Text = OblanorMsg(1107)
                            item.Visible = True
                            CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.PT_MID)

                        Case "cmdCenterPoint"
                            item.Text = OblanorMsg(1109)
                            item.Visible = True
                            CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.CENTER)

                        Case "cmdCentroid"
                            item.Text = OblanorMsg(1111)
                            item.Visible = True
                            CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.CENTROID)

                        Case "cmdNearPoint"
                            item.Text = OblanorMsg(1113)
                            item.Visible = True
                            CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.PT_NEAR)

                        Case "cmdIntersectionPoint"
                            item.Text = OblanorMsg(1115)
                            item.Visible = True
                            CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.PT_INTERS)

                        Case "cmdTangentPoint"
                            item.Text = OblanorMsg(1117)
                            If m_bTangentPointOn Then
                                item.Visible = True
                                CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.PT_TANGENT)
                            Else
                                item.Visible = False
                            End If

                        Case "cmdPerpendicularPoint"
                            item.Text = OblanorMsg(1119)
                            If m_bPerpendicularPointOn Then
                                item.Visible = True
                                CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.PT_PERPENDICULAR)
                            Else
                                item.Visible = False
                            End If

                        Case "cmdMinDistPoint"
                            item.Text = OblanorMsg(1121)
                            If m_bMinDistPointOn Then
                                item.Visible = True
                                CType(item, ToolStripMenuItem).Checked = (m_nSnapType = SP.PT_MINDIST)
                            Else
                                item.Visible = False
                            End If

                        Case "sepSelPnt1"
                            item.Visible = True

                        Case "cmdExcludeSurfFromSnap"
                            item.Text = OblanorMsg(1123)
                            item.Visible = True
                            CType(item, ToolStripMenuItem).Checked = (Not m_bSurfForSnap)

                        Case "sepSelPnt2"
                            ' Drag Off and its separator show only in SELPOINT; distance measuring
                            ' has no drag.
                            item.Visible = Not (m_nStatus = ST.GETDIST) And Not (m_nStatus = ST.GETDIST2)

                        Case "cmdStopDrag"
                            item.Text = OblanorMsg(1201)
                            item.Visible = Not (m_nStatus = ST.GETDIST) And Not (m_nStatus = ST.GETDIST2)

                        Case Else
                            item.Visible = False

                    End Select
                Next

                ' otherwise
            Else
                ' set menu item - selecting points
                For Each item As ToolStripItem In MenuScene.Items
                    ' With drag off in SELPOINT, only Drag On is offered.
                    If item.Name = "cmdRestartDrag" Then
                        item.Text = OblanorMsg(1203)
                        item.Visible = True
                    Else
                        item.Visible = False
                    End If
                Next
            End If

            m_bShowMenuScene = True

        Else
            ' default
            m_bShowMenuScene = False
        End If

    End Sub

    Private Sub MenuScene_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles MenuScene.Opening
        ' A right-button press runs PrepareMenuScene first. In modes without a menu, such as pan
        ' or analyze, the flag is False and opening is cancelled. The flag is also False before
        ' the first right click.
        e.Cancel = Not m_bShowMenuScene
    End Sub

    ''' <summary>
    ''' Selection commands set m_nStatus directly and do not save the previous mode. Snap commands
    ''' raise OnChangedSnapPointType with bForced True.
    ''' </summary>
    Private Sub MenuScene_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) _
        Handles MenuScene.ItemClicked

        ' check clicked item
        If e.ClickedItem.Name = "cmdSelectAllVisible" Then
            ' select enabled and visble objects 
            RaiseEvent OnMouseSelectedAll(Me, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdSelectAll" Then
            ' select enabled objects 
            RaiseEvent OnMouseSelectedAll(Me, False)
            Return

        ElseIf e.ClickedItem.Name = "cmdDeselectAll" Then
            ' deselect all objects 
            RaiseEvent OnMouseDeselectedAll(Me)
            Return

        ElseIf e.ClickedItem.Name = "cmdWinSelect" Then
            ' modify status
            m_nStatus = ST.WINSEL
            Return

        ElseIf e.ClickedItem.Name = "cmdColorSelect" Then
            ' modify status
            m_nStatus = ST.SELCOLOR
            Return

        ElseIf e.ClickedItem.Name = "cmdSelectPart" Then
            ' modify status
            m_nStatus = ST.SELPART
            Return

        ElseIf e.ClickedItem.Name = "cmdSelectLayer" Then
            ' modify status
            m_nStatus = ST.SELLAYER
            Return

        ElseIf e.ClickedItem.Name = "cmdSelectPath" Then
            ' modify status
            m_nStatus = ST.SELPATH
            Return

        ElseIf e.ClickedItem.Name = "cmdSelectPathAuto" Then
            ' modify status
            m_nStatus = ST.SELPATHAUTO
            Return

        ElseIf e.ClickedItem.Name = "cmdSelectEntity" Then
            ' modify status
            m_nStatus = ST.SEL
            Return

        ElseIf e.ClickedItem.Name = "cmdRestartDrag" Then
            ' reset geo line
            OblanorResetGeoLine(True)
            ' reset geo tria
            OblanorResetGeoTria(True)

            ' reactivate dragging
            m_bDragOn = True
            Return

        ElseIf e.ClickedItem.Name = "cmdSketchPoint" Then
            ' modify status
            m_nSnapType = SP.PT_SKETCH
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdGridPoint" Then
            ' modify status
            m_nSnapType = SP.PT_GRID
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdEndPoint" Then
            ' modify status
            m_nSnapType = SP.PT_END
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdMidPoint" Then
            ' modify status
            m_nSnapType = SP.PT_MID
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdCenterPoint" Then
            ' modify status
            m_nSnapType = SP.CENTER
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdCentroid" Then
            ' modify status
            m_nSnapType = SP.CENTROID
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdNearPoint" Then
            ' modify status
            m_nSnapType = SP.PT_NEAR
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdIntersectionPoint" Then
            ' modify status
            m_nSnapType = SP.PT_INTERS
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdTangentPoint" Then
            ' modify status
            m_nSnapType = SP.PT_TANGENT
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdPerpendicularPoint" Then
            ' modify status
            m_nSnapType = SP.PT_PERPENDICULAR
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdMinDistPoint" Then
            ' modify status
            m_nSnapType = SP.PT_MINDIST
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
            Return

        ElseIf e.ClickedItem.Name = "cmdExcludeSurfFromSel" Then
            ' modify status
            m_bSurfForSel = Not m_bSurfForSel
            ' raise on change filter objects
            RaiseEvent OnMouseSetObjFilterForSelect(Me, m_bZeroDimForSel, m_bCurveForSel, m_bSurfForSel, m_bVolumeForSel, m_bExtraForSel)
            Return

        ElseIf e.ClickedItem.Name = "cmdExcludeSurfFromSnap" Then
            ' modify status
            m_bSurfForSnap = Not m_bSurfForSnap
            ' No event is raised here. The snap filter is passed to the library at every snap
            ' click, so the new value applies from the next click.
            Return

        ElseIf e.ClickedItem.Name = "cmdStopDrag" Then
            ' modify status
            m_bDragOn = False
            Return

        End If

    End Sub

#End Region

#Region "Handling Snap Points Types"

    ''' <summary>
    ''' Outside SELPOINT and SELPOINTZ this reports PT_NONE, while m_nSnapType keeps its value for
    ''' the next pick.
    ''' </summary>
    Public Function GetSnapPointType() As SP
        If Not m_nStatus = ST.SELPOINT And _
            Not m_nStatus = ST.SELPOINTZ Then
            Return SP.PT_NONE
        End If
        Return m_nSnapType
    End Function
    Public Function SetSnapPointType(ByVal SnapPointType As SP) As Boolean
        If IsNothing(SnapPointType) Then
            Return False

        ElseIf Not SnapPointType = m_nSnapType Then
            ' Any value outside PT_NONE..PT_MINDIST is stored as PT_NONE, which depends on the
            ' order of SP. Setting the current value again raises no event.
            m_nSnapType = If((SnapPointType >= SP.PT_NONE And SnapPointType <= SP.PT_MINDIST), SnapPointType, SP.PT_NONE)
            RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)

        End If
        Return True
    End Function

    Private Sub Scene_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' key down
        If Not m_bEnabled Then Exit Sub
        ' Shortcut keys work only while measuring or picking points with drag on. KeyData includes
        ' modifiers, so Shift+S or Ctrl+S match nothing. T, P and D do nothing unless their snap
        ' type was enabled.
        If ((m_nStatus = ST.GETDIST) Or (m_nStatus = ST.GETDIST2) Or (m_nStatus = ST.SELPOINT)) And m_bDragOn Then
            If e.KeyData = Keys.S Then
                m_nSnapType = SP.PT_SKETCH
                RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                Exit Sub

            ElseIf e.KeyData = Keys.G Then
                m_nSnapType = SP.PT_GRID
                RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                Exit Sub

            ElseIf e.KeyData = Keys.E Then
                m_nSnapType = SP.PT_END
                RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                Exit Sub

            ElseIf e.KeyData = Keys.M Then
                m_nSnapType = SP.PT_MID
                RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                Exit Sub

            ElseIf e.KeyData = Keys.C Then
                m_nSnapType = SP.CENTER
                RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                Exit Sub

            ElseIf e.KeyData = Keys.B Then
                m_nSnapType = SP.CENTROID
                RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                Exit Sub

            ElseIf e.KeyData = Keys.N Then
                m_nSnapType = SP.PT_NEAR
                RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                Exit Sub

            ElseIf e.KeyData = Keys.I Then
                m_nSnapType = SP.PT_INTERS
                RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                Exit Sub

            ElseIf e.KeyData = Keys.T Then
                If m_bTangentPointOn Then
                    m_nSnapType = SP.PT_TANGENT
                    RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                    Exit Sub
                End If

            ElseIf e.KeyData = Keys.P Then
                If m_bPerpendicularPointOn Then
                    m_nSnapType = SP.PT_PERPENDICULAR
                    RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                    Exit Sub
                End If

            ElseIf e.KeyData = Keys.D Then
                If m_bMinDistPointOn Then
                    m_nSnapType = SP.PT_MINDIST
                    RaiseEvent OnChangedSnapPointType(Me, m_nSnapType, True)
                    Exit Sub
                End If

            End If

        End If

    End Sub

#End Region

#Region "Interactive Operations"

    ''' <summary>
    ''' PAN, ROT, ZOOMWIN and WINSEL are left out. SaveCurrStatus stores only modes listed here, so
    ''' a middle-button drag inside a pan or rotation cannot overwrite the mode to return to. While
    ''' one of these four runs, OnMouseWheel and the middle button do nothing.
    ''' </summary>
    Private Function IsRestorableCurrStatus() As Boolean
        Select Case m_nStatus
            Case ST.NULL, ST.SEL, ST.SELPART, ST.SELLAYER, ST.SELPATH, ST.SELPATHAUTO, _
                ST.ANALYZE, ST.GETDIST, ST.GETDIST2, ST.SELPOINT, ST.SELPOINTZ, ST.SELCOLOR
                Return True
            Case Else
                Return False
        End Select
    End Function
    ''' <summary>
    ''' When the current mode is transient, the mode saved earlier is kept, so it survives a chain
    ''' of pan and zoom.
    ''' </summary>
    Private Sub SaveCurrStatus()
        If (IsRestorableCurrStatus()) Then
            m_nOldStatus = m_nStatus
        End If
    End Sub
    ''' <summary>
    ''' Puts back the mode saved by SaveCurrStatus, with its cursor. It returns False when the saved
    ''' mode is none of those listed, and OnMouseUp then falls back to SEL.
    ''' </summary>
    Private Function RestoreStatus() As Boolean
        ' reset se NULL
        If m_nOldStatus = ST.NULL Then
            m_nStatus = m_nOldStatus
            Cursor = System.Windows.Forms.Cursors.Default
            Return True

            ' default if selection status
        ElseIf m_nOldStatus = ST.SEL Or m_nOldStatus = ST.SELPART Or _
            m_nOldStatus = ST.SELLAYER Or m_nOldStatus = ST.SELPATH Or _
            m_nOldStatus = ST.SELPATHAUTO Or m_nOldStatus = ST.SELCOLOR Then
            m_nStatus = m_nOldStatus
            Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Select.cur")
            Return True
        ElseIf m_nOldStatus = ST.ANALYZE Then
            m_nStatus = m_nOldStatus
            Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "Analyze.cur")
            Return True
        ElseIf m_nOldStatus = ST.GETDIST Or m_nOldStatus = ST.GETDIST2 Then
            m_nStatus = m_nOldStatus
            Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "GetDist.cur")
            Return True
        ElseIf m_nOldStatus = ST.SELPOINT Or m_nOldStatus = ST.SELPOINTZ Then
            m_nStatus = m_nOldStatus
            Cursor = New System.Windows.Forms.Cursor(Me.GetType(), "SelPoint.cur")
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' This also clears the saved mode, so a later pan returns to NULL with the default cursor.
    ''' </summary>
    Public Sub SetStatusNull()
        m_nStatus = ST.NULL
        ' save status old
        m_nOldStatus = ST.NULL
    End Sub

    Public Function IsStatusNull() As Boolean
        Return (m_nStatus = ST.NULL)
    End Function

    ''' <summary>
    ''' Setting these modes from code changes only the status; the cursor changes on the next mouse
    ''' move.
    ''' </summary>
    Public Sub SetStatusPan()
        SaveCurrStatus()
        m_nStatus = ST.PAN
    End Sub

    Public Sub SetStatusRot()
        SaveCurrStatus()
        m_nStatus = ST.ROT
    End Sub

    Public Sub SetStatusZoomWin()
        SaveCurrStatus()
        m_nStatus = ST.ZOOMWIN
    End Sub

    ''' <summary>
    ''' Leaving distance mode for analyze clears the distance line and raises OnCloseGetDist,
    ''' because ending analyze never returns to distance mode. A call while already in ANALYZE does
    ''' nothing, so ANALYZE is never saved as its own return mode.
    ''' </summary>
    Public Sub SetStatusAnalyze()
        If m_nStatus <> ST.ANALYZE Then
            SaveCurrStatus()
            ' set state analyze
            m_nStatus = ST.ANALYZE
            ' reset geo line
            If (m_nOldStatus = ST.GETDIST Or m_nOldStatus = ST.GETDIST2) Then
                OblanorResetGeoLine(True)
                ' raise on closes get distance
                RaiseEvent OnCloseGetDist(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A call during GETDIST or GETDIST2 does nothing, so a first point already picked is kept.
    ''' Coming from ANALYZE raises OnCloseAnalyze.
    ''' </summary>
    Public Sub SetStatusGetDistance()
        If m_nStatus <> ST.GETDIST And m_nStatus <> ST.GETDIST2 Then
            SaveCurrStatus()
            ' set state get distance
            m_nStatus = ST.GETDIST
            ' if analyze 
            If (m_nOldStatus = ST.ANALYZE) Then
                ' raise on closes analyze
                RaiseEvent OnCloseAnalyze(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the analyze and distance setters, this has no guard. A second call while in SELPOINT
    ''' saves SELPOINT as the mode to return to. bAlsoDir replaces the previous direction request on
    ''' every call.
    ''' </summary>
    Public Sub SetStatusSelPoint(Optional ByVal bAlsoDir As Boolean = False)
        SaveCurrStatus()
        ' set state select point
        m_nStatus = ST.SELPOINT

        ' if will be tell also direction 
        m_bAlsoSelDir = bAlsoDir
    End Sub

    ''' <summary>
    ''' Analyze and distance are closed first so their close events fire. The drag group is then
    ''' erased before the unselectable list is cleared. The status ends as SEL whatever the closers
    ''' set. The library selection filter is reset to all types, while the m_b...ForSel flags keep
    ''' their values.
    ''' </summary>
    Public Sub ResetStatus(Optional ByVal bRedraw As Boolean = True)
        ' reset status if analyzing
        ResetStatusAnalyze()
        ' reset status if get distance
        ResetStatusGetDistance()

        EraseDragGroup()

        ' reset geo line and geo tria
        OblanorResetGeoLine(False)
        OblanorResetGeoTria(False)
        ' reset winrect
        OblanorResetWinRect(False)
        ' set filter objects for selection
        OblanorSetObjFilterForSelWin(True, True, True, True, True)
        ' default for unselectable objects
        OblanorUnselectableClearAll()

        ' by default
        m_bAlsoDragIntersForSnap = False

        m_nStatus = ST.SEL
        ' save old status
        m_nOldStatus = ST.SEL

        ' status of dragging allowed
        m_bDragOn = True

        If bRedraw Then
            ' redraw
            OblanorDraw()
        End If
    End Sub

    Public Sub ResetStatusAnalyze()
        If m_nStatus = ST.ANALYZE Then
            ' Analyze and distance never restore into each other or into themselves. If the saved
            ' mode is ANALYZE, GETDIST or GETDIST2, the scene falls back to SEL. The saved mode is
            ' then set to SEL, so a later restore cannot bring analyze back.
            m_nStatus = If((m_nOldStatus <> ST.ANALYZE) And (m_nOldStatus <> ST.GETDIST) And (m_nOldStatus <> ST.GETDIST2), m_nOldStatus, ST.SEL)
            ' save old status
            m_nOldStatus = ST.SEL

            ' raise on closes analyze
            RaiseEvent OnCloseAnalyze(Me)
        End If
    End Sub

    Public Sub ResetStatusGetDistance()
        If (m_nStatus = ST.GETDIST Or m_nStatus = ST.GETDIST2) Then
            ' This uses the same fallback as ResetStatusAnalyze. The rubber-band distance line is
            ' also cleared before OnCloseGetDist is raised.
            m_nStatus = If((m_nOldStatus <> ST.ANALYZE) And (m_nOldStatus <> ST.GETDIST) And (m_nOldStatus <> ST.GETDIST2), m_nOldStatus, ST.SEL)
            ' save old status
            m_nOldStatus = ST.SEL
            ' reset geo line
            OblanorResetGeoLine(True)
            ' raise on closes get distance
            RaiseEvent OnCloseGetDist(Me)
        End If
    End Sub

    ''' <summary>set drag points for select also intersection snap </summary>
    Public Sub SetDragIntersForSelPoint(ByVal bVal As Boolean)
        m_bAlsoDragIntersForSnap = bVal
    End Sub

    ''' <summary>Sets the object filter for selection </summary>
    Public Sub SetObjFilterForSel(ByVal bZeroDim As Boolean, ByVal bCurve As Boolean, ByVal bSurf As Boolean, _
                                  ByVal bVolume As Boolean, ByVal bExtra As Boolean)
        m_bZeroDimForSel = bZeroDim
        m_bCurveForSel = bCurve
        m_bSurfForSel = bSurf
        m_bVolumeForSel = bVolume
        m_bExtraForSel = bExtra
        ' The selection filter is sent to the library at once. The snap filter below is only
        ' stored, and it is sent at each snap click.
        OblanorSetObjFilterForSelect(m_bZeroDimForSel, m_bCurveForSel, m_bSurfForSel, m_bVolumeForSel, m_bExtraForSel)
    End Sub
    ''' <summary>Retrieves the object filter for selection </summary>
    Public Sub GetObjFilterForSel(ByRef bZeroDim As Boolean, ByRef bCurve As Boolean, ByRef bSurf As Boolean, _
                                  ByRef bVolume As Boolean, ByRef bExtra As Boolean)
        bZeroDim = m_bZeroDimForSel
        bCurve = m_bCurveForSel
        bSurf = m_bSurfForSel
        bVolume = m_bVolumeForSel
        bExtra = m_bExtraForSel
    End Sub
    ''' <summary>Sets the object filter for snap </summary>
    Public Sub SetObjFilterForSnap(ByVal bZeroDim As Boolean, ByVal bCurve As Boolean, ByVal bSurf As Boolean, _
                                   ByVal bVolume As Boolean, ByVal bExtra As Boolean)
        m_bZeroDimForSnap = bZeroDim
        m_bCurveForSnap = bCurve
        m_bSurfForSnap = bSurf
        m_bVolumeForSnap = bVolume
        m_bExtraForSnap = bExtra
    End Sub
    ''' <summary>Retrieves the object filter for snap </summary>
    Public Sub GetObjFilterForSnap(ByRef bZeroDim As Boolean, ByRef bCurve As Boolean, ByRef bSurf As Boolean, _
                                   ByRef bVolume As Boolean, ByRef bExtra As Boolean)
        bZeroDim = m_bZeroDimForSnap
        bCurve = m_bCurveForSnap
        bSurf = m_bSurfForSnap
        bVolume = m_bVolumeForSnap
        bExtra = m_bExtraForSnap
    End Sub

    ''' <summary> Set show of exclude surfaces in menu selection scene </summary>
    Public Sub SetShowExcludeSurfInSelMenu(ByVal bVal As Boolean)
        m_bExcludeSurfInSelMenu = bVal
    End Sub
    ''' <summary> Get show of exclude surfaces in menu selection scene </summary>
    Public Sub GetShowExcludeSurfInSelMenu(ByRef bVal As Boolean)
        bVal = m_bExcludeSurfInSelMenu
    End Sub

    ''' <summary> Active and enable dragging objects </summary>
    Public Sub EnableDrag()
        m_bDragOn = True
    End Sub

    ''' <summary> Disable dragging objects </summary>
    Public Sub DisableDrag()
        m_bDragOn = False
    End Sub

    ''' <summary> Get status of dragging objects </summary>
    Public Function GetDragStatus() As Boolean
        Return m_bDragOn
    End Function

    ''' <summary> Create group for dragging </summary>
    Public Function CreateDragGroup() As Boolean

        ' disable counter modified
        OblanorDisableModified()

        ' create group for dragging
        m_nDragGroup = OblanorCreateGroup(0)
        ' check that a valid dragging group id is set
        Dim bOk As Boolean = (m_nDragGroup <> GDB_ID.NULL)

        ' if a valid dragging group id is set, executes close settings
        If bOk Then

            ' set level
            OblanorSetLevel(m_nDragGroup, GDB_LV.TEMP)
            ' set mark
            OblanorSetMark(m_nDragGroup)

            ' the dragging group is not selectable
            OblanorUnselectableAdd(m_nDragGroup)
        End If

        ' enable counter modified
        OblanorEnableModified()

        ' The result is False when the library gives no group id. The modified counter is
        ' re-enabled in both cases, so the disable and enable calls stay paired. A second call
        ' replaces m_nDragGroup without erasing the earlier group.
        Return bOk
    End Function

    ''' <summary> Reset the dragging group </summary>
    Public Function EraseDragGroup() As Boolean

        ' disable counter modified
        OblanorDisableModified()

        ' erase group 
        OblanorErase(m_nDragGroup)
        ' remove group from unselectable object
        OblanorUnselectableRemove(m_nDragGroup)

        ' clears id of drag group
        m_nDragGroup = GDB_ID.NULL

        ' enable counter modified
        OblanorEnableModified()

        ' This also runs when no group exists, because ResetStatus calls it every time. The result
        ' is always True.
        Return True
    End Function

    ''' <summary> Add objects to the dragging group </summary>
    Public Function AddToDragGroup(ByVal nId As Integer) As Integer

        ' disable counter modified
        OblanorDisableModified()

        ' add objects to drag group
        Dim nIdT As Integer = OblanorCopyGlob(nId, m_nDragGroup, GDB_POS.LAST_SON)

        ' if copy OK
        Dim color As Color3d
        ' The copy is the last child of the drag group, so a drag group must exist first. On
        ' failure, GDB_ID.NULL is returned and nothing else is set.
        If nIdT <> GDB_ID.NULL Then
            ' set color as his own
            OblanorGetCalcColor(nId, color)
            ' The copy takes the computed color of the original. The original id is saved as text
            ' under the info key "Id", for example "42".
            OblanorSetColor(nIdT, color, True)
            ' save id 
            OblanorSetInfo(nIdT, "Id", nId.ToString(), False)
        End If


        ' enable counter modified
        OblanorEnableModified()

        Return nIdT

    End Function

    ''' <summary> Get the current dragging group </summary>
    Public Function GetDragGroup() As Integer
        Return m_nDragGroup
    End Function

#End Region

#Region "Quick view modification"

    ''' <summary> Zoom an all view </summary>
    Public Sub ZoomAll()
        ' View commands do nothing while the scene is disabled. They act on whatever library
        ' context is current and do not switch to this scene's context.
        If m_bEnabled Then _
            OblanorZoom(ZM.ALL, True)
    End Sub

    ''' <summary> Zoom in view </summary>
    Public Sub ZoomIn()
        If m_bEnabled Then _
            OblanorZoom(ZM.IN_, True)
    End Sub

    ''' <summary> Zoom out view </summary>
    Public Sub ZoomOut()
        If m_bEnabled Then _
            OblanorZoom(ZM.OUT, True)
    End Sub
    ''' <summary> Zoom for a selected object </summary>
    Public Sub ZoomSel()
        If m_bEnabled Then _
            OblanorZoomObject(GDB_ID.SEL, True)
    End Sub

    ''' <summary> Wireframe mode </summary>
    Public Sub WireFrame()
        If m_bEnabled Then _
            OblanorSetShowMode(SM.WIREFRAME, True)
    End Sub

    ''' <summary> Hidden line mode </summary>
    Public Sub HiddenLine()
        If m_bEnabled Then _
            OblanorSetShowMode(SM.HIDDENLINE, True)
    End Sub

    ''' <summary> Shading mode </summary>
    Public Sub Shading()
        If m_bEnabled Then _
            OblanorSetShowMode(SM.SHADING, True)
    End Sub

    ''' <summary> Set view top </summary>
    Public Sub TopView()
        If m_bEnabled Then _
            OblanorSetView(VT.TOP, True)
    End Sub

    ''' <summary> Set view front </summary>
    Public Sub FrontView()
        If m_bEnabled Then _
        OblanorSetView(VT.FRONT, True)
    End Sub

    ''' <summary> Set view back </summary>
    Public Sub BackView()
        If m_bEnabled Then _
        OblanorSetView(VT.BACK, True)
    End Sub

    ''' <summary> Set view left </summary>
    Public Sub LeftView()
        If m_bEnabled Then _
        OblanorSetView(VT.LEFT, True)
    End Sub

    ''' <summary> Set view right </summary>
    Public Sub RightView()
        If m_bEnabled Then _
        OblanorSetView(VT.RIGHT, True)
    End Sub

    ''' <summary> Set view bottom </summary>
    Public Sub BottomView()
        If m_bEnabled Then _
        OblanorSetView(VT.BOTTOM, True)
    End Sub

    ''' <summary> Set view axonometry SW </summary>
    Public Sub IsoViewSW()
        If m_bEnabled Then _
        OblanorSetView(VT.ISO_SW, True)
    End Sub

    ''' <summary> Set view axonometry SE </summary>
    Public Sub IsoViewSE()
        If m_bEnabled Then _
        OblanorSetView(VT.ISO_SE, True)
    End Sub

    ''' <summary> Set view axonometry NE </summary>
    Public Sub IsoViewNE()
        If m_bEnabled Then _
        OblanorSetView(VT.ISO_NE, True)
    End Sub

    ''' <summary> Set view axonometry NW </summary>
    Public Sub IsoViewNW()
        If m_bEnabled Then _
        OblanorSetView(VT.ISO_NW, True)
    End Sub

    ''' <summary> Set view CPLANE </summary>
    Public Sub CPlaneView()
        If m_bEnabled Then _
        OblanorSetView(VT.CPLANE, True)
    End Sub

#End Region

End Class
