Imports System.Reflection

''' <summary>
''' Runs the program's jobs as a user does: the main window is the program's own (default)
''' instance, shown once as the start shows it, in evaluation mode; a menu job runs its handler,
''' and a timer answers the modal boxes it opens.
''' </summary>
Public Module Ui
    ''' <summary>
    ''' Runs job while a timer hands each modal box to answer, after the tick so that a box the
    ''' answer opens gets ticks too; a box that answer leaves (False) is closed. Gives the boxes
    ''' as "title:text".
    ''' </summary>
    Public Function AnswerBoxes(job As Action, Optional answer As Func(Of Form, Boolean) = Nothing) As List(Of String)
        Dim shown As New List(Of String)
        Dim done As New HashSet(Of Form)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not f.Visible OrElse Not f.Modal OrElse Not done.Add(f) Then Continue For
                    shown.Add(f.Text & ":" & If(TypeOf f Is MessageBoxEX, CType(f, MessageBoxEX).message2, ""))
                    f.BeginInvoke(New MethodInvoker(
                        Sub()
                            Try
                                If answer Is Nothing OrElse Not answer(f) Then f.Close()
                            Catch ex As Exception
                                ' Kept as a box, so that the job's asserts fail, not the run.
                                shown.Add("!" & ex.ToString())
                                f.Close()
                            End Try
                        End Sub))
                Next
            End Sub
        t.Start()
        Try
            job()
        Finally
            t.Dispose()
        End Try
        Return shown
    End Function

    ''' <summary>
    ''' A file dialog: types the folder of path into its file name box and presses 開く/保存 to go
    ''' there (Mono's dialog takes no full path while it shows its Desktop), then the file name.
    ''' </summary>
    Public Function ChooseFile(f As Form, path As String) As Boolean
        Dim name = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
        If name Is Nothing Then Return False
        For Each part In {IO.Path.GetDirectoryName(path), IO.Path.GetFileName(path)}
            name.Text = part
            CType(f.AcceptButton, Button).PerformClick()
        Next
        Return True
    End Function

    ''' <summary>
    ''' Presses the button of a box that carries text.
    ''' </summary>
    Public Function Press(f As Form, text As String) As Boolean
        f.Controls.OfType(Of Button).First(Function(b) b.Text = text).PerformClick()
        Return True
    End Function

    Public Function MainWindow() As MainForm
        Dim m As MainForm = IfcMakerTALBEVEL.My.MyProject.Forms.MainForm
        If Not m.Visible Then
            AnswerBoxes(AddressOf m.Show)
            ' Load takes appPath from Application.StartupPath, which is the exe's folder when the
            ' program starts and the host's folder under the test host: the program's folder takes
            ' its place, with the baseline Load wrote there.
            m.appPath = IfcMakerTALBEVEL.My.MyProject.Application.Info.DirectoryPath
            Environment.CurrentDirectory = m.appPath
            IO.File.Copy(Application.StartupPath & "/IFCMAKER.ORG", m.appPath & "/IFCMAKER.ORG", True)
        End If
        Return m
    End Function

    ''' <summary>
    ''' Runs the main window's handler of a menu item (or button) as its click does.
    ''' </summary>
    Public Function Menu(handler As String, Optional answer As Func(Of Form, Boolean) = Nothing, Optional sender As Object = Nothing) As List(Of String)
        Dim m As MainForm = MainWindow()
        Dim h As MethodInfo = GetType(MainForm).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance)
        Return AnswerBoxes(Sub() h.Invoke(m, {sender, EventArgs.Empty}), answer)
    End Function

    ''' <summary>
    ''' A new project of these blocks, shown by the main window's モデル表示 button (Button1) with
    ''' 部材分割 (CheckBox1) set to split: the parts the 3D view holds.
    ''' </summary>
    Public Function ShowModel(blocks As IEnumerable(Of BlockInfo), Optional split As Boolean = True) As AsPltParts
        Dim m As MainForm = MainWindow()
        Menu("FNewMenuItem_Click", Function(f) Press(f, "いいえ"))
        m.TALBEVELData.bi.AddRange(blocks)
        m.CheckBox1.Checked = split
        Menu("Button1_Click")
        Application.DoEvents()
        Return GetType(ModelView).GetField("PltParts", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(IfcMakerTALBEVEL.My.MyProject.Forms.ModelView)
    End Function
End Module
