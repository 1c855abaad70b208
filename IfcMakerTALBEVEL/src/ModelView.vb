Imports OpenTK
Imports OpenTK.Graphics
Imports OpenTK.Graphics.OpenGL
Imports OpenTK.Input
Imports System.Windows.Threading
Imports System.IO.IsolatedStorage

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ModelView
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents means any method with a Handles clause on one of these fields is hooked to
    ''' the control the designer assigns, and is moved to a new control if the field is reassigned.
    ''' </summary>
    Friend WithEvents mnuViewBottom As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mnuViewReset As ToolStripMenuItem
    Friend WithEvents mnuPick As ToolStripMenuItem
    Friend WithEvents mnuPickParts As ToolStripMenuItem
    Friend WithEvents mnuPickPartsLy As ToolStripMenuItem
    Friend WithEvents mnuPickPartsPnt As ToolStripMenuItem
    Friend WithEvents mnuPickLength As ToolStripMenuItem
    Friend WithEvents mnuLight As ToolStripMenuItem
    Friend WithEvents mnuLightEdit As ToolStripMenuItem
    Friend WithEvents mnuViewCameraOrthographic As ToolStripMenuItem
    Friend WithEvents mnuViewCameraPerspective As ToolStripMenuItem
    Friend WithEvents mnuViewNaviRotCenterDisplay As ToolStripMenuItem
    Friend WithEvents mnuViewNaviRotCenterObject As ToolStripMenuItem
    Friend WithEvents mnuViewNaviRotCenterSelectPoint As ToolStripMenuItem
    Friend WithEvents mnuViewNaviOrbit As ToolStripMenuItem
    Friend WithEvents mnuViewNaviTrack As ToolStripMenuItem
    Friend WithEvents mnuViewNaviTrackB As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents Label1 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents As_TreeView1 As As_CustomControl.As_TreeView
    Friend WithEvents Timer1 As Timer

    'ViewCubeID

    '部品リスト
    Private PltParts As AsPltParts
    ''' <summary>
    ''' Both list fields have no initializer, so each is Nothing until something assigns it.
    ''' </summary>
    Private PltVol As List(Of PartsVolume)
    Private ViewOrderList As List(Of ViewOrder)

    'テクスチャーID

    'ViewCube用カメラ情報
    Private ViewCubeCameraPos As Vector3d
    Private ViewCubeTargetPos As Vector3d
    Private ViewCubeCameraUpVec As Vector3d


    'テクスチャーID
    Private PntTextureID As Integer
    ''' <summary>
    ''' The four texture IDs are Integer fields that start at 0; OpenGL never generates 0 as a
    ''' texture name.
    ''' </summary>
    Private VolTextureID As Integer
    Private LenTextureID As Integer
    Private LenP1TextureID As Integer

    'TreeViewクリック中フラグ
    Private TreeViewClick As Boolean

    ''' <summary>
    ''' Vector3d is a structure in OpenTK, so this field, SelectP1 and the camera vectors below hold
    ''' the zero vector, not Nothing, before their first assignment.
    ''' </summary>
    Private SelPartsCrossPnt As Vector3d

    Private SelectP1 As Vector3d

    ''' <summary>
    ''' The six bounds default to 0, so until they are set each min equals its max.
    ''' </summary>
    Private xmin As Double
    Private xmax As Double
    Private ymin As Double
    Private ymax As Double
    Private zmin As Double
    Private zmax As Double

    '====== カメラ設定ここから =====

    'カメラの視界(面積)

    'カメラ座標(ローカル)
    Private cameraPos As Vector3d
    'カメラ座標(ワールド)
    Private targetPos As Vector3d
    Private targetPosZero As Vector3d
    'カメラ座標(上ベクトル)
    Private cameraUpVec As Vector3d

    'ターゲット中心からカメラ位置までの距離
    Private ObjectLength As Double

    'Targetアンカー位置
    Private RotationCenter As Vector3d

    'マウスダウンでのスクリーン座標
    Private rotateStart As Vector2
    'マウスアップでのスクリーン座標
    Private rotateEnd As Vector2
    'マウスダウンアップでのスクリーン座標の差
    Private rotateDelta As Vector2

    ''' <summary>
    ''' Pan and dolly follow the rotate pattern of start, end and delta as single-precision Vector2
    ''' values. pan, like the camera vectors, is a double-precision Vector3d.
    ''' </summary>
    Private panStart As Vector2
    Private panEnd As Vector2
    Private panDelta As Vector2
    Private pan As Vector3d

    Private dollyStart As Vector2
    Private dollyEnd As Vector2
    Private dollyDelta As Vector2

    '右クリックシフト方向
    '右クリックシフト垂直方向

    'ドローループ内で使用する更新済みズーム係数(ズーム位置の把握などで使用する＝>ごく近接位置でのズーム係数の逆転を防ぐ)
    'ズームモード(トラックモード専用)

    'カメラ操作モード

    'オービットモード時の回転の中心点位置(1:ディスプレイ中心 2:オブジェクト中心 3:任意点)


    'ポリゴン塗る

    'オルソ設定

    '回転限界垂直方向

    'ターゲットからカメラの最短・最長距離

    'Orthoのズーム係数

    '====== カメラ設定ここまで =====

    'マトリックス計算誤差判定値


    'グループ解除
    'チェックリストボックスの変更中の自動解除防止

    'マウス操作中判別




    Private FarLength As Double

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base Form cleanup run even when disposing the component container
        ' throws.
        Try
            ' Components are disposed only on an explicit Dispose call; when disposing is False,
            ' only the base cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                ' The IsNot Nothing check covers a form whose designer code never created the
                ' container.
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Vertex Buffer Object [VBO]"
    ''' <summary>
    ''' Arrays declared with empty parentheses stay Nothing until ReDim or an assignment sizes them.
    ''' Vector3d is double precision, and Color4 is OpenTK's single-precision RGBA colour.
    ''' </summary>
    Private Vbo_PolygonVertexArray() As Vector3d            'Create Ver3プールエリア
    Private Vbo_PolygonNormalArray() As Vector3d            '法線
    Private Vbo_PolygonColourArray() As Color4              'Create Color4プールエリア
    ''' <summary>
    ''' The count is its own Integer field, so it need not equal the length of the arrays above.
    ''' </summary>
    Private Vbo_PolygonAllCount As Integer                  'バッファプールデータ数　Vector3d
    Private Vbo_PolygonLayerStIdx() As Integer              'レイヤー開始点
    Private Vbo_PolygonLayerCount() As Integer
    Private Vbo_PolygonLayerItemIdx() As Integer            'Itemリストの中身
    Private Vbo_PolygonColourArrayBackup() As Color4        'Create Color4プールエリアバックアップ
    Private Vbo_PolygonItemIndex() As Integer               'PolygonのItem番号
    Private Vbo_PolygonPntCount As Integer                  'ポリゴン頂点数(カラー選択用)

    ''' <summary>
    ''' A UInteger, the unsigned type OpenGL uses for object names. The outline group keeps only
    ''' vertices and layer start and count arrays, with no normal, colour or item-index arrays.
    ''' </summary>
    Private Vbo_OutLineId As UInteger                       'Create ID
    Private Vbo_OutLineVertexArray() As Vector3d           'Create Ver3プールエリア
    Private Vbo_OutLineAllCount As Integer                 'バッファプールデータ数　Vector3d
    Private Vbo_OutLineLayerStIdx() As Integer
    Private Vbo_OutLineLayerCount() As Integer
#End Region


End Class
