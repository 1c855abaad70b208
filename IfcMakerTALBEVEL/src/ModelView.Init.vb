' Sets up the OpenGL model viewer form: camera, projection, navigation and lighting defaults,
' construction, and a full view reset. A parts set must be present, from the constructor or
' GetPltParts, before ViewInit runs. ViewInit clears the selection, recreates four textures,
' rebuilds vertex data and view order, places the camera and lights, refills the layer lists, and
' then redraws the main view and the view cube. GlControl1_Load sets the fixed GL state that
' drawing depends on.
Imports OpenTK
Imports OpenTK.Graphics
Imports OpenTK.Graphics.OpenGL

Partial Public Class ModelView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The value -1 means nothing is selected, and ViewInit resets all three selection indexes to
    ''' -1.
    ''' </summary>
    Private SelPartsIdx As Integer = -1      '選択されたパーツのindex
    Private SelPntIdx As Integer = -1        '選択されたパーツの点(pXX)のindex （Layerクリック時）
    Private SelPntIdxParts As Integer = -1   '選択されたパーツの点(pXX)のindex （partsクリック時）

    Private Fovy As Double = 30.0
    Private rotateSpeed As Double = 1.0
    Private autoRotateSpeed As Double = 2.0
    Private phiDelta As Double = 0.0
    Private thetaDelta As Double = 0.0
    Private drawScale As Double = 1.0
    Private cameraType As Integer = 1           '1:orthographic , 0:perspective
    Private cameraNavi As Integer = 2           '2:orbit , 1:track(R) , 0:track(B)
    Private RotationCenterSw As Integer = 0     '0:'rotationCenter = -cameraLook（モデル中心）, 2:rotationCenter=pntA（Select Point) , 1: rotationCenter=原点(0,0,0)
    Private polygonFill As Integer = 1          '1:PolygonFillMode=GL.POLYGON_SMOOTH
    Private polygonLine As Integer = 0          '1:PolygonFillMode=GL.POLYGON_LINE... see OpenTK_OnPaint()

    'cameraType=1のためボックスサイズを定義
    Private OrthoLeft As Double = -1.0
    ''' <summary>
    ''' These are the default bounds of the orthographic view box.
    ''' </summary>
    Private OrthoRight As Double = 1.0
    Private OrthoTop As Double = 1.0
    Private OrthoBottom As Double = -1.0
    Private OrthoNear As Double = 0.1
    Private OrthoFar As Double = 2000.0
    Private OrthoZoom As Double = 1.0

    'orbitcontrols(webGL/three.js)対応
    Private minPolarAngle As Double = -Math.PI
    ''' <summary>
    ''' The allowed polar angle spans the full range from -π to π.
    ''' </summary>
    Private maxPolarAngle As Double = Math.PI
    Private minDistance As Double = 0.0
    Private maxDistance As Double = 1000000.0
    Private minZoom As Double = 0.0
    Private maxZoom As Double = 10000.0
    Private EPS As Double = 0.000001

    'TreeView 更新制御
    Private CheckListBoxSw As Boolean = False
    Private ChkListChangeSw As Boolean = False

    '-----------------------------------
    Private MouseState As Integer = AsPltParts.MsState.None

    'lighting
    Public AmbientColor() As Single = {0.3, 0.3, 0.3, 0.0}
    Public DiffuseColor() As Single = {0.7, 0.7, 0.7, 0.0}
    Public SpecularColor() As Single = {0.5, 0.5, 0.5, 0.0}

    Public Ambient1Color() As Single = {0.2, 0.2, 0.2, 0.0}
    Public Diffuse1Color() As Single = {0.4, 0.4, 0.4, 0.0}
    Public Specular1Color() As Single = {0.3, 0.3, 0.3, 0.0}

    Public Light0Sw As Integer = 1
    Public Light1Sw As Integer = 0
    Public Light0HelperSw As Integer = 0
    Public Light1HelperSw As Integer = 0
    ''' <summary>
    ''' A bound of 3 gives four elements, which matches the four-component vectors that GL light
    ''' parameters take.
    ''' </summary>
    Public light0Pos(3) As Single
    Public light1Pos(3) As Single
    Public light0SpotDirection(3) As Single
    Public light0SpotCutoff As Single = 180   '0.0 <= Cutoff <= 90.0, non spot = 180 (GL.SPOT_CUTOFF >180 then DirectionalLight)

    'ViewCube 選択Part
    Private ViewCube_SelectedPartId As Integer = 0

    '描画に使うtexture
    Private Textures As New List(Of Integer)

    Private StringFntSz As Double = 15.0
    ''' <summary>
    ''' A bound of 2 gives three buffer IDs.
    ''' </summary>
    Private Vbo_PolygonID(2) As UInteger

    Public Sub New()
        InitializeComponent()
        ' Creates an empty parts set so the form has one before GetPltParts replaces it.
        PltParts = New AsPltParts()
        Label1.Parent = GlControl1
        ' Alpha 0 makes the label background transparent over the GL control, which is now its
        ' parent.
        Label1.BackColor = Color.FromArgb(00, 0, 0, 0)
        ' The interval is in milliseconds, so the timer ticks four times a second.
        Timer1.Interval = 250
    End Sub

    '-----------------------------------
    Public Sub GetPltParts(_PltParts As AsPltParts)
        ' Replaces the parts set only; ViewInit is what rebuilds the view from it.
        PltParts = _PltParts
    End Sub

    Public Sub ViewInit()
        ' Uses Z as the up axis.
        cameraUpVec = New Vector3d(0.0, 0.0, 1.0)

        Cal_Volume()

        MouseState = AsPltParts.MsState.None
        SelPartsIdx = -1
        SelPntIdx = -1
        SelPntIdxParts = -1

        ' Deletes the old texture names before generating new ones, so repeated ViewInit calls do
        ' not leave earlier textures allocated.
        GL.DeleteTexture(VolTextureID)
        GL.DeleteTexture(PntTextureID)
        GL.DeleteTexture(LenTextureID)
        GL.DeleteTexture(LenP1TextureID)
        VolTextureID = GL.GenTexture()
        PntTextureID = GL.GenTexture()
        LenTextureID = GL.GenTexture()
        LenP1TextureID = GL.GenTexture()

        SetVboData()
        SetViewOrder()
        DataCheck()
        cameraPos_init()
        SetProjectionTransform(0)
        OpenTK_updateLightPosition()

        OpenTK_UpdateCameraPosition()
        LayerCheckedListBox_Set()
        LayerTreeView_Set()

        Label1.Visible = False
        GlControl1.Refresh()


        ' The view cube has its own camera and projection, separate from the main view.
        ViewCube_cameraPos_init()
        ViewCube_SetProjectionTransform(0)
        GlControl2.Refresh()

    End Sub

    Private Sub GlControl1_Load(sender As Object, e As EventArgs) Handles GlControl1.Load
        ' Makes this control's context current, so the GL calls below configure GlControl1 and not
        ' GlControl2.
        GlControl1.MakeCurrent()

        GL.Enable(EnableCap.DepthTest)
        GL.Enable(EnableCap.CullFace)
        GL.CullFace(CullFaceMode.Back)

        Dim pMax As Integer
        GL.GetInteger(GetPName.DepthBits, pMax)
        GL.Enable(EnableCap.Lighting)
        GL.Enable(EnableCap.Light0)
        ' Once ColorMaterial is enabled, the current vertex color drives the ambient and diffuse
        ' material of front faces.
        GL.ColorMaterial(MaterialFace.Front, ColorMaterialParameter.AmbientAndDiffuse)

        GL.Enable(EnableCap.ColorMaterial)
        GL.Enable(EnableCap.Blend)
        ' Blends by source alpha, so for example alpha 0.3 gives 30% new color and 70% existing
        ' color.
        GL.BlendFunc(BlendingFactorSrc.SrcAlpha, BlendingFactorDest.OneMinusSrcAlpha)

    End Sub


End Class
