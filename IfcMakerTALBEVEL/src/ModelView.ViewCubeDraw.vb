' Draws a clickable orientation cube for the view-cube control, with one routine serving both
' visible drawing and OpenGL selection picking. Every part of the cube (six textured faces, twelve
' edge strips, eight corner blocks) gets an integer id. With selectsw = 1 that id is loaded onto
' the GL name stack so a pick can report which part was hit. With selectsw = 0 the part whose id
' equals ViewCube_SelectedPartId is drawn red and the rest white. The cube spans -3..3 on each
' axis, and the faces and borders are sized so they meet without gaps.
Option Strict Off
Option Explicit On
Imports IFCscript
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports OpenTK
Imports OpenTK.Graphics
Imports OpenTK.Graphics.OpenGL
Imports OpenTK.GLControl
Imports OpenTK.Input 'キーボード操作のために参照に追加が必要。


Partial Public Class ModelView
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' selectsw picks the mode: 1 tags each part with its pick id, and 0 draws with the highlight
    ''' colour. Any other value does neither and draws everything white. The part ids form three
    ''' rings of eight around the Z axis, each counted anticlockwise seen from +Z and starting at
    ''' +X: the middle ring is 1..8, the +Z ring adds 8 (9..16) and the -Z ring adds 56 (57..64).
    ''' The +Z face is 21 and the -Z face is 49.
    ''' </summary>
    Private Sub ViewCube_DrawTex(ByVal selectsw As Integer)
        ' GL calls go to whichever context is current on this thread, so this must come first or
        ' the cube would be drawn into another control's context.
        GlControl2.MakeCurrent()

        'テクスチャありの場合の色
        GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Ambient, Color.White)
        ' glLoadName needs a non-empty name stack and fails with an invalid-operation error
        ' otherwise, so one entry is pushed here and each part below overwrites it with its own id
        ' rather than pushing again.
        GL.PushName(1)
        ' The starting value is never used; each part block assigns its own id before reading i.
        Dim i As Integer = 1
        ' Diffuse colour of the part whose id matches ViewCube_SelectedPartId; all other parts get
        ' white.
        Dim spbackcolor As System.Drawing.Color = Color.Red
        ' Half-width of each face's centre square: the centre quads span -1.8..1.8 in their two
        ' in-plane axes.
        Dim spscalesize1 As Double = 1.8
        ' Distance from the origin to each face plane, so the cube spans -3..3. The border band is
        ' 3 - 1.8 = 1.2 wide, so one face side is 1.2 + 3.6 + 1.2 = 6 = 2 × 3 and the pieces tile
        ' with no gap or overlap.
        Dim spscalesize2 As Double = 3

        ' -X face: id 5 is position 5 in the middle ring (+X=1, counted anticlockwise from +Z).
        i = 5
        ' Only in selection mode: the hit record for anything drawn after this carries id 5 until
        ' the next LoadName.
        If selectsw = 1 Then GL.LoadName(i)
        ' Only in draw mode; in selection mode the colour always falls to white, since colour does
        ' not matter for picking.
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        ' Each face binds its own image: Textures(0) is -X, (1) -Y, (2) +Y, (3) +X, (4) +Z, (5)
        ' -Z, so reordering the array changes the labels shown on the cube.
        GL.BindTexture(TextureTarget.Texture2D, Textures(0))
        GL.Begin(BeginMode.Quads)
        ' A normal set before GL.Begin's vertices stays current for all four vertices, so the
        ' whole quad is lit as a flat face pointing along -X.
        GL.Normal3(-Vector3.UnitX)
        ' The four corners take (0,1), (1,1), (1,0), (0,0), so the full texture image is stretched
        ' over the 3.6 × 3.6 centre square.
        GL.TexCoord2(0, 1)
        ' The quad lies in the plane x = -3 with y and z both running over -1.8..1.8.
        GL.Vertex3(-spscalesize2, spscalesize1, -spscalesize1)
        GL.TexCoord2(1, 1)
        GL.Vertex3(-spscalesize2, -spscalesize1, -spscalesize1)
        GL.TexCoord2(1, 0)
        GL.Vertex3(-spscalesize2, -spscalesize1, spscalesize1)
        GL.TexCoord2(0, 0)
        GL.Vertex3(-spscalesize2, spscalesize1, spscalesize1)
        GL.End()

        ' -Y face, id 7 (middle ring position 7), lying in the plane y = -3.
        i = 7
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        ' Textures(1) is the -Y label.
        GL.BindTexture(TextureTarget.Texture2D, Textures(1))
        GL.Begin(BeginMode.Quads)
        GL.Normal3(-Vector3.UnitY)
        GL.TexCoord2(0, 1)
        GL.Vertex3(-spscalesize1, -spscalesize2, -spscalesize1)
        GL.TexCoord2(1, 1)
        GL.Vertex3(spscalesize1, -spscalesize2, -spscalesize1)
        GL.TexCoord2(1, 0)
        GL.Vertex3(spscalesize1, -spscalesize2, spscalesize1)
        GL.TexCoord2(0, 0)
        GL.Vertex3(-spscalesize1, -spscalesize2, spscalesize1)
        GL.End()


        ' +Y face, id 3, in the plane y = +3 and using Textures(2).
        i = 3
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.BindTexture(TextureTarget.Texture2D, Textures(2))
        GL.Begin(BeginMode.Quads)
        GL.Normal3(Vector3.UnitY)
        GL.TexCoord2(0, 1)
        GL.Vertex3(spscalesize1, spscalesize2, -spscalesize1)
        GL.TexCoord2(1, 1)
        GL.Vertex3(-spscalesize1, spscalesize2, -spscalesize1)
        GL.TexCoord2(1, 0)
        GL.Vertex3(-spscalesize1, spscalesize2, spscalesize1)
        GL.TexCoord2(0, 0)
        GL.Vertex3(spscalesize1, spscalesize2, spscalesize1)
        GL.End()

        ' +X face, id 1, the start of the middle ring, in the plane x = +3 and using Textures(3).
        i = 1
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.BindTexture(TextureTarget.Texture2D, Textures(3))
        GL.Begin(BeginMode.Quads)
        GL.Normal3(Vector3.UnitX)
        GL.TexCoord2(0, 1)
        GL.Vertex3(spscalesize2, -spscalesize1, -spscalesize1)
        GL.TexCoord2(1, 1)
        GL.Vertex3(spscalesize2, spscalesize1, -spscalesize1)
        GL.TexCoord2(1, 0)
        GL.Vertex3(spscalesize2, spscalesize1, spscalesize1)
        GL.TexCoord2(0, 0)
        GL.Vertex3(spscalesize2, -spscalesize1, spscalesize1)
        GL.End()

        ' +Z face, id 21, in the plane z = +3 and using Textures(4); its id is outside the ring
        ' numbering.
        i = 21
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.BindTexture(TextureTarget.Texture2D, Textures(4))
        GL.Begin(BeginMode.Quads)
        GL.Normal3(Vector3.UnitZ)
        GL.TexCoord2(0, 1)
        GL.Vertex3(-spscalesize1, spscalesize1, spscalesize2)
        GL.TexCoord2(1, 1)
        GL.Vertex3(-spscalesize1, -spscalesize1, spscalesize2)
        GL.TexCoord2(1, 0)
        GL.Vertex3(spscalesize1, -spscalesize1, spscalesize2)
        GL.TexCoord2(0, 0)
        GL.Vertex3(spscalesize1, spscalesize1, spscalesize2)
        GL.End()

        ' -Z face, id 49, in the plane z = -3 and using Textures(5).
        i = 49
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.BindTexture(TextureTarget.Texture2D, Textures(5))
        GL.Begin(BeginMode.Quads)
        GL.Normal3(-Vector3.UnitZ)
        GL.TexCoord2(0, 1)
        GL.Vertex3(-spscalesize1, -spscalesize1, -spscalesize2)
        GL.TexCoord2(1, 1)
        GL.Vertex3(-spscalesize1, spscalesize1, -spscalesize2)
        GL.TexCoord2(1, 0)
        GL.Vertex3(spscalesize1, spscalesize1, -spscalesize2)
        GL.TexCoord2(0, 0)
        GL.Vertex3(spscalesize1, -spscalesize1, -spscalesize2)
        GL.End()

        ' Binding texture 0 stops the last face image from being sampled on the untextured edges
        ' and corners that follow; without it they would keep Textures(5).
        GL.BindTexture(TextureTarget.Texture2D, 0)

        ' The four edges parallel to Z come next. Each is an L-shaped strip of two 1.2-wide quads,
        ' one on each adjacent face, running z = -1.8..1.8. Id 6 is the edge between -X and -Y.
        i = 6
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3(-1, 0, 0))
        ' The quad on the x = -3 plane covering y from -1.8 to -3, the band between the -X face
        ' square and the edge.
        GL.Vertex3(-spscalesize2, -spscalesize1, -spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize2, spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize1, spscalesize1)
        ' A new normal inside the same Begin/End applies only to the next four vertices, so the
        ' second quad of the strip is lit as part of the -Y side.
        GL.Normal3(New Vector3(0, -1, 0))
        ' The quad on the y = -3 plane covering x from -3 to -1.8, closing the L.
        GL.Vertex3(-spscalesize2, -spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize1, -spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize1, -spscalesize2, spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize2, spscalesize1)
        GL.End()

        ' Edge between -X and +Y, id 4 (middle ring position 4).
        i = 4
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        ' Vector3d and Vector3 normals both pass unit axis vectors here, so lighting is the same
        ' whichever type a block uses.
        GL.Normal3(New Vector3d(0, 1, 0))
        GL.Vertex3(-spscalesize1, +spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize2, spscalesize1) : GL.Vertex3(-spscalesize1, +spscalesize2, spscalesize1)
        GL.Normal3(New Vector3d(-1, 0, 0))
        GL.Vertex3(-spscalesize2, +spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize1, -spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize1, spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize2, spscalesize1)
        GL.End()

        ' Edge between +X and -Y, id 8, the last middle-ring position.
        i = 8
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(0, -1, 0))
        GL.Vertex3(spscalesize1, -spscalesize2, -spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize2, -spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize2, spscalesize1) : GL.Vertex3(spscalesize1, -spscalesize2, spscalesize1)
        GL.Normal3(New Vector3d(1, 0, 0))
        GL.Vertex3(spscalesize2, -spscalesize2, -spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize1, -spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize1, spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize2, spscalesize1)
        GL.End()

        ' Edge between +X and +Y, id 2, the first position after +X anticlockwise.
        i = 2
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(1, 0, 0))
        GL.Vertex3(+spscalesize2, +spscalesize1, -spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize2, -spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize2, spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize1, spscalesize1)
        GL.Normal3(New Vector3d(0, 1, 0))
        GL.Vertex3(+spscalesize2, +spscalesize2, -spscalesize1) : GL.Vertex3(spscalesize1, +spscalesize2, -spscalesize1) : GL.Vertex3(spscalesize1, +spscalesize2, spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize2, spscalesize1)
        GL.End()

        ' The four edges around the +Z face follow, ids 9..16 minus the corners, that is
        ' middle-ring id + 8. Id 13 is the -X/+Z edge, running y = -1.8..1.8 along the border of z
        ' = +3.
        i = 13
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(-1, 0, 0))
        ' On the x = -3 plane, the strip from z = 1.8 to 3.
        GL.Vertex3(-spscalesize2, +spscalesize1, +spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize1, +spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize1, +spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize1, +spscalesize2)
        GL.Normal3(New Vector3d(0, 0, 1))
        ' On the z = +3 plane, the strip from x = -3 to -1.8.
        GL.Vertex3(-spscalesize2, +spscalesize1, +spscalesize2) : GL.Vertex3(-spscalesize2, -spscalesize1, +spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize1, +spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize1, +spscalesize2)
        GL.End()

        ' -Y/+Z edge, id 15 = 7 + 8, running along x = -1.8..1.8.
        i = 15
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(0, -1, 0))
        GL.Vertex3(-spscalesize1, -spscalesize2, +spscalesize1) : GL.Vertex3(+spscalesize1, -spscalesize2, +spscalesize1) : GL.Vertex3(+spscalesize1, -spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize2, +spscalesize2)
        GL.Normal3(New Vector3d(0, 0, 1))
        GL.Vertex3(-spscalesize1, -spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize1, -spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize1, -spscalesize1, +spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize1, +spscalesize2)
        GL.End()

        ' +Y/+Z edge, id 11 = 3 + 8.
        i = 11
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(0, 1, 0))
        GL.Vertex3(+spscalesize1, +spscalesize2, +spscalesize1) : GL.Vertex3(-spscalesize1, +spscalesize2, +spscalesize1) : GL.Vertex3(-spscalesize1, +spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize2, +spscalesize2)
        GL.Normal3(New Vector3d(0, 0, 1))
        GL.Vertex3(+spscalesize1, +spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize1, +spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize1, +spscalesize2)
        GL.End()

        ' +X/+Z edge, id 9 = 1 + 8, the start of the +Z ring.
        i = 9
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(1, 0, 0))
        GL.Vertex3(+spscalesize2, -spscalesize1, +spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize1, +spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize1, +spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize1, +spscalesize2)
        GL.Normal3(New Vector3d(0, 0, 1))
        ' The same quad as in the other blocks, written one vertex per line; the four-vertex
        ' grouping per quad is what Quads mode relies on, not the line layout.
        GL.Vertex3(+spscalesize2, -spscalesize1, +spscalesize2)
        GL.Vertex3(+spscalesize2, +spscalesize1, +spscalesize2)
        GL.Vertex3(+spscalesize1, +spscalesize1, +spscalesize2)
        GL.Vertex3(+spscalesize1, -spscalesize1, +spscalesize2)
        GL.End()

        ' The four edges around the -Z face follow, ids middle-ring id + 56. Id 61 is the -X/-Z
        ' edge, with strips on x = -3 and z = -3 covering z or x from ±1.8 to ±3.
        i = 61
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(-1, 0, 0))
        GL.Vertex3(-spscalesize2, -spscalesize1, -spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize1, -spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize1, -spscalesize2) : GL.Vertex3(-spscalesize2, -spscalesize1, -spscalesize2)
        GL.Normal3(New Vector3d(0, 0, -1))
        GL.Vertex3(-spscalesize2, -spscalesize1, -spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize1, -spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize1, -spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize1, -spscalesize2)
        GL.End()

        ' -Y/-Z edge, id 63 = 7 + 56.
        i = 63
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(0, -1, 0))
        GL.Vertex3(+spscalesize1, -spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize1, -spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize1, -spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize1, -spscalesize2, -spscalesize2)
        GL.Normal3(New Vector3d(0, 0, -1))
        GL.Vertex3(+spscalesize1, -spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize1, -spscalesize2) : GL.Vertex3(+spscalesize1, -spscalesize1, -spscalesize2)
        GL.End()


        ' +Y/-Z edge, id 59 = 3 + 56.
        i = 59
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(0, 1, 0))
        GL.Vertex3(-spscalesize1, +spscalesize2, -spscalesize1) : GL.Vertex3(+spscalesize1, +spscalesize2, -spscalesize1) : GL.Vertex3(+spscalesize1, +spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize2, -spscalesize2)
        GL.Normal3(New Vector3d(0, 0, -1))
        GL.Vertex3(-spscalesize1, +spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize1, -spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize1, -spscalesize2)
        GL.End()

        ' +X/-Z edge, id 57 = 1 + 56, the start of the -Z ring.
        i = 57
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(1, 0, 0))
        GL.Vertex3(+spscalesize2, +spscalesize1, -spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize1, -spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize1, -spscalesize2) : GL.Vertex3(+spscalesize2, +spscalesize1, -spscalesize2)
        GL.Normal3(New Vector3d(0, 0, -1))
        GL.Vertex3(+spscalesize2, +spscalesize1, -spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize1, -spscalesize2) : GL.Vertex3(+spscalesize1, -spscalesize1, -spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize1, -spscalesize2)
        GL.End()

        ' The corners follow, each made of three 1.2 × 1.2 squares, one on each of the three faces
        ' that meet there. Id 14 is the -X/-Y/+Z corner, at ring position 6 + 8.
        i = 14
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(-1, 0, 0))
        ' The square on x = -3 covering y -3..-1.8 and z 1.8..3.
        GL.Vertex3(-spscalesize2, -spscalesize1, +spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize2, +spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize2, -spscalesize1, +spscalesize2)
        GL.Normal3(New Vector3d(0, -1, 0))
        ' The square on y = -3 covering x -3..-1.8 and z 1.8..3.
        GL.Vertex3(-spscalesize2, -spscalesize2, +spscalesize1) : GL.Vertex3(-spscalesize1, -spscalesize2, +spscalesize1) : GL.Vertex3(-spscalesize1, -spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize2, -spscalesize2, +spscalesize2)
        GL.Normal3(New Vector3d(0, 0, 1))
        ' The square on z = +3 covering x and y -3..-1.8; one Begin/End holds all three squares,
        ' since 12 vertices make exactly three quads.
        GL.Vertex3(-spscalesize2, -spscalesize1, +spscalesize2) : GL.Vertex3(-spscalesize2, -spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize1, +spscalesize2)
        GL.End()

        ' -X/+Y/+Z corner, id 12 = 4 + 8.
        i = 12
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(-1, 0, 0))
        GL.Vertex3(-spscalesize2, +spscalesize2, +spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize1, +spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize1, +spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize2, +spscalesize2)
        GL.Normal3(New Vector3d(0, 1, 0))
        GL.Vertex3(-spscalesize1, +spscalesize2, +spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize2, +spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize2, +spscalesize2)
        GL.Normal3(New Vector3d(0, 0, 1))
        GL.Vertex3(-spscalesize1, +spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize2, +spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize1, +spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize1, +spscalesize2)
        GL.End()


        ' +X/-Y/+Z corner, id 16 = 8 + 8.
        i = 16
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(1, 0, 0))
        GL.Vertex3(+spscalesize2, -spscalesize2, +spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize1, +spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize1, +spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize2, +spscalesize2)
        GL.Normal3(New Vector3d(0, -1, 0))
        GL.Vertex3(+spscalesize1, -spscalesize2, +spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize2, +spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize1, -spscalesize2, +spscalesize2)
        GL.Normal3(New Vector3d(0, 0, 1))
        GL.Vertex3(+spscalesize1, -spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize1, +spscalesize2) : GL.Vertex3(+spscalesize1, -spscalesize1, +spscalesize2)
        GL.End()

        ' +X/+Y/+Z corner, id 10 = 2 + 8.
        i = 10
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(1, 0, 0))
        GL.Vertex3(+spscalesize2, +spscalesize1, +spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize2, +spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize2, +spscalesize1, +spscalesize2)
        GL.Normal3(New Vector3d(0, 1, 0))
        GL.Vertex3(+spscalesize2, +spscalesize2, +spscalesize1) : GL.Vertex3(+spscalesize1, +spscalesize2, +spscalesize1) : GL.Vertex3(+spscalesize1, +spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize2, +spscalesize2, +spscalesize2)
        GL.Normal3(New Vector3d(0, 0, 1))
        GL.Vertex3(+spscalesize2, +spscalesize1, +spscalesize2) : GL.Vertex3(+spscalesize2, +spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize2, +spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize1, +spscalesize2)
        GL.End()

        ' The corners on the -Z side follow, ids ring position + 56. Id 62 is the -X/-Y/-Z corner,
        ' and its three squares sit on x = -3, y = -3 and z = -3.
        i = 62
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(-1, 0, 0))
        GL.Vertex3(-spscalesize2, -spscalesize1, -spscalesize2) : GL.Vertex3(-spscalesize2, -spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize2, -spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize1, -spscalesize1)
        GL.Normal3(New Vector3d(0, -1, 0))
        GL.Vertex3(-spscalesize2, -spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize2, -spscalesize2, -spscalesize1)
        GL.Normal3(New Vector3d(0, 0, -1))
        GL.Vertex3(-spscalesize1, -spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize2, -spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize2, -spscalesize1, -spscalesize2) : GL.Vertex3(-spscalesize1, -spscalesize1, -spscalesize2)
        GL.End()

        ' -X/+Y/-Z corner, id 60 = 4 + 56.
        i = 60
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(-1, 0, 0))
        GL.Vertex3(-spscalesize2, +spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize1, -spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize1, -spscalesize1) : GL.Vertex3(-spscalesize2, +spscalesize2, -spscalesize1)
        GL.Normal3(New Vector3d(0, 1, 0))
        GL.Vertex3(-spscalesize1, +spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize2, -spscalesize1) : GL.Vertex3(-spscalesize1, +spscalesize2, -spscalesize1)
        GL.Normal3(New Vector3d(0, 0, -1))
        GL.Vertex3(-spscalesize2, +spscalesize1, -spscalesize2) : GL.Vertex3(-spscalesize2, +spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize2, -spscalesize2) : GL.Vertex3(-spscalesize1, +spscalesize1, -spscalesize2)
        GL.End()

        ' +X/-Y/-Z corner, id 64 = 8 + 56.
        i = 64
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(1, 0, 0))
        GL.Vertex3(+spscalesize2, -spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize1, -spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize1, -spscalesize1) : GL.Vertex3(+spscalesize2, -spscalesize2, -spscalesize1)
        GL.Normal3(New Vector3d(0, -1, 0))
        GL.Vertex3(+spscalesize1, -spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize2, -spscalesize1) : GL.Vertex3(+spscalesize1, -spscalesize2, -spscalesize1)
        GL.Normal3(New Vector3d(0, 0, -1))
        GL.Vertex3(+spscalesize2, -spscalesize1, -spscalesize2) : GL.Vertex3(+spscalesize2, -spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize1, -spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize1, -spscalesize1, -spscalesize2)
        GL.End()

        ' +X/+Y/-Z corner, id 58 = 2 + 56, the last of the 26 parts drawn; anything drawn after
        ' this method without its own LoadName would still be picked as 58.
        i = 58
        If selectsw = 1 Then GL.LoadName(i)
        If selectsw = 0 And i = ViewCube_SelectedPartId Then
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, spbackcolor)
        Else
            GL.Material(MaterialFace.FrontAndBack, MaterialParameter.Diffuse, Color.White)
        End If
        GL.Begin(BeginMode.Quads)
        GL.Normal3(New Vector3d(1, 0, 0))
        GL.Vertex3(+spscalesize2, +spscalesize1, -spscalesize2) : GL.Vertex3(+spscalesize2, +spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize2, +spscalesize2, -spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize1, -spscalesize1)
        GL.Normal3(New Vector3d(0, 1, 0))
        GL.Vertex3(+spscalesize2, +spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize2, -spscalesize1) : GL.Vertex3(+spscalesize2, +spscalesize2, -spscalesize1)
        GL.Normal3(New Vector3d(0, 0, -1))
        GL.Vertex3(+spscalesize1, +spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize2, +spscalesize2, -spscalesize2) : GL.Vertex3(+spscalesize2, +spscalesize1, -spscalesize2) : GL.Vertex3(+spscalesize1, +spscalesize1, -spscalesize2)
        ' The method returns with the diffuse material left at the last part's colour, no texture
        ' bound and the pushed name still on the stack.
        GL.End()

    End Sub
End Class
