Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Block input pages (LBlockForm, ArbBlockForm) and the Block menu's register and delete dialogs.
''' The dialogs are shown and driven through their controls and OK button.
''' </summary>
Public Class BlockFormTests

    ' The program saves blocks as XML, so two blocks are equal when their XML is.
    Private Shared Function Xml(Of T)(o As T) As String
        ' XmlSerializer writes only public read/write fields and properties, so this equality
        ' covers what the saved file keeps and ignores anything else on the objects.
        Dim sw As New StringWriter
        Dim xs As New XmlSerializer(GetType(T))
        xs.Serialize(sw, o)
        Return sw.ToString()
    End Function

    ''' <summary>
    ''' The values mix fractions such as 3.125 and 0.45 with a negative PlaceY, so the text boxes
    ''' must hand back each number exactly for the XML strings to match.
    ''' </summary>
    <Fact>
    Public Sub LBlockBasicPageGivesBackTheBlock()
        Dim src As New LBlock
        src.Name = "L型1"
        With src.LBK
            .B = 6.5 : .Sf = 0.45 : .L = 10 : .H = 5.2 : .Bp = 0.6 : .Hn = 0.25
            .FhBh = 1.1 : .FhTL = 0.8 : .FhT = 0.4 : .nF = 2 : .Ls = 4.25
        End With
        src.clR = 10 : src.clG = 192 : src.clB = 200 : src.clA = 0.5
        src.PlaceX = 1.5 : src.PlaceY = -2 : src.PlaceZ = 3.125
        Dim got As New LBlock
        Using f As New LBlockForm
            f.DataToControl_LBK(src)
            ' This is checked before reading back: with this data the Ls box is expected to be
            ' enabled, and Ls = 4.25 must then survive the round trip.
            Assert.True(f.As_TextBoxK_Ls.Enabled)
            f.ControlToData_LBK(got)
        End Using
        Assert.Equal(Xml(src), Xml(got))
    End Sub

    ' FTp 2 (なし) is stored whenever the three footing sizes are zero, as the caisson page does.
    <Theory>
    <InlineData(1, 1.2, 0.8, 0.3, 1)>
    <InlineData(0, 0, 0, 0, 2)>
    Public Sub LBlockFootingPageGivesBackTheFooting(ftp As Integer, fb As Double, fh As Double, fs As Double, stored As Integer)
        Dim src As New LBlock
        src.F.FTp = ftp : src.F.Fb = fb : src.F.Fh = fh : src.F.Fs = fs
        Dim got As New LBlock
        Using f As New LBlockForm
            f.DataToControl_F(src)
            f.ControlToData_F(got)
        End Using
        ' This is overwritten only after the round trip. In the second row src goes in with FTp 0
        ' and zero sizes and is compared as FTp 2, while the first row keeps FTp 1 on both sides.
        src.F.FTp = stored
        Assert.Equal(Xml(src.F), Xml(got.F))
    End Sub

    <Fact>
    Public Sub LBlockBackfillPageGivesBackTheLayersAndShowsHMinusBp()
        ' Three layers go in: R values 0, 10 and 20, the middle one with A 0.5, and one SlT entry
        ' each of 1.5, 1.55 and 1.6.
        Dim src As New LBlock
        src.LBK.H = 5.2 : src.LBK.Bp = 0.6
        For i As Integer = 0 To 2
            src.U.NZ.Add(New NakaUraZai With {.Name = "層" & i, .R = 10 * i, .G = 100, .B = 200, .A = If(i = 1, 0.5, 1.0)})
            src.U.NZ(i).SlT.Add(1.5 + i * 0.05)
        Next
        Dim got As New LBlock
        Using f As New LBlockForm
            f.DataToControl_U(src)
            ' 4.6 is H − Bp = 5.2 − 0.6. Double.Parse uses the current culture, so the label is
            ' read assuming '.' as the decimal separator.
            Assert.Equal(4.6, Double.Parse(f.LabelU_LTN.Text))
            f.ControlToData_U(got)
        End Using
        Assert.Equal(Xml(src.U), Xml(got.U))
    End Sub

    <Fact>
    Public Sub ArbBlockPageGivesBackTheBlock()
        Dim src As New ArbBlock
        src.Name = "任意1"
        src.ABK.L = 12.5 : src.ABK.Hk = 2
        ' The four points all have X = 0 and lie in the Y–Z plane. Only clR and clA of the colour
        ' are set, and the rest keep their defaults on both objects.
        src.ABK.Pnt.Add(New ArbBlockPoint With {.X = 0, .Y = 0, .Z = 0})
        src.ABK.Pnt.Add(New ArbBlockPoint With {.X = 0, .Y = 4.5, .Z = 0})
        src.ABK.Pnt.Add(New ArbBlockPoint With {.X = 0, .Y = 4.5, .Z = -3.25})
        src.ABK.Pnt.Add(New ArbBlockPoint With {.X = 0, .Y = 1, .Z = -3.25})
        src.clR = 192 : src.clA = 0.5
        src.PlaceX = 3 : src.PlaceY = 4 : src.PlaceZ = -5
        Dim got As New ArbBlock
        Using f As New ArbBlockForm
            f.DataToControl_ABK(src)
            f.ControlToData_ABK(got)
        End Using
        Assert.Equal(Xml(src), Xml(got))
    End Sub

    ' Every page of the new block must open; the backfill and fill grids read SlT of each layer.
    <Theory>
    <InlineData(0, GetType(Caisson))>
    <InlineData(1, GetType(LBlock))>
    <InlineData(2, GetType(SLBlock))>
    <InlineData(3, GetType(ArbBlock))>
    Public Sub RegisterAppendsOneBlockOfTheChosenTypeWhosePagesOpen(typeIndex As Integer, t As Type)
        ' One block already exists, so the new one must be appended at index 1 rather than
        ' replacing it.
        Dim r As New Root
        r.bi.Add(New ArbBlock With {.Name = "既存"})
        Using f As New BlockRegForm(r)
            ' cFlag must read 1 while the dialog is untouched and 0 after OK is accepted.
            Assert.Equal(1, f.cFlag)
            ' The InlineData rows fix the combo order: 0 Caisson, 1 LBlock, 2 SLBlock, 3 ArbBlock.
            f.ComboBoxType.SelectedIndex = typeIndex
            f.TextBoxName.Text = "新規"
            ' Show is needed because Button.PerformClick raises Click only when the button can be
            ' selected, which the button of a never-shown form cannot.
            f.Show()
            f.ButtonOK.PerformClick()
            Assert.Equal(0, f.cFlag)
        End Using
        Assert.Equal(2, r.bi.Count)
        Assert.IsType(t, r.bi(1))
        Assert.Equal("新規", r.bi(1).Name)

        ' b is declared As Object so that late binding reaches b.N or b.U on whichever concrete
        ' type came back.
        Dim b As Object = r.bi(1)
        ' A fresh caisson is expected to carry five layers in N.NZ, and a fresh L or SL block five
        ' in U.NZ. The ArbBlock branch only checks that its page loads without throwing.
        If typeIndex = 0 Then
            Using f As New CaissonForm
                f.DataToControl_CK(b) : f.DataToControl_CS(b) : f.DataToControl_H(b) : f.DataToControl_F(b) : f.DataToControl_N(b)
                f.ControlToData_N(b)
            End Using
            Assert.Equal(5, b.N.NZ.Count)
        ElseIf typeIndex = 1 Then
            Using f As New LBlockForm
                f.DataToControl_LBK(b) : f.DataToControl_F(b) : f.DataToControl_U(b)
                f.ControlToData_U(b)
            End Using
            Assert.Equal(5, b.U.NZ.Count)
        ElseIf typeIndex = 2 Then
            Using f As New SLBlockForm
                f.DataToControl_SLBK(b) : f.DataToControl_U(b)
                f.ControlToData_U(b)
            End Using
            Assert.Equal(5, b.U.NZ.Count)
        Else
            Using f As New ArbBlockForm
                f.DataToControl_ABK(b)
            End Using
        End If
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheCheckedBlocksAndListsTheirOldIndices()
        Dim r As New Root
        r.bi.Add(New Caisson With {.Name = "A"})
        r.bi.Add(New LBlock With {.Name = "B"})
        r.bi.Add(New SLBlock With {.Name = "C"})
        r.bi.Add(New ArbBlock With {.Name = "D"})
        Dim delList As List(Of Integer)
        Using f As New BlockDelForm(r)
            Assert.Equal(1, f.cFlag)
            f.CheckedListBox1.SetItemChecked(0, True)
            f.CheckedListBox1.SetItemChecked(2, True)
            f.Show()
            f.ButtonOK.PerformClick()
            Assert.Equal(0, f.cFlag)
            delList = f.DelList
        End Using
        Assert.Equal(New Integer() {0, 2}, delList.ToArray())
        Assert.Equal(2, r.bi.Count)
        Assert.IsType(Of LBlock)(r.bi(0))
        Assert.Equal("B", r.bi(0).Name)
        Assert.IsType(Of ArbBlock)(r.bi(1))
        Assert.Equal("D", r.bi(1).Name)
    End Sub

    ' The 延長一括変更 dialog answered with 全選択, the length and OK.
    Private Shared Function AllLengths(length As String) As Func(Of Form, Boolean)
        ' Narrowing f to LengthChgForm throws InvalidCastException if a different form is handed
        ' in. The three steps run in this order so that the typed length applies to the blocks
        ' already ticked.
        Return Function(f)
                   Dim l As LengthChgForm = f
                   l.Button4.PerformClick()
                   l.As_TextBox1.Text = length
                   l.Button1.PerformClick()
                   Return True
               End Function
    End Function

    ' ブロック > 延長一括変更: 全選択 ticks every block but caissons (and L-blocks with two
    ' buttresses), and OK gives the ticked ones the length.
    <Fact>
    Public Sub LengthChangeSetsTheTickedBlocksLength()
        ' Traced: 全選択 leaves out the caisson, which keeps L 8. It ticks the L-block with nF 1 and
        ' the ArbBlock, and both end at 7.5.
        Dim c As New Caisson With {.Name = "C"}
        c.CK.L = 8
        Dim lb As New LBlock With {.Name = "L"}
        lb.LBK.nF = 1
        ShowModel({c, lb, New ArbBlock With {.Name = "A"}})
        Dim m As MainForm = MainWindow()
        m.errorMB.Close()

        Menu("LengthChgMenuItem_Click", AllLengths("7.5"))

        Assert.Equal(8.0, CType(m.TALBEVELData.bi(0), Caisson).CK.L)
        Assert.Equal(7.5, CType(m.TALBEVELData.bi(1), LBlock).LBK.L)
        Assert.Equal(7.5, CType(m.TALBEVELData.bi(2), ArbBlock).ABK.L)
    End Sub

    ' Deleting the shown block leaves no page and no node selected; 延長一括変更 then only changes
    ' the lengths.
    <Fact>
    Public Sub LengthChangeAfterTheShownBlockIsDeleted()
        ' A unique name in the temp folder keeps runs apart. The file is deleted right after
        ' opening, since the assertions read the model from m.TALBEVELData.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".ifm")
        Dim r As New Root
        r.bi.Add(New ArbBlock With {.Name = "A"})
        r.bi.Add(New ArbBlock With {.Name = "B"})
        writeXML(file, r)
        ' OrElse tries Press with いいえ only when ChooseFile returns False for the form handed in.
        Menu("FOpenMenuItem_Click", Function(f) ChooseFile(f, file) OrElse Press(f, "いいえ"))
        IO.File.Delete(file)
        Dim m As MainForm = MainWindow()
        AnswerBoxes(Sub() m.TreeView1.SelectedNode = m.TreeView1.Nodes(0).Nodes(1).Nodes(0))

        Menu("BlockDelMenuItem_Click", Function(f)
                                           Dim d As BlockDelForm = f
                                           ' Item 1 is B, so only A remains, and Single below
                                           ' throws unless exactly one block is left.
                                           d.CheckedListBox1.SetItemChecked(1, True)
                                           d.ButtonOK.PerformClick()
                                           Return True
                                       End Function)
        Menu("LengthChgMenuItem_Click", AllLengths("6"))
        Assert.Equal(6.0, CType(m.TALBEVELData.bi.Single(), ArbBlock).ABK.L)
    End Sub

    ' MainForm reads the shown page back before it changes node; an empty name raises 名称エラー.
    <Fact>
    Public Sub EmptyNameOnTheBasicPageSetsEmptyNameFlag()
        Dim lb As New LBlock
        lb.LBK.nF = 1
        ' MainForm is built directly with one L-block that was given no name, and BlockNo 0 points
        ' at it as the only entry in bi.
        Using mf As New MainForm
            mf.TALBEVELData = New Root
            mf.TALBEVELData.bi.Add(lb)
            mf.TreeView1.Nodes(0).Nodes.Add("L型")
            mf.BlockNo = 0
            mf.Panel1.Tag = "TabPage1"
            ' The default LBlockForm instance from My.Forms is loaded rather than a new one; the
            ' assertions rely on ControlToData reading that instance.
            Global.IfcMakerTALBEVEL.My.MyProject.Forms.LBlockForm.DataToControl_LBK(lb)
            mf.ControlToData()
            Assert.Equal(1, mf.EmptyNameFlag)
            ' The node first added as L型 must now carry the empty name that was read back.
            Assert.Equal("", mf.TreeView1.Nodes(0).Nodes(0).Text)
        End Using
    End Sub

End Class
