' Test helpers: one UI thread for every test, a new drawing, the panel in the palette window,
' prompt answers, the command line's output and the closing of modal dialogs.
Imports System.Reflection
Imports System.Threading

Public Module Host
    Private ReadOnly Jobs As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = StartUi()

    Private Function StartUi() As Thread
        Dim t As New Thread(Sub()
                                For Each job In Jobs.GetConsumingEnumerable
                                    job()
                                Next
                            End Sub) With {.IsBackground = True}
        t.Start()
        Return t
    End Function

    ''' <summary>Runs the test on the UI thread, in a new drawing, and rethrows what it throws.</summary>
    Public Sub OnUi(test As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Jobs.Add(Sub()
                         Try
                             Core.Application.DocumentManager.Add("acad.dwt")
                             test()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public ReadOnly Property Doc As Document
        Get
            Return Core.Application.DocumentManager.MdiActiveDocument
        End Get
    End Property

    ''' <summary>TelreNiaLoad as AutoCAD runs it, then the panel found in the palette window.</summary>
    Public Function LoadPanel() As UC_PointCloudControl
        AppLoad.Commands.TelreNiaLoad()
        Return Application.OpenForms.OfType(Of Autodesk.AutoCAD.Windows.PaletteSet).Single.Controls.OfType(Of UC_PointCloudControl).Single
    End Function

    Public Function Open(Of T As DBObject)(id As ObjectId) As T
        Return DirectCast(id.Database.TransactionManager.StartTransaction.GetObject(id, Autodesk.AutoCAD.DatabaseServices.OpenMode.ForRead), T)
    End Function

    Public Sub PressEnter(box As TextBox, text As String)
        box.Text = text
        Raise(box, "OnKeyUp", New KeyEventArgs(Keys.Enter))
    End Sub

    Public Sub ScrollTo(bar As ScrollBar, value As Integer)
        bar.Value = value
        Raise(bar, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, value))
    End Sub

    ''' <summary>True when the box accepts the typed character.</summary>
    Public Function Accepts(box As TextBox, c As Char) As Boolean
        Dim e As New KeyPressEventArgs(c)
        Raise(box, "OnKeyPress", e)
        Return Not e.Handled
    End Function

    Private Sub Raise(c As Control, method As String, e As EventArgs)
        c.GetType.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    ''' <summary>The lines typed at the command line's next prompts.</summary>
    Public Sub Answer(ParamArray lines As String())
        Console.SetIn(New StringReader(String.Join(vbLf, lines) & vbLf))
    End Sub

    ''' <summary>What the command line shows from now on.</summary>
    Public Function CommandLine() As StringWriter
        Dim w As New StringWriter
        Console.SetOut(w)
        Return w
    End Function

    ''' <summary>A point file in the stand-in's format, one "x y z" a line.</summary>
    Public Function CloudFile(ParamArray points As String()) As String
        Dim file = Path.Combine(Path.GetTempPath, Guid.NewGuid.ToString("N") & ".rcp")
        IO.File.WriteAllLines(file, points)
        Return file
    End Function

    ''' <summary>PC - INSERT with this file; returns the inserted cloud.</summary>
    Public Function InsertCloud(p As UC_PointCloudControl, file As String) As PointCloudEx
        p.TXT_PointCloud_FullFileName.Text = file
        p.CMD_PointCloudInsert.PerformClick()
        Return Open(Of PointCloudEx)(p.PCObjectIDs(0))
    End Function

    ''' <summary>
    ''' Runs the action; a timer closes each modal dialog it opens: a message box is closed and its
    ''' text kept, a file dialog gets the file name and Open.
    ''' </summary>
    Public Function Dialogs(action As Action, Optional fileName As String = Nothing) As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                           Dim text = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)
                                           If text IsNot Nothing Then
                                               texts.Add(text)
                                               f.Close()
                                           Else
                                               Dim all = AllControls(f)
                                               all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = fileName
                                               all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function

    Private Function AllControls(c As Control) As List(Of Control)
        Dim all As New List(Of Control) From {c}
        For Each child As Control In c.Controls
            all.AddRange(AllControls(child))
        Next
        Return all
    End Function
End Module
