' Draws the model view's OpenGL scene and does the camera math around it. DrawVboArray draws the
' per-layer polygon and outline buffers. For the draw it recolours the picked layer or part in the
' colour buffer, then restores that buffer from a backup copy. OpenTK_DrawStringTexture and
' DrawRotationCenterPoint draw overlays anchored at a 3D point; both use OpenTK_GluProject, which
' maps object coordinates to top-left-origin window pixels from the modelview, projection and
' viewport read back from GL. The pan, dolly, projection and light methods change the fields pan,
' drawScale, the Ortho bounds, light0Pos and light1Pos, or the GL projection matrix, and most of
' them call GlControl1.MakeCurrent first.
Imports OpenTK.Graphics.OpenGL
Imports OpenTK
Imports System.Runtime.InteropServices

Imports Point = System.Windows.Point
Imports Vector3d = OpenTK.Vector3d
Imports DashStyle = System.Drawing.Drawing2D.DashStyle

Partial Public Class ModelView
    Inherits System.Windows.Forms.Form

#Region " ##### Members ################################"
#End Region

#Region "表示"
    ''' <summary>
    ''' Expects the vertex, normal and colour buffers Vbo_PolygonID(0..2) and the outline buffer to
    ''' be filled already, with per-layer start and count arrays indexed like PltParts.Layer; any
    ''' highlight set here lasts only for this call, because the colours are reset at the end.
    ''' </summary>
    Private Sub DrawVboArray()
        If MouseState = AsPltParts.MsState.PickLayer And SelPartsIdx >= 0 Then
            ' LayerNo is 1-based, so 1 is subtracted to index the per-layer arrays; the layer's
            ' vertices are the contiguous range vst..ved, and a count of 0 leaves the loop empty.
            Dim slayeridx As Integer = PltParts.Item(SelPartsIdx).LayerNo - 1
            Dim vst As Integer = Vbo_PolygonLayerStIdx(slayeridx)
            Dim ved As Integer = Vbo_PolygonLayerStIdx(slayeridx) + Vbo_PolygonLayerCount(slayeridx) - 1
            For i As Integer = vst To ved

                Vbo_PolygonColourArray(i).R = 1.0F
                Vbo_PolygonColourArray(i).G = 0.3F
                Vbo_PolygonColourArray(i).B = 0.75F

            Next
            GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_PolygonID(2))
            ' The upload size is Vbo_PolygonAllCount*3*4*4 bytes, i.e. AllCount*3 colours of four
            ' 4-byte floats; for example, AllCount 100 gives 4800 bytes, and the whole array is
            ' sent, not just the changed range.
            GL.BufferSubData(BufferTarget.ArrayBuffer, IntPtr.Zero, Vbo_PolygonAllCount * 3 * 4 * 4, Vbo_PolygonColourArray)


        End If
        ' Volume picking checks each vertex's owner in Vbo_PolygonItemIndex, so the selected part
        ' is painted yellow wherever its vertices sit, across any layers.
        If MouseState = AsPltParts.MsState.PickVolume And SelPartsIdx >= 0 Then
            For i As Integer = 0 To Vbo_PolygonPntCount - 1
                Dim pitemIdx As Integer = Vbo_PolygonItemIndex(i)
                If pitemIdx = SelPartsIdx Then
                    Vbo_PolygonColourArray(i).R = 1.0F
                    Vbo_PolygonColourArray(i).G = 1.0F
                    Vbo_PolygonColourArray(i).B = 0.0F
                End If
            Next
            GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_PolygonID(2))
            GL.BufferSubData(BufferTarget.ArrayBuffer, IntPtr.Zero, Vbo_PolygonAllCount * 3 * 4 * 4, Vbo_PolygonColourArray)
        End If
        'Vertexのアドレス指定
        GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_PolygonID(0))
        ' Stride 0 and offset 0 mean tightly packed values from the start of the currently bound
        ' buffer, so each BindBuffer must come before its pointer call.
        GL.VertexPointer(3, VertexPointerType.Double, 0, 0)
        'Nomalのアドレス指定
        GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_PolygonID(1))
        GL.NormalPointer(NormalPointerType.Double, 0, 0)
        'Colorのアドレス指定
        GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_PolygonID(2))
        GL.ColorPointer(4, ColorPointerType.Float, 0, 0)

        GL.EnableClientState(ArrayCap.VertexArray)             'Draw
        GL.EnableClientState(ArrayCap.NormalArray)
        GL.EnableClientState(ArrayCap.ColorArray)
        ' Layers with cA of at least 1 are drawn in the first pass and layers with cA other than 1
        ' in the second, so translucent layers come after the opaque ones; for example, a layer
        ' with cA 0.5 is drawn only in the second pass, and layers with Dispflag False are skipped
        ' in both.
        If polygonFill = 1 Then 'ポリゴンの描画
            For i = 0 To PltParts.Layer.Count - 1
                If PltParts.Layer(i).Dispflag = True Then
                    If PltParts.Layer(i).cA < 1 Then Continue For
                    GL.DrawArrays(PrimitiveType.Triangles, Vbo_PolygonLayerStIdx(i), Vbo_PolygonLayerCount(i))
                End If
            Next
            For i = 0 To PltParts.Layer.Count - 1
                If PltParts.Layer(i).Dispflag = True Then
                    If PltParts.Layer(i).cA = 1 Then Continue For
                    GL.DrawArrays(PrimitiveType.Triangles, Vbo_PolygonLayerStIdx(i), Vbo_PolygonLayerCount(i))
                End If
            Next

        End If
        ' The normal and colour arrays are switched off before the outline pass, since the outline
        ' buffer supplies only positions.
        GL.DisableClientState(ArrayCap.VertexArray)            'Draw
        GL.DisableClientState(ArrayCap.NormalArray)
        GL.DisableClientState(ArrayCap.ColorArray)

        If polygonLine = 1 Then 'ポリゴンのライン描画
            GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_OutLineId)
            GL.VertexPointer(3, VertexPointerType.Double, 0, 0)
            GL.EnableClientState(ArrayCap.VertexArray)
            ' With lighting off, GL.Color3 sets the line colour directly: dark grey over filled
            ' faces and white when only lines are shown. Lighting is switched back on afterwards
            ' whatever its earlier state was.
            GL.Disable(EnableCap.Lighting)
            GL.LineWidth(2.0F)
            If polygonFill = 1 Then
                GL.Color3(0.1, 0.1, 0.1)
            Else
                GL.Color3(1.0, 1.0, 1.0)
            End If

            For i = 0 To PltParts.Layer.Count - 1
                If PltParts.Layer(i).Dispflag = True Then
                    GL.DrawArrays(PrimitiveType.Lines, Vbo_OutLineLayerStIdx(i), Vbo_OutLineLayerCount(i))
                End If
            Next
            GL.Enable(EnableCap.Lighting)

            GL.DisableClientState(ArrayCap.VertexArray)
            GL.BindBuffer(BufferTarget.ArrayBuffer, 0)
        End If

        ' The RGB values are restored from the backup and re-uploaded on every call, so a
        ' highlight never carries over to the next frame; alpha is never changed above, so it is
        ' not copied back.
        For i As Integer = 0 To Vbo_PolygonPntCount - 1
            Vbo_PolygonColourArray(i).R = Vbo_PolygonColourArrayBackup(i).R
            Vbo_PolygonColourArray(i).G = Vbo_PolygonColourArrayBackup(i).G
            Vbo_PolygonColourArray(i).B = Vbo_PolygonColourArrayBackup(i).B
        Next
        GL.BindBuffer(BufferTarget.ArrayBuffer, Vbo_PolygonID(2))
        GL.BufferSubData(BufferTarget.ArrayBuffer, IntPtr.Zero, Vbo_PolygonAllCount * 3 * 4 * 4, Vbo_PolygonColourArray)

    End Sub
    ''' <summary>
    ''' Renders DrawText into a bitmap with WPF, uploads it into the existing texture TextureID and
    ''' draws it as a screen-aligned quad beside the window projection of PickP0.
    ''' </summary>
    Public Sub OpenTK_DrawStringTexture(ByVal DrawText As String,
                                        ByVal DrawTextSize As Double,
                                        ByRef TextureID As Integer,
                                        ByVal PickP0 As Vector3d,
                                        ByVal nLine As Integer)

        Dim textBrush As New System.Windows.Media.SolidColorBrush _
        (New System.Windows.Media.Color() With {.R = 0, .G = 0, .B = 255, .A = 255}) '文字色
        ' DrawTextSize is a WPF size in device-independent units, which equal pixels at the 96 dpi
        ' used for the bitmap below.
        Dim formattedText As System.Windows.Media.FormattedText = New System.Windows.Media.FormattedText(DrawText, System.Globalization.CultureInfo.GetCultureInfo("en-us"), System.Windows.FlowDirection.LeftToRight, New System.Windows.Media.Typeface("ＭＳ ゴシック"), DrawTextSize, textBrush)

        Dim backwcolor As New System.Windows.Media.SolidColorBrush _
        (New System.Windows.Media.Color() With {.R = 255, .G = 255, .B = 255, .A = 255}) '背景色

        Dim backPen As New System.Windows.Media.Pen(System.Windows.Media.Brushes.DarkBlue, 2.0) '枠色と枠太さ

        Dim v As New System.Windows.Media.DrawingVisual()

        ' The rectangle is 10 units wider and 5 taller than the text, and the text is offset by
        ' (5,2); the bitmap below uses the same padding, so the border fits it exactly.
        Using dc As System.Windows.Media.DrawingContext = v.RenderOpen()
            '背景色と枠描画
            dc.DrawRectangle(backwcolor, backPen, New System.Windows.Rect(0, 0, formattedText.Width + 10, formattedText.Height + 5)) '　+αは文字端直線部分表示させないため
            '文字色とオフセット
            dc.DrawText(formattedText, New System.Windows.Point(5, 2))
        End Using
        ' CInt rounds to the nearest integer; for example, a text width of 52.4 gives a bitmap
        ' width of 62.
        Dim BmpWidth As Integer = CInt(formattedText.Width + 10.0)
        Dim BmpHight As Integer = CInt(formattedText.Height + 5.0)
        Dim dpiX As Integer = 96
        Dim dpiY As Integer = 96
        Dim BackgroundRenderTargetBmp As New System.Windows.Media.Imaging.RenderTargetBitmap( _
            BmpWidth, BmpHight, dpiX, dpiY, System.Windows.Media.PixelFormats.Pbgra32)

        '    キャンバス作成
        BackgroundRenderTargetBmp.Render(v) ' 枠・背景・文字描画

        '   image to PNG file
        '           for inspection
        Dim encoder As New System.Windows.Media.Imaging.PngBitmapEncoder()

        encoder.Frames.Add(
            System.Windows.Media.Imaging.BitmapFrame.Create(
                BackgroundRenderTargetBmp))

        ' A PNG named TextToBitmap.png is written to the current directory on every call,
        ' replacing the last one; any exception is swallowed, so a failed write does not stop the
        ' label from being drawn.
        Try
            Dim fs As System.IO.Stream = System.IO.File.Create(
                "TextToBitmap.png")

            encoder.Save(fs)
            fs.Dispose()
        Catch ex As Exception
        End Try

        Dim width As Integer = BackgroundRenderTargetBmp.PixelWidth
        Dim height As Integer = BackgroundRenderTargetBmp.PixelHeight
        Dim stride As Integer = width * 4
        ' A VB array bound is the last index, so the buffer holds stride*height+1 bytes, and
        ' CopyPixels fills the first stride*height; for example, a 62x21 bitmap gives a stride of
        ' 248 and 5208 bytes filled.
        Dim buffer(stride * height) As Byte
        buffer(stride * height) = 0

        'Copy pixels from the BitmapSource to the array
        Dim sourceArea As New System.Windows.Int32Rect(0, 0, width, height)
        BackgroundRenderTargetBmp.CopyPixels(sourceArea, buffer, stride, 0)
        '-------------------------------------------------------------------
        '       Upload the data as an OpenGL texture..
        GlControl1.MakeCurrent()

        GL.Enable(EnableCap.Texture2D)
        GL.BindTexture(TextureTarget.Texture2D, TextureID)

        ' The bytes are read as BGRA to match Pbgra32 order. The internal format Rgb drops alpha,
        ' so the texture is opaque. Buffer row 0, the bitmap's top row, becomes texture coordinate
        ' t=0.
        GL.TexImage2D(TextureTarget.Texture2D,
                                                 0,
                                                 PixelInternalFormat.Rgb,
                                                 width,
                                                 height,
                                                 0,
                                                 PixelFormat.Bgra,
                                                 PixelType.UnsignedByte,
                                                 buffer)
        GL.GenerateMipmap(GenerateMipmapTarget.Texture2D)

        '   キャンバス転写，描画
        '       座標値変換，pick地点ＰＯx,yからスクリーン座標値gx, gy変換
        Dim modelMatrix() As Double = New Double(15) {}
        Dim projMatrix() As Double = New Double(15) {}
        Dim viewport() As Integer = New Integer(3) {}

        Dim gx As Double
        Dim gy As Double
        Dim gz As Double

        Const xOffset As Double = 4       '   ３D－＞２D表わされた点からカーソルを画面上
        Const yOffset As Double = 4       '   右下へずらせる何素か

        GL.GetInteger(GetPName.Viewport, viewport)

        GL.GetDouble(GetPName.ModelviewMatrix, modelMatrix)
        GL.GetDouble(GetPName.ProjectionMatrix, projMatrix)

        Dim g_winp() As Double = New Double(2) {}
        ' The return value is not checked: if the clip w is near zero, g_winp keeps its zeros and
        ' the label is placed from the window corner. Otherwise gx and gy are pixels with y
        ' counted down from the top.
        OpenTK_GluProject(PickP0.X, PickP0.Y, PickP0.Z, modelMatrix, projMatrix, viewport, g_winp)
        gx = g_winp(0)
        gy = g_winp(1)
        gz = g_winp(2)

        GL.MatrixMode(MatrixMode.Projection)
        GL.PushMatrix()
        GL.LoadIdentity()
        ' Bottom=Height and top=0 make y grow downward in pixels, the same orientation as gy, so
        ' the quad lands at the projected point; both matrices are pushed here and popped at the
        ' end to restore the 3D camera.
        GL.Ortho(0, GlControl1.Width, GlControl1.Height, 0, -1, 1)
        GL.MatrixMode(MatrixMode.Modelview)
        GL.PushMatrix()
        GL.LoadIdentity()
        ' With depth test and lighting off, the label draws over the model in its texture colours;
        ' both are re-enabled unconditionally afterwards.
        GL.Disable(EnableCap.DepthTest)
        GL.Disable(EnableCap.Lighting)
        'colored
        GL.Color3(1.0, 1.0, 1.0)    ' Set color to white (this will be the background color of the texture quad)

        GL.TexParameter(TextureTarget.Texture2D,
                        TextureParameterName.TextureMinFilter,
                        TextureMinFilter.Linear)

        GL.TexParameter(TextureTarget.Texture2D,
                                   TextureParameterName.TextureMagFilter,
                                   TextureMagFilter.Linear)

        GL.Begin(BeginMode.Quads)

        'Lower Left:
        GL.TexCoord2(0, 1)
        ' The quad spans x from gx+4 to gx+4+width+1 and y from gy-4 up to gy-4-height-1; for
        ' example, gx 200, gy 150 and a 62x21 bitmap give x 204..267 and y 146..124, so t=0 is at
        ' the upper edge and the text is upright.
        GL.Vertex2(gx + xOffset, gy - yOffset)  '左上

        'Lower Right:
        GL.TexCoord2(1, 1)
        GL.Vertex2(gx + xOffset + width + 1, gy - yOffset) '右上

        'Upper Right:
        GL.TexCoord2(1, 0)
        GL.Vertex2(gx + xOffset + width + 1, gy - yOffset - height - 1)  '右下

        'Upper Left:
        GL.TexCoord2(0, 0)
        GL.Vertex2(gx + xOffset, gy - yOffset - height - 1)  '左下

        GL.End()
        GL.Enable(EnableCap.Lighting)
        GL.Enable(EnableCap.DepthTest)
        GL.MatrixMode(MatrixMode.Modelview)
        GL.PopMatrix()
        GL.MatrixMode(MatrixMode.Projection)
        GL.PopMatrix()
        ' Texturing is turned off again, but the texture stays bound.
        GL.Disable(EnableCap.Texture2D)
    End Sub

#End Region

    ''' <summary>
    ''' Draws two nested square outlines, with half-sizes sz and sz-1 in the current coordinate
    ''' units, to give a thicker marker; for example, sz 5 puts the corners at ±5 and ±4 around
    ''' (dpx,dpy). The caller sets the matrices and the colour.
    ''' </summary>
    Private Sub DrawPickPointScreen(ByVal dpx As Double, ByVal dpy As Double, ByVal sz As Double)
        Dim sizeX As Double = sz
        GL.Begin(BeginMode.LineLoop)
        GL.Vertex2(dpx - sizeX, dpy - sizeX)
        GL.Vertex2(dpx + sizeX, dpy - sizeX)
        GL.Vertex2(dpx + sizeX, dpy + sizeX)
        GL.Vertex2(dpx - sizeX, dpy + sizeX)
        GL.End()

        sizeX = sz - 1.0#
        GL.Begin(BeginMode.LineLoop)
        GL.Vertex2(dpx - sizeX, dpy - sizeX)
        GL.Vertex2(dpx + sizeX, dpy - sizeX)
        GL.Vertex2(dpx + sizeX, dpy + sizeX)
        GL.Vertex2(dpx - sizeX, dpy + sizeX)
        GL.End()
    End Sub
    ''' <summary>
    ''' Draws a red wireframe sphere at gp whose world radius szn is chosen so that its on-screen
    ''' radius stays about sz pixels at any zoom.
    ''' </summary>
    Private Sub DrawRotationCenterPoint(ByVal gp As Vector3d, ByVal sz As Double)

        GlControl1.MakeCurrent()


        Dim modelMatrix() As Double = New Double(15) {}
        Dim projMatrix() As Double = New Double(15) {}
        Dim viewport() As Integer = New Integer(3) {}

        Dim szn As Double

        GL.GetDouble(GetPName.ModelviewMatrix, modelMatrix)
        GL.GetDouble(GetPName.ProjectionMatrix, projMatrix)
        GL.GetInteger(GetPName.Viewport, viewport)

        '画面上の大きさを常に一定にする TAG[szn]
        If cameraType = 1 Then  '平行投影
            ' For an orthographic matrix, projMatrix(5) is 2/(top-bottom), so
            ' 2/projMatrix(5)/viewport(3) is world units per pixel; for example, a 20-unit view
            ' height on 400 pixels with sz 10 gives szn 0.5.
            szn = sz * 2.0 / projMatrix(5) / viewport(3)
        Else
            Dim g_winp() As Double = New Double(2) {}
            ' Both unprojected points share gp's window depth and differ only by sz pixels in x,
            ' so their distance is the world length that sz pixels span at gp's depth.
            OpenTK_GluProject(gp.X, gp.Y, gp.Z, modelMatrix, projMatrix, viewport, g_winp)
            Dim startwinX As Double = g_winp(0)
            Dim startwinY As Double = g_winp(1)
            Dim startwinZ As Double = g_winp(2)
            Dim sp As Vector3d
            Dim ep As Vector3d
            OpenTK_GluUnProject(startwinX, startwinY, startwinZ,
                                modelMatrix, projMatrix, viewport, sp.X, sp.Y, sp.Z)
            OpenTK_GluUnProject(startwinX + sz, startwinY, startwinZ,
                              modelMatrix, projMatrix, viewport, ep.X, ep.Y, ep.Z)

            szn = (sp - ep).Length
        End If

        GL.Disable(EnableCap.Lighting)
        GL.LineWidth(2.0F)


        Dim pnts As List(Of List(Of Vector3d))

        pnts = New List(Of List(Of Vector3d))

        Dim rslice As Integer = 24
        Dim islice As Integer = 12
        Dim theta As Double
        Dim phi As Double
        Dim p As Vector3d
        ' Draws 24 meridians, one every 15 degrees of phi, each a loop through 13 points from
        ' theta 0 (the +Z pole) to 180 in 15-degree steps; the points are kept in pnts(t)(r) for
        ' the rings.
        For t = 0 To rslice - 1
            pnts.Add(New List(Of Vector3d))
            phi = (360.0 / rslice * t)

            GL.Color3(1.0, 0.0, 0.0)
            GL.Begin(BeginMode.LineLoop)
            For r = 0 To islice
                theta = (180.0 / islice * r)
                p.X = gp.X + szn * Math.Sin(theta * Math.PI / 180.0) * Math.Cos(phi * Math.PI / 180.0)
                p.Y = gp.Y + szn * Math.Sin(theta * Math.PI / 180.0) * Math.Sin(phi * Math.PI / 180.0)
                p.Z = gp.Z + szn * Math.Cos(theta * Math.PI / 180.0)
                GL.Vertex3(p)
                pnts(t).Add(New Vector3d(p))
            Next
            GL.End()

        Next
        ' Each latitude ring joins the stored point with the same r on every meridian; r 0 and
        ' islice are skipped because there all meridians meet at a single pole point.
        For r = 1 To islice - 1
            GL.Color3(1.0, 0.0, 0.0)
            GL.Begin(BeginMode.LineLoop)
            For t = 0 To rslice - 1
                GL.Vertex3(pnts(t)(r))
            Next
            GL.End()
        Next

        ' Lighting is restored, but the 2-pixel line width stays in effect.
        GL.Enable(EnableCap.Lighting)
    End Sub

