Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Files of the program: the .ifm data file (XML of Root), the change check on IFCMAKER.EDT and
''' IFCMAKER.ORG, the import of the gravity-structure design system's file (.TJ3/.CJ3), the colour
''' table in the program folder and the volume file written beside the .ifc.
''' Write3DModelCSV is another part of this module, in its own file.
''' </summary>
Partial Public Module FileIO

    ''' <summary>
    ''' The colour table ships beside the exe and is saved back there. The application base is
    ''' the program folder (Application.StartupPath) when the program runs.
    ''' </summary>
    Private Function ColorFilePath() As String
        ' readColorXML and writeColorXML both build their path here, so the colour table is read
        ' from and saved to the same file, whatever the current directory is.
        Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ColorSetting.xml")
    End Function

    '----------------------------------------------------------------
    ' 概要: データファイル(.ifm)書き込み
    '----------------------------------------------------------------
    Public Sub writeXML(ByVal path As String, ByVal data As Root)
        Dim serializer As New XmlSerializer(GetType(Root))
        ' False overwrites an existing file rather than appending. UTF8Encoding(False) writes no
        ' byte order mark, and readXML still reads the file as UTF-8 because a StreamReader
        ' defaults to UTF-8. Write errors are not caught and reach the caller.
        Using sw As New StreamWriter(path, False, New System.Text.UTF8Encoding(False))
            serializer.Serialize(sw, data)
        End Using
    End Sub

    '----------------------------------------------------------------
    ' 概要: データファイル(.ifm)読み込み
    ' 戻り値: True=成功 False=XMLとして読めない(dataは変更しない)
    '----------------------------------------------------------------
    Public Function readXML(ByVal path As String, ByRef data As Root) As Boolean
        Dim serializer As New XmlSerializer(GetType(Root))
        ' Any exception (missing file, malformed XML, wrong root element) gives False. data is
        ' assigned only after Deserialize returns, so on failure it keeps its earlier value.
        Try
            Using sr As New StreamReader(path, True)
                data = CType(serializer.Deserialize(sr), Root)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '----------------------------------------------------------------
    ' 概要: データ更新チェック
    ' 戻り値: True=２つのファイルの内容が異なる
    '----------------------------------------------------------------
    Public Function chk_data(ByVal file1 As String, ByVal file2 As String) As Boolean
        ' Compares the whole text of both files, so any difference at all, even whitespace, counts
        ' as a change. A missing file throws to the caller instead of returning a result.
        Return File.ReadAllText(file1) <> File.ReadAllText(file2)
    End Function

    '----------------------------------------------------------------
    ' 概要: 重力式システムファイル(.TJ3/.CJ3)読み込み
    ' 書式: Shift_JIS のテキスト、1行1レコード、項目はカンマ区切り、空行は読み飛ばす
    '   BLOCK,種類,Tp,名称,単重,配置X,配置Y,配置Z    ブロックの始まり
    '     種類 CAISSON=ケーソン LBLOCK=L型 SLBLOCK=傾斜型L型 WAVE=直立消波 SECTION=任意形状
    '   DIM,寸法...      CAISSON: B,Sf,Sb,Kb,L,Sl,Sr,Kl,H,Bp,Hn,Up
    '                    LBLOCK : B,Sf,L,H,Bp,Hn,FhBh,FhTL,FhT,nF,Ls (nF=1,2)
    '                    SLBLOCK: B,Sf,SfVh,SfSb,L,H,Bp,Hn,FhSh,FhSb,FhT,nF,Ls (nF=1)
    '                    WAVE   : B,H,L (矩形の任意形状にする)
    '   ROOMB,幅...      CAISSON の室幅(法直方向)
    '   ROOML,幅...      CAISSON の室幅(法平方向)
    '   FOOT,FTp,Fb,Fh,Fs   フーチング(CAISSON, LBLOCK)
    '   FILL,名称,単重,層厚...   中詰材/裏込材の１層(隔室毎の層厚)
    '   PNT,X,Z          SECTION の断面構成点(延長1mあたり)
    ' 戻り値: True=成功 False=読めない(dataは変更しない)
    '----------------------------------------------------------------
    Public Function readTALBEVEL(ByVal path As String, ByRef data As Root) As Boolean
        ' Blocks are collected in a new Root and handed to data only after the last line is read.
        ' Every Return False therefore leaves data as the caller passed it.
        Dim r As New Root
        ' bk is the current block: the most recent BLOCK line. Every other record type is applied
        ' to it. Until the first BLOCK it is Nothing, so a DIM line matches no branch and is
        ' skipped, and the other record types throw and give False.
        Dim bk As BlockInfo = Nothing
        ' Invariant culture keeps "." as the decimal point whatever the system locale is.
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

        Try
            ' The whole file is read at once as Shift_JIS text. A read or decoding failure is
            ' caught below.
            For Each line As String In File.ReadAllLines(path, System.Text.Encoding.GetEncoding("shift_jis"))
                If line.Trim() = "" Then
                    Continue For
                End If
                ' Fields are split at every comma, so a name that holds a comma shifts the fields
                ' after it. Each field is trimmed, so spaces around commas are allowed.
                Dim f() As String = line.Split(","c)
                For i = 0 To f.Length - 1
                    f(i) = f(i).Trim()
                Next
                Select Case f(0)
                    Case "BLOCK"
                        ' Each BLOCK line starts a new block of the kind in field 1. An unknown
                        ' kind rejects the whole file.
                        Select Case f(1)
                            Case "CAISSON"
                                bk = New Caisson
                            Case "LBLOCK"
                                bk = New LBlock
                            Case "SLBLOCK"
                                bk = New SLBlock
                            Case "WAVE", "SECTION"
                                bk = New ArbBlock
                                ' 延長1mあたりの断面 (ArbBlockChgLength で延長を設定)
                                CType(bk, ArbBlock).ABK.L = 1.0
                                ' For WAVE, its DIM line later replaces this L with the length
                                ' from the file.
                                CType(bk, ArbBlock).ABK.Hk = 1
                            Case Else
                                Return False
                        End Select
                        ' A BLOCK line needs at least eight fields. Fewer, or a field that will
                        ' not parse, throws, and the file is rejected.
                        bk.Tp = Integer.Parse(f(2), inv)
                        bk.Name = f(3)
                        bk.Wt1 = Double.Parse(f(4), inv)
                        bk.PlaceX = Double.Parse(f(5), inv)
                        bk.PlaceY = Double.Parse(f(6), inv)
                        bk.PlaceZ = Double.Parse(f(7), inv)
                        ' The block is added to the list before its DIM, ROOMB, FOOT, FILL or PNT
                        ' lines arrive. Those later lines change the same object through bk.
                        r.bi.Add(bk)

                    Case "DIM"
                        ' Values are taken from field 1 on. Too few throws and rejects the file;
                        ' extra values are ignored.
                        Dim v As List(Of Double) = ToValues(f, 1)
                        If TypeOf bk Is Caisson Then
                            With CType(bk, Caisson).CK
                                .B = v(0) : .Sf = v(1) : .Sb = v(2) : .Kb = v(3)
                                .L = v(4) : .Sl = v(5) : .Sr = v(6) : .Kl = v(7)
                                .H = v(8) : .Bp = v(9) : .Hn = v(10) : .Up = v(11)
                            End With
                        ElseIf TypeOf bk Is LBlock Then
                            With CType(bk, LBlock).LBK
                                .B = v(0) : .Sf = v(1) : .L = v(2) : .H = v(3)
                                .Bp = v(4) : .Hn = v(5) : .FhBh = v(6) : .FhTL = v(7)
                                ' CInt rounds to the nearest whole number, so "2" or "2.0" gives
                                ' 2.
                                .FhT = v(8) : .nF = CInt(v(9)) : .Ls = v(10)
                                ' L型の扶壁数は 1 か 2 (LBlockForm の壁数リスト)
                                If .nF <> 1 AndAlso .nF <> 2 Then Return False
                            End With
                        ElseIf TypeOf bk Is SLBlock Then
                            With CType(bk, SLBlock).SLBK
                                .B = v(0) : .Sf = v(1) : .SfVh = v(2) : .SfSb = v(3)
                                .L = v(4) : .H = v(5) : .Bp = v(6) : .Hn = v(7)
                                .FhSh = v(8) : .FhSb = v(9) : .FhT = v(10) : .nF = CInt(v(11)) : .Ls = v(12)
                                ' 傾斜型L型の扶壁数は 1 のみ (SLBlockForm の壁数リスト)
                                If .nF <> 1 Then Return False
                            End With
                        ElseIf TypeOf bk Is ArbBlock Then
                            ' 直立消波ブロック: 幅B×高さHの矩形、延長L
                            With CType(bk, ArbBlock).ABK
                                ' Clearing makes DIM replace any PNT points read earlier for this
                                ' block. For B=2, H=3 the points run (0,0), (2,0), (2,3), (0,3),
                                ' counterclockwise in X-Z.
                                .Pnt.Clear()
                                .Pnt.Add(New ArbBlockPoint With {.X = 0.0, .Z = 0.0})
                                .Pnt.Add(New ArbBlockPoint With {.X = v(0), .Z = 0.0})
                                .Pnt.Add(New ArbBlockPoint With {.X = v(0), .Z = v(1)})
                                .Pnt.Add(New ArbBlockPoint With {.X = 0.0, .Z = v(1)})
                                .L = v(2)
                            End With
                        End If

                    Case "ROOMB"
                        ' Only a caisson accepts this record; on any other block the cast throws
                        ' and the file is rejected. Repeated ROOMB lines add up, and nB follows
                        ' the total.
                        With CType(bk, Caisson).CS
                            .Bs.AddRange(ToValues(f, 1))
                            .nB = .Bs.Count
                        End With

                    Case "ROOML"
                        ' Same as ROOMB, for the room widths in the other direction, with nL kept
                        ' equal to the count of Ls.
                        With CType(bk, Caisson).CS
                            .Ls.AddRange(ToValues(f, 1))
                            .nL = .Ls.Count
                        End With

                    Case "FOOT"
                        Dim v As List(Of Double) = ToValues(f, 1)
                        Dim ft As Footing
                        ' Any block that is not a caisson is treated as an L block. On a sloped L
                        ' block or an arbitrary section the cast throws and the file is rejected.
                        If TypeOf bk Is Caisson Then
                            ft = CType(bk, Caisson).F
                        Else
                            ft = CType(bk, LBlock).F
                        End If
                        ft.FTp = CInt(v(0)) : ft.Fb = v(1) : ft.Fh = v(2) : ft.Fs = v(3)

                    ' Each FILL line adds one fill layer, kept in file order.
                    Case "FILL"
                        Dim nu As NakaUra
                        If TypeOf bk Is Caisson Then
                            nu = CType(bk, Caisson).N
                            ' 層厚は隔室毎
                            nu.SlTSw = 1
                        ElseIf TypeOf bk Is LBlock Then
                            ' On an arbitrary section block the SLBlock cast below throws, so FILL
                            ' there rejects the file.
                            nu = CType(bk, LBlock).U
                        Else
                            nu = CType(bk, SLBlock).U
                        End If
                        Dim z As New NakaUraZai
                        z.Name = f(1)
                        z.Ng = Double.Parse(f(2), inv)
                        ' Thicknesses from field 3 on, with no fixed count; for a caisson there is
                        ' one per room.
                        z.SlT.AddRange(ToValues(f, 3))
                        nu.NZ.Add(z)

                    Case "PNT"
                        Dim v As List(Of Double) = ToValues(f, 1)
                        ' Points are appended in file order after any rectangle set by DIM. A
                        ' block of another kind fails the cast.
                        CType(bk, ArbBlock).ABK.Pnt.Add(New ArbBlockPoint With {.X = v(0), .Z = v(1)})

                    ' Any unrecognised record type rejects the whole file.
                    Case Else
                        Return False
                End Select
            Next
        Catch ex As Exception
            ' Parse errors, missing fields and failed casts all end here, so the caller sees only
            ' False.
            Return False
        End Try

        data = r
        Return True
    End Function

    ''' <summary>
    ''' Fields from index start on as numbers; a field that is not a number throws.
    ''' </summary>
    Private Function ToValues(ByVal f() As String, ByVal start As Integer) As List(Of Double)
        ' A start index past the last field gives an empty list.
        Dim v As New List(Of Double)
        For i = start To f.Length - 1
            v.Add(Double.Parse(f(i), Globalization.CultureInfo.InvariantCulture))
        Next
        Return v
    End Function

    '----------------------------------------------------------------
    ' 概要: モデル色設定ファイル読み込み(プログラムフォルダ)
    '----------------------------------------------------------------
    Public Function readColorXML(ByRef data As Color_Root) As Boolean
        Dim serializer As New XmlSerializer(GetType(Color_Root))
        ' Same pattern as readXML: False on any failure, and data is assigned only on success.
        Try
            Using sr As New StreamReader(ColorFilePath(), True)
                data = CType(serializer.Deserialize(sr), Color_Root)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    '----------------------------------------------------------------
    ' 概要: モデル色設定ファイル書き込み(プログラムフォルダ)
    '----------------------------------------------------------------
    Public Sub writeColorXML(ByVal data As Color_Root)
        Dim serializer As New XmlSerializer(GetType(Color_Root))
        ' Overwrites the table in the program folder, UTF-8 with no byte order mark. A failure to
        ' write, such as a read-only folder, is not caught.
        Using sw As New StreamWriter(ColorFilePath(), False, New System.Text.UTF8Encoding(False))
            serializer.Serialize(sw, data)
        End Using
    End Sub

    '----------------------------------------------------------------
    ' 概要: 体積ファイル(<base>_volume.csv)書き込み
    '       CalVolume 後のレイヤ毎のブロック名、レイヤ名、体積、重心
    '----------------------------------------------------------------
    Public Sub writeVolume(ByVal Plt As AsPltParts, ByVal path As String)
        ' Shift_JIS, like the input file. An existing file at path is overwritten.
        Using sw As New StreamWriter(path, False, System.Text.Encoding.GetEncoding("shift_jis"))
            sw.WriteLine("ブロック名,レイヤー名,体積(m3),重心X,重心Y,重心Z")
            ' One row per layer. LayerVolume and LayerGravity are read at the same index i, so
            ' each needs at least Layer.Count entries.
            For i As Integer = 0 To Plt.Layer.Count - 1
                ' BlockNo はブロックの Block 内の位置(1から)
                sw.WriteLine(Plt.Block(Plt.Layer(i).BlockNo - 1).Name & "," &
                             Plt.Layer(i).Name & "," &
                             Format(Plt.LayerVolume(i), "0.000") & "," &
                             Format(Plt.LayerGravity(i).X, "0.000") & "," &
                             Format(Plt.LayerGravity(i).Y, "0.000") & "," &
                             Format(Plt.LayerGravity(i).Z, "0.000"))
            Next
        End Using
    End Sub

End Module
