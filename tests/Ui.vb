' Test helpers: the program's default Form1 behind the licence gate, events raised as the controls
' raise them, and the modal boxes closed by the test itself.
Imports System.Reflection
Imports spintarget

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Ui
    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    ' Titles of the boxes the closer has closed; a file dialog gets FileToOpen instead.
    Public ReadOnly Boxes As New List(Of String)
    Public FileToOpen As String
    <ThreadStatic> Private mCloser As Timer

    ' The default Form1 with LoadApp taken off its Load event and the licence flag set, on an
    ' empty table with the designer's settings.
    Function Form1Behind() As Form1
        Dim f As Form1 = My.MyProject.Forms.Form1
        RemoveHandler f.Load, CType([Delegate].CreateDelegate(GetType(EventHandler), f, GetType(Form1).GetMethod("LoadApp", Hidden)), EventHandler)
        GetType(Form1).GetField("mIslicenseOK", Hidden).SetValue(f, True)
        StartCloser()
        Raise(f.btnRaz, "OnClick", EventArgs.Empty)
        f.nrcMinNumeros.Value = 6
        f.nrcMaxNumeros.Value = 6
        Form1.nbTableauPlein = 6
        f.lstHistorique.Items.Clear()
        Return f
    End Function

    Sub StartCloser()
        Boxes.Clear()
        If mCloser IsNot Nothing Then Return
        mCloser = New Timer With {.Interval = 100}
        AddHandler mCloser.Tick, AddressOf CloseBoxes
        mCloser.Start()
    End Sub

    Private Sub CloseBoxes(sender As Object, e As EventArgs)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf box Is Form1 OrElse TypeOf box Is FrmDemandeLicence Then Continue For
            If FileToOpen IsNot Nothing AndAlso box.Controls.OfType(Of ComboBox).Any() Then
                box.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileToOpen
                FileToOpen = Nothing
                box.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
            Else
                Boxes.Add(box.Text)
                box.Close()
            End If
        Next
    End Sub

    Sub Raise(control As Object, onEvent As String, args As EventArgs)
        control.GetType().GetMethod(onEvent, Hidden).Invoke(control, {args})
    End Sub

    Function FieldOf(Of T)(target As Object, field As String) As T
        Return CType(target.GetType().GetField(field, Hidden).GetValue(target), T)
    End Function

    Sub Play(f As Form1, ParamArray numbers As Integer())
        For Each n As Integer In numbers
            GetType(Form1).GetMethod("declencheurs_numeros", Hidden).Invoke(f, {n})
        Next
    End Sub

    ' Clicks the table picture at a fraction of its size.
    Sub ClickTable(f As Form1, relX As Double, relY As Double)
        Dim size As Size = f.PicTapis.ClientSize
        Raise(f.PicTapis, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, CInt(size.Width * relX), CInt(size.Height * relY), 0))
    End Sub

    ' Runs the thread's messages until the condition holds or the time is up.
    Function PumpUntil(condition As Func(Of Boolean), milliseconds As Integer) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While Not condition() AndAlso watch.ElapsedMilliseconds < milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return condition()
    End Function
End Module