#Region "PAN回転"
    ''' <summary>
    ''' The modelview array is column-major, so elements 0, 4 and 8 are its first row, the camera's
    ''' right axis in world terms when the rotation is orthonormal; a positive distance moves pan
    ''' against that axis. Only pan changes, not the GL matrix.
    ''' </summary>
    Private Sub OpenTK_PanLeft(ByVal distance As Double)
        GlControl1.MakeCurrent()
        'カメラ面に平行移動
        Dim modelMatrix() As Double = New Double(15) {}
        GL.GetDouble(GetPName.ModelviewMatrix, modelMatrix)

        Dim dpv As Vector3d
        dpv.X = modelMatrix(0 + (0 * 4))
        dpv.Y = modelMatrix(0 + (1 * 4))
        dpv.Z = modelMatrix(0 + (2 * 4))
        dpv *= -distance

        pan += dpv
    End Sub

    ''' <summary>
    ''' Elements 1, 5 and 9 are the second row, the camera's up axis; unlike OpenTK_PanLeft, the
    ''' distance is not negated.
    ''' </summary>
    Private Sub OpenTK_PanUp(ByVal distance As Double)
        GlControl1.MakeCurrent()

        Dim modelMatrix() As Double = New Double(15) {}
        GL.GetDouble(GetPName.ModelviewMatrix, modelMatrix)

        Dim dpv As Vector3d
        dpv.X = modelMatrix(1 + (0 * 4))
        dpv.Y = modelMatrix(1 + (1 * 4))
        dpv.Z = modelMatrix(1 + (2 * 4))
        dpv *= distance

        pan += dpv
    End Sub

    ' delta = 画面上移動量
    Private Sub OpenTK_Pan(ByVal delta As Vector2)
        GlControl1.MakeCurrent()

        Dim cpv As Vector3d             ' Camera->Target方向ベクトル
        Dim len As Double
        ' Converts the pixel drag delta into world distance so the model follows the cursor;
        ' cameraType 0 is treated as perspective and any other value as orthographic.
        If cameraType = 0 Then
            '透視投影の時，面移動
            cpv = cameraPos - targetPos
            len = cpv.Length
            ' len becomes half the visible height at the target distance, so 2*len/Height is world
            ' units per pixel; for example, distance 10, Fovy 60 and Height 577 give len 5.77,
            ' 0.02 units per pixel, and a 50-pixel drag pans by 1.0. X is also divided by Height
            ' because pixels are square.
            len *= Math.Tan(Fovy / 2.0 * Math.PI / 180.0)

            OpenTK_PanLeft(2.0 * delta.X * len / GlControl1.Height)
            OpenTK_PanUp(2.0 * delta.Y * len / GlControl1.Height)
        Else

            Dim projMatrix() As Double = New Double(15) {}
            GL.GetDouble(GetPName.ProjectionMatrix, projMatrix)

            ' Inverts the glOrtho form m0=2/(r-l), m12=-(r+l)/(r-l), and likewise m5/m13 and
            ' m10/m14, to recover the bounds; for example, m0 0.1 and m12 0 give left -10 and
            ' right 10. The Ortho fields are overwritten as a side effect.
            OrthoLeft = -(1.0 + projMatrix(12)) / projMatrix(0)
            OrthoRight = (1.0 - projMatrix(12)) / projMatrix(0)
            OrthoBottom = -(1.0 + projMatrix(13)) / projMatrix(5)
            OrthoTop = (1.0 - projMatrix(13)) / projMatrix(5)
            OrthoNear = (projMatrix(14) + 1.0) / projMatrix(10)
            OrthoFar = (projMatrix(14) - 1.0) / projMatrix(10)

            ' Visible width divided by pixel width gives world units per pixel; for example, 20
            ' units over 800 pixels makes a 40-pixel drag pan by 1.0.
            OpenTK_PanLeft(delta.X * (OrthoRight - OrthoLeft) / GlControl1.Width)
            OpenTK_PanUp(delta.Y * (OrthoTop - OrthoBottom) / GlControl1.Height)
        End If

    End Sub

    ''' <summary>
    ''' Dolly-in divides and dolly-out multiplies, so the same factor undoes itself: 2.0 / 1.25
    ''' gives 1.6, and 1.6 * 1.25 gives 2.0 again; a factor of zero makes drawScale infinite here.
    ''' </summary>
    Private Sub OpenTK_DollyIn(ByVal dollyScale As Double)
        drawScale /= dollyScale
    End Sub

    Private Sub OpenTK_DollyOut(ByVal dollyScale As Double)
        drawScale *= dollyScale
    End Sub


    ''' <summary>
    ''' Sizes an orthographic volume from the camera-to-target distance: for example, distance 10
    ''' and aspect 1.5 give 15 by 10. Near is -FarLength and far is distance+2*FarLength, so
    ''' geometry just behind the eye and well beyond the target stays inside. The matrix mode is
    ''' left at Projection.
    ''' </summary>
    Private Sub OpenTK_updateProjectionMatrix()
        GlControl1.MakeCurrent()

        '平行投影の場合の描画範囲はcameraPosとtargetPosによって定まる
        Dim cameraDistance As Vector3d = cameraPos - targetPos  'Camera->Target方向ベクトル
        Dim len As Double = cameraDistance.Length
        Dim widthLen As Double = len * GlControl1.AspectRatio

        GL.MatrixMode(MatrixMode.Projection)
        Dim ProjectionMatrix As Matrix4d = Matrix4d.CreateOrthographic(widthLen, len, -FarLength, cameraDistance.Length + FarLength * 2.0)

        GL.LoadIdentity()
        GL.LoadMatrix(ProjectionMatrix)
    End Sub

    ''' <summary>
    ''' Sets two directional lights by rotating the camera offset by 45 degrees to mirrored sides of
    ''' the view, so the lighting turns with the camera; the results go into light0Pos and
    ''' light1Pos, where w 0 means directional in OpenGL.
    ''' </summary>
    Private Sub OpenTK_updateLightPosition()
        GlControl1.MakeCurrent()
        Dim altstart As Double  ' Altitude start
        Dim evlstart As Double  ' EleVation start
        Dim dviw As Vector3d    ' cameraposとTargetとの差ベクトル
        dviw = cameraPos - targetPos
        altstart = Math.Atan2(dviw.Y, dviw.X)                           ' Return angle against x-axis
        If altstart < 0 Then altstart += 2.0 * Math.PI
        evlstart = Math.Atan2(dviw.Z, Math.Sqrt(dviw.X * dviw.X + dviw.Y * dviw.Y)) ' final z-axis position
        If evlstart < 0 Then evlstart += 2.0 * Math.PI

        Dim cpv As Vector3d             ' Camera->Target方向ベクトル
        Dim uv As Vector3d
        Dim rlv As Vector3d

        cpv = cameraPos - targetPos
        cpv.Normalize()
        ' With cameraNavi 0, up is re-orthogonalised against the view direction by two cross
        ' products and normalised, and rlv is left unnormalised; otherwise the raw cameraUpVec is
        ' used and only rlv is normalised. A view direction parallel to cameraUpVec gives a zero
        ' cross product and non-finite results.
        If cameraNavi = 0 Then
            uv = cameraUpVec

            rlv = Vector3d.Cross(uv, cpv)

            uv = Vector3d.Cross(cpv, rlv)
            uv.Normalize()

        Else
            uv = cameraUpVec
            rlv = Vector3d.Cross(uv, cpv)
            rlv.Normalize()
        End If

        Dim vn As Vector3d
        Dim qrotate As Quaterniond
        ' The axis is the normalised bisector of right and up, and rotating by -45 degrees tilts
        ' the camera offset; light1 below uses the left-and-up bisector with +45 degrees. The
        ' normalised result is the light direction.
        vn = (rlv + uv) / 2.0
        vn.Normalize()
        qrotate = Quaterniond.FromAxisAngle(vn, (-45.0 / 180.0 * Math.PI))  '第一引数は絶対に正規化していないといけない

        Dim nvec As Vector3d = Vector3d.Transform(cameraPos - targetPos, qrotate)
        Dim newpos As Vector3d = targetPos + nvec

        nvec.Normalize()
        light0Pos(0) = CSng(nvec.X)
        light0Pos(1) = CSng(nvec.Y)
        light0Pos(2) = CSng(nvec.Z)
        light0Pos(3) = 0.0F

        vn = (-rlv + uv) / 2.0
        vn.Normalize()
        qrotate = Quaterniond.FromAxisAngle(vn, (+45.0 / 180.0 * Math.PI))  '第一引数は絶対に正規化していないといけない

        nvec = Vector3d.Transform(cameraPos - targetPos, qrotate)
        newpos = targetPos + nvec

        nvec.Normalize()
        light1Pos(0) = CSng(nvec.X)
        light1Pos(1) = CSng(nvec.Y)
        light1Pos(2) = CSng(nvec.Z)
        light1Pos(3) = 0.0F

    End Sub
