<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shows the real frmMain, so Load runs as at a start, and answers every modal box it raises:
''' a DialogResult clicks that button, a String is typed into the dialog's text field (a file
''' name or an input) and accepted, an Action(Of Form) works the dialog itself. A box with no
''' answer queued gets OK.
''' </summary>
Friend NotInheritable Class Driver
    Implements IDisposable

    ''' <summary>
    ''' The frmMain under test. New shows it, so its Load runs, and Dispose disposes it.
    ''' </summary>
    Public ReadOnly Form As ColorMapEditor.frmMain
    ''' <summary>
    ''' Answers are used first in, first out, one for each visible box per tick. Queue them before
    ''' the step that raises the box. That step blocks in its modal loop until a tick answers it.
    ''' </summary>
    Public ReadOnly Answers As New Queue(Of Object)
    Public ReadOnly Boxes As New List(Of String)   'the text of every box answered, in order
    ''' <summary>
    ''' Tick runs on the thread that shows the boxes, so it also fires inside their modal loops.
    ''' That is what lets a blocked ShowDialog or MessageBox get answered.
    ''' </summary>
    Private ReadOnly tmrAnswer As New Timer With {.Interval = 30}

    ''' <param name="saved">sets My.Settings as a previous close left them; the defaults otherwise</param>
    Public Sub New(Optional ByVal saved As Action(Of ColorMapEditor.My.MySettings) = Nothing)
        ' Reload drops any in-memory setting changes left by an earlier test. The saved callback
        ' then overrides values before Load reads them.
        ColorMapEditor.My.MySettings.Default.Reload()
        If saved IsNot Nothing Then saved(ColorMapEditor.My.MySettings.Default)
        AddHandler tmrAnswer.Tick, AddressOf Answer
        ' The timer starts before the form is built, so boxes raised during Load, such as the
        ' trial notice, are answered as well.
        tmrAnswer.Start()
        Form = New ColorMapEditor.frmMain
        Form.Show()
        Application.DoEvents()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        ' Answering a box closes it and changes OpenForms, so the loop walks a snapshot array
        ' instead.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f Is Form OrElse Not f.Visible Then Continue For
            ' If the box's type has a non-public instance field msgbox_text, its value is
            ' recorded. Otherwise the texts of its top-level labels are joined with line feeds, as
            ' for the version dialog.
            Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Boxes.Add(If(fi Is Nothing, String.Join(vbLf, f.Controls.OfType(Of Label).Select(Function(l) l.Text)), CStr(fi.GetValue(f))))
            ' A box with nothing queued gets OK, so a test only queues answers that matter.
            Dim answer As Object = If(Answers.Count > 0, Answers.Dequeue(), DialogResult.OK)
            If TypeOf answer Is Action(Of Form) Then
                CType(answer, Action(Of Form))(f)
            ElseIf TypeOf answer Is String Then
                ' A String answer goes into the first editable ComboBox (DropDown style) found
                ' depth-first, else the first TextBox. The box must have one of them and an
                ' AcceptButton, which is then clicked.
                Dim field As Control = Find(f, Function(c) TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
                If field Is Nothing Then field = Find(f, Function(c) TypeOf c Is TextBox)
                field.Text = CStr(answer)
                CType(f.AcceptButton, Button).PerformClick()
            Else
                ' The button is matched by the enum's name: DialogResult.Yes gives "Yes". If no
                ' button has that caption, DialogResult is set directly, which also closes a modal
                ' form.
                Dim btn As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text = answer.ToString())
                If btn Is Nothing Then f.DialogResult = CType(answer, DialogResult) Else btn.PerformClick()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Depth-first pre-order search of the control tree; it returns the first match or Nothing.
    ''' </summary>
    Private Shared Function Find(ByVal parent As Control, ByVal match As Func(Of Control, Boolean)) As Control
        For Each c As Control In parent.Controls
            If match(c) Then Return c
            Dim found As Control = Find(c, match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    '非公開のハンドラー・フィールド（リフレクション）
    Public Function Invoke(ByVal name As String, ParamArray args() As Object) As Object
        ' The name must be a non-public instance method of frmMain. Arguments are passed
        ' positionally, so their count and types must fit its signature.
        Return GetType(ColorMapEditor.frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, args)
    End Function

    Public Function Field(ByVal name As String) As Object
        Return GetType(ColorMapEditor.frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form)
    End Function

    Public Sub Open(ByVal path As String)
        ' The path goes first, then frmMain as sender and empty event args, the order
        ' prcOpenColorMapFile takes here.
        Invoke("prcOpenColorMapFile", path, Form, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Fills the value and the four colour fields, then clicks Add, the same path a user takes.
    ''' </summary>
    Public Sub Add(ByVal value As String, ByVal a As Integer, ByVal r As Integer, ByVal g As Integer, ByVal b As Integer)
        Form.txtValue.Text = value
        Form.nudAlfa.Value = a
        Form.nudR.Value = r
        Form.nudG.Value = g
        Form.nudB.Value = b
        Form.btnListItemAdd.PerformClick()
    End Sub

    '一覧の各行（"値 α R G B"）
    Public Function Rows() As String()
        ' Each row is its sub-item texts joined by spaces: value, then α, R, G, B, e.g. "10 255 0
        ' 0 0".
        Return Form.lstvColorBorder.Items.Cast(Of ListViewItem) _
            .Select(Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
    End Function

    Public Shared Function TempFile(ByVal name As String, ParamArray lines() As String) As String
        ' Each call gets its own GUID folder, so fixed names never clash between tests.
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Dim path As String = IO.Path.Combine(folder, name)
        ' With no lines only the path is returned and no file is made; this serves as an output
        ' path for a save.
        If lines.Length > 0 Then IO.File.WriteAllLines(path, lines)
        Return path
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The form is disposed first and pending messages are pumped, so boxes raised while
        ' closing are still answered before the timer goes.
        Form.Dispose()
        Application.DoEvents()
        tmrAnswer.Dispose()
    End Sub

End Class
