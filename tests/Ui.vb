Imports System.IO
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Runs every test's WinForms work on one UI thread, and answers the modal dialogs the program
''' opens, in the order the test queued the answers; a dialog with no queued answer is closed with
''' its first button (message boxes) or Cancel. Every message box's text is kept in Messages.
''' </summary>
Public Module Ui
    Public Messages As New List(Of String)
    Public Dialogs As New List(Of String)
    Private ctl As Control
    Private pending As New Queue(Of Action(Of Form))
    Private handled As New HashSet(Of Form)
    Private Const Flags As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance

    Private Sub Init()
        If ctl IsNot Nothing Then Return
        Directory.SetCurrentDirectory(Path.GetDirectoryName(GetType(Form1).Assembly.Location))
        Dim ready As New ManualResetEvent(False)
        Dim t As New Thread(Sub()
                                ctl = New Control()
                                ctl.CreateControl()
                                Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
                                AddHandler tm.Tick, AddressOf Tick
                                tm.Start()
                                ready.Set()
                                Application.Run()
                            End Sub)
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        ready.WaitOne()
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not f.Modal OrElse Not f.Visible OrElse handled.Contains(f) Then Continue For
            handled.Add(f)
            Dim shown As Form = f
            AddHandler f.VisibleChanged, Sub() If Not shown.Visible Then handled.Remove(shown)
            Dim boxType = GetType(MessageBox).GetNestedType("MessageBoxForm", Flags)
            Dialogs.Add(f.Text)
            If f.GetType() Is boxType Then Messages.Add(CStr(boxType.GetField("msgbox_text", Flags).GetValue(f)))
            Dim h As Action(Of Form) = If(pending.Count > 0, pending.Dequeue(), Nothing)
            ' Answered after this Tick returns, so that a dialog the answer opens is answered too.
            ctl.BeginInvoke(New MethodInvoker(Sub()
                                                  If h IsNot Nothing Then
                                                      h(shown)
                                                  ElseIf shown.GetType() Is boxType Then
                                                      shown.Controls.OfType(Of Button)().First().PerformClick()
                                                  Else
                                                      shown.Close()
                                                  End If
                                              End Sub))
        Next
    End Sub

    ''' <summary>Runs a test body on the UI thread; its exceptions and failed asserts come back here.</summary>
    Public Sub Run(body As Action)
        Init()
        Dim err As Exception = Nothing
        Dim done = ctl.BeginInvoke(New MethodInvoker(Sub()
                                                         Try
                                                             body()
                                                         Catch ex As Exception
                                                             err = ex
                                                         End Try
                                                     End Sub))
        If Not done.AsyncWaitHandle.WaitOne(20000) Then Throw New TimeoutException(String.Join(" / ", Dialogs))
        pending.Clear()
        If err IsNot Nothing Then ExceptionDispatchInfo.Capture(err).Throw()
    End Sub

    ''' <summary>Queues the answers to the next dialogs, in order.</summary>
    Public Sub Answer(ParamArray handlers As Action(Of Form)())
        For Each h In handlers
            pending.Enqueue(h)
        Next
    End Sub

    Public Function Member(obj As Object, name As String) As Object
        Dim f = obj.GetType().GetField(name, Flags)
        If f IsNot Nothing Then Return f.GetValue(obj)
        Return obj.GetType().GetProperty(name, Flags).GetValue(obj)
    End Function

    Public Function Find(Of T As Control)(owner As Control, name As String) As T
        Return CType(owner.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>Raises a control's protected event method, as the window system does.</summary>
    Public Sub Raise(c As Control, method As String, args As EventArgs)
        GetType(Control).GetMethod(method, Flags).Invoke(c, New Object() {args})
    End Sub

    Public Sub Mouse(c As Control, method As String, x As Integer, y As Integer)
        Raise(c, method, New MouseEventArgs(MouseButtons.Left, 1, x, y, 0))
    End Sub

    Public Sub DoubleClickAt(c As Control, x As Integer, y As Integer)
        Mouse(c, "OnMouseMove", x, y)
        Mouse(c, "OnMouseDown", x, y)
        Mouse(c, "OnMouseUp", x, y)
        Raise(c, "OnDoubleClick", EventArgs.Empty)
    End Sub

    Public Sub Click(menu As Object)
        CType(menu, MenuItem).PerformClick()
    End Sub

    ''' <summary>Starts the program as a user does: Form1 shown, the registration dialog cancelled.</summary>
    Public Function Start() As Form1
        File.Delete("IMPFREQ.TEX")
        Messages.Clear()
        Dialogs.Clear()
        Answer(AddressOf Cancel)
        Dim f As New Form1()
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' Disposes the dialogs Form1 owns or keeps while Form1 is alive: Mono's finalizer of an owned
    ''' dialog touches its owner, and throws once the owner is disposed.
    ''' </summary>
    Public Sub Release(f As Form1)
        For Each d In f.OwnedForms.Concat({CType(Member(f, "usetoroku"), Form), CType(Member(f, "dlgrlcSet"), Form)}).ToList()
            d.Dispose()
        Next
    End Sub

    Public Sub Finish(f As Form1)
        Release(f)
        f.Close()
    End Sub

    Public Sub Cancel(f As Form)
        f.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>The element dialog: picks the element, types the value, Enter, picks the unit, OK.</summary>
    Public Function Element(kind As String, value As String, Optional unit As String = Nothing) As Action(Of Form)
        Return Sub(d)
                   Find(Of Button)(d, kind).PerformClick()
                   Dim i = Array.IndexOf({"Resistor", "Coil", "Condenser"}, kind)
                   If i >= 0 Then
                       Dim box = Find(Of TextBox)(d, {"resistance", "inductance", "capacity"}(i))
                       box.Text = value
                       Dim seen = Messages.Count
                       Raise(box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                       ' A refusal's message box means the dialog closed itself.
                       If Messages.Count > seen Then Return
                       If unit IsNot Nothing Then Find(Of ComboBox)(d, {"r_unit", "l_unit", "c_unit"}(i)).SelectedItem = unit
                   End If
                   Find(Of Button)(d, "btnOK").PerformClick()
               End Sub
    End Function

    ''' <summary>The file dialog: types the path into its file name box and presses Open or Save.</summary>
    Public Function Choose(path As String) As Action(Of Form)
        Return Sub(d)
                   d.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso Not c.Text.StartsWith("テキスト文書")).Text = path
                   d.Controls.OfType(Of Button)().First(Function(b) b.Text = "Open" OrElse b.Text = "Save").PerformClick()
               End Sub
    End Function

    Public Function Cell(col As Integer, row As Integer) As Point
        Return New Point(80 + 76 * col + 36, 100 + 40 * row + 16)
    End Function

    Public Sub Place(f As Form1, col As Integer, row As Integer, kind As String, value As String, Optional unit As String = Nothing)
        Answer(Element(kind, value, unit))
        Dim p = Cell(col, row)
        DoubleClickAt(Member(f, "PictureBox1"), p.X, p.Y)
    End Sub

    ''' <summary>A vertical line in the gap right of the cell (col = -1: the left strip), joining row - 1 and row.</summary>
    Public Sub Line(f As Form1, col As Integer, row As Integer)
        DoubleClickAt(Member(f, "PictureBox1"), 80 + 76 * col + 74, 100 + 40 * row + 10)
    End Sub

    Public Sub Calc(f As Form1)
        CType(Member(f, "imp_calc"), Button).PerformClick()
    End Sub

    Public Function Result(f As Form1) As String
        Return String.Join(" ", {"imp_rl_lbl", "imp_rl_unit", "kyosu_unit", "imp_ig_lbl", "imp_ig_unit", "abs_imp_lbl", "abs_imp_unit", "isou_kaku"}.Select(Function(n) CType(Member(f, n), Label).Text))
    End Function
End Module
