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

    ''' <summary>The texts of the message boxes the test opened, each closed by a timer.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>The file name a file dialog gets before Open.</summary>
    Public FileToChoose As String

    ''' <summary>
    ''' Runs the test on the UI thread, in a new drawing, and rethrows what it throws. A timer closes
    ''' each modal dialog: a message box is closed and its text kept in Messages, a file dialog gets
    ''' FileToChoose and Open.
    ''' </summary>
    Public Sub OnUi(test As Action)
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Jobs.Add(Sub()
                         Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
                             Try
                                 Messages.Clear()
                                 AddHandler timer.Tick, AddressOf CloseDialogs
                                 timer.Start()
                                 Core.Application.DocumentManager.Add("acad.dwt")
                                 test()
                                 Idle()
                             Catch ex As Exception
                                 failure = ex
                             Finally
                                 done.Set()
                             End Try
                         End Using
                     End Sub)
            Assert.True(done.Wait(TimeSpan.FromMinutes(2)), "the test did not end")
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>Lets the host go idle once, as it does after each user action.</summary>
    Public Sub Idle()
        Using context As New ApplicationContext, timer As New System.Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, Sub() context.ExitThread()
            timer.Start()
            Application.Run(context)
        End Using
    End Sub

    Private Sub CloseDialogs(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
            Dim text = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(f)
            If text IsNot Nothing Then
                Messages.Add(text)
                f.Close()
            Else
                Dim all = AllControls(f)
                all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileToChoose
                all.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
            End If
        Next
    End Sub

    Private Function AllControls(c As Control) As List(Of Control)
        Dim all As New List(Of Control) From {c}
        For Each child As Control In c.Controls
            all.AddRange(AllControls(child))
        Next
        Return all
    End Function

    Friend ReadOnly Property Settings As TORTERIO.TelreNia.My.MySettings
        Get
            Return TORTERIO.TelreNia.My.MySettings.Default
        End Get
    End Property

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

    ''' <summary>The cloud's three crop boundaries as X min, X max, Y min, Y max, Z min, Z max.</summary>
    Public Function Box(pc As PointCloudEx) As Double()
        Dim x = pc.CroppingBoundaries(0).Vertices, y = pc.CroppingBoundaries(1).Vertices, z = pc.CroppingBoundaries(2).Vertices
        Return {x(0).X, x(1).X, y(0).Y, y(2).Y, z(0).Z, z(2).Z}
    End Function

    ''' <summary>A block reference inserted at the command line at "x,y,z", turned by degrees.</summary>
    Public Function Block(point As String, degrees As Integer) As BlockReference
        Dim appended As BlockReference = Nothing
        AddHandler Doc.Database.ObjectAppended, Sub(s, e) appended = TryCast(e.DBObject, BlockReference)
        Answer(point)
        Doc.SendStringToExecute("_-INSERT" & vbCr & "Camera.dwg" & vbCr & "_ROT" & vbCr & degrees & vbCr, False, False, True)
        Idle()
        Return appended
    End Function

    ''' <summary>PC - CAMERA, SEL with the block's handle typed at the prompt.</summary>
    Public Sub SelectCamera(p As UC_PointCloudControl, br As BlockReference)
        Answer(Hex(br.Handle.Value))
        p.CMD_CameraBlock_Select.PerformClick()
    End Sub
End Module