#Region " ##### GluProject / GluUnProject ##### "

    ''' <summary>
    ''' Works like gluProject on column-major arrays as read from GL, but flips y to a top-origin
    ''' window; it returns 1 on success, or 0 when clip w is near zero, in which case winp, which
    ''' needs three elements, is left untouched.
    ''' </summary>
    Private Function OpenTK_GluProject(ByVal objx As Double,
                                        ByVal objy As Double,
                                        ByVal objz As Double,
                                        ByVal modelview() As Double,
                                        ByVal projection() As Double,
                                        ByVal viewport() As Integer,
                                        ByRef winp() As Double) As Integer

        Dim r As Integer
        Dim in0(7) As Double

        '計算(行列の掛け算)
        'x
        in0(0) = modelview(0 + (0 * 4)) * objx + modelview(0 + (1 * 4)) * objy + modelview(0 + (2 * 4)) * objz + modelview(0 + (3 * 4))
        'y
        in0(1) = modelview(1 + (0 * 4)) * objx + modelview(1 + (1 * 4)) * objy + modelview(1 + (2 * 4)) * objz + modelview(1 + (3 * 4))
        'z
        in0(2) = modelview(2 + (0 * 4)) * objx + modelview(2 + (1 * 4)) * objy + modelview(2 + (2 * 4)) * objz + modelview(2 + (3 * 4))
        'w
        in0(3) = modelview(3 + (0 * 4)) * objx + modelview(3 + (1 * 4)) * objy + modelview(3 + (2 * 4)) * objz + modelview(3 + (3 * 4))

        in0(4) = projection(0 + (0 * 4)) * in0(0) + projection(0 + (1 * 4)) * in0(1) + _
                  projection(0 + (2 * 4)) * in0(2) + projection(0 + (3 * 4)) * in0(3)
        in0(5) = projection(1 + (0 * 4)) * in0(0) + projection(1 + (1 * 4)) * in0(1) + _
                  projection(1 + (2 * 4)) * in0(2) + projection(1 + (3 * 4)) * in0(3)
        in0(6) = projection(2 + (0 * 4)) * in0(0) + projection(2 + (1 * 4)) * in0(1) + _
                  projection(2 + (2 * 4)) * in0(2) + projection(2 + (3 * 4)) * in0(3)
        in0(7) = projection(3 + (0 * 4)) * in0(0) + projection(3 + (1 * 4)) * in0(1) + _
                  projection(3 + (2 * 4)) * in0(2) + projection(3 + (3 * 4)) * in0(3)

        If Math.Abs(in0(7)) < 0.00001 Then
            r = 0
        Else
            in0(7) = 1.0 / in0(7)
            in0(4) *= in0(7)
            in0(5) *= in0(7)
            in0(6) *= in0(7)

            ' Maps NDC -1..1 to viewport pixels and z to 0..1; for example, viewport (0,0,800,600)
            ' and NDC (0.5,0.5,0) give x 600, y 450 flipped to 150, and z 0.5. The flip uses
            ' viewport(3) only.
            winp(0) = (in0(4) + 1) / 2.0 * viewport(2) + viewport(0)
            winp(1) = (in0(5) + 1) / 2.0 * viewport(3) + viewport(1)
            winp(2) = (in0(6) + 1) / 2.0
            winp(1) = viewport(3) - winp(1)

            r = 1
        End If
        Return r
    End Function
    ''' <summary>
    ''' Reverses the projection: the column-major arrays are transposed into Matrix4d so that
    ''' M11..M14 is the first row. The window y is taken bottom-origin, with no flip. It returns 0
    ''' and outputs zeros when the resulting w is near zero.
    ''' </summary>
    Private Function OpenTK_GluUnProject(ByVal winx As Double,
                                        ByVal winy As Double,
                                        ByVal winz As Double,
                                        ByVal modelview() As Double,
                                        ByVal projection() As Double,
                                        ByVal viewport() As Integer,
                                        ByRef objectX As Double,
                                        ByRef objectY As Double,
                                        ByRef objectZ As Double) As Integer

        objectX = 0.0
        objectY = 0.0
        objectZ = 0.0

        Dim m As Matrix4d
        m = New Matrix4d(projection(0), projection(4), projection(8), projection(12),
                            projection(1), projection(5), projection(9), projection(13),
                            projection(2), projection(6), projection(10), projection(14),
                            projection(3), projection(7), projection(11), projection(15))


        Dim ModelviewM As Matrix4d
        ModelviewM = New Matrix4d(modelview(0), modelview(4), modelview(8), modelview(12),
                            modelview(1), modelview(5), modelview(9), modelview(13),
                            modelview(2), modelview(6), modelview(10), modelview(14),
                            modelview(3), modelview(7), modelview(11), modelview(15))

        Dim m2 As Matrix4d
        ' m*ModelviewM is the ordinary row-by-column product P·MV, and its inverse maps clip space
        ' back to object space.
        m2 = Matrix4d.Invert(m * ModelviewM)

        Dim in1 As New Vector4d
        ' Inverts the viewport mapping into NDC; for example, winx 600 in an 800-wide viewport
        ' gives 0.5, and winz 0.5 gives 0.
        in1.X = 2.0 * (winx - viewport(0)) / (viewport(2)) - 1.0
        in1.Y = 2.0 * (winy - viewport(1)) / (viewport(3)) - 1.0
        in1.Z = 2.0 * winz - 1.0
        in1.W = 1.0

        Dim out0 As Vector4d
        OpenTK_MultiplyMatrix4x4ByVector4(out0, m2, in1)

        If Math.Abs(out0.W) < 0.00001 Then
            Return 0
        End If

        out0.W = 1.0 / out0.W
        objectX = out0.X * out0.W
        objectY = out0.Y * out0.W
        objectZ = out0.Z * out0.W

        Return 1
    End Function

    ''' <summary>
    ''' Multiplies each row of the matrix by the vector, with M1x as the first row to match the
    ''' transposed construction, so the result is matrix·vector in column-vector convention; all
    ''' four components of resultvector are overwritten.
    ''' </summary>
    Private Sub OpenTK_MultiplyMatrix4x4ByVector4(ByRef resultvector As Vector4d, ByVal matrix As Matrix4d, ByVal pvector As Vector4d)
        resultvector.X = matrix.M11 * pvector.X + matrix.M12 * pvector.Y + matrix.M13 * pvector.Z + matrix.M14 * pvector.W
        resultvector.Y = matrix.M21 * pvector.X + matrix.M22 * pvector.Y + matrix.M23 * pvector.Z + matrix.M24 * pvector.W
        resultvector.Z = matrix.M31 * pvector.X + matrix.M32 * pvector.Y + matrix.M33 * pvector.Z + matrix.M34 * pvector.W
        resultvector.W = matrix.M41 * pvector.X + matrix.M42 * pvector.Y + matrix.M43 * pvector.Z + matrix.M44 * pvector.W
    End Sub

#End Region


#End Region

#Region "#################  View System  ##############################################"

#End Region


#Region "PolygonVbo"

#End Region
End Class
