Imports System.Reflection

''' <summary>Runs the program's forms in a test: shows FrmMain, pumps messages, answers dialogs.</summary>
Public Module Gui

    Public Sub Pump(ByVal ms As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While sw.ElapsedMilliseconds < ms
    End Sub

    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal ms As Integer = 10000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do Until cond()
            If sw.ElapsedMilliseconds > ms Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
        Return True
    End Function

    ''' <summary>Shows a new FrmMain and waits until the piano has drawn its keys.</summary>
    Public Function ShowMain() As FrmMain
        Dim f As New FrmMain
        f.Show()
        Assert.True(WaitFor(Function() Key(f, 60) IsNot Nothing), "piano keys were not drawn")
        Return f
    End Function

    ''' <summary>Closes the form and detaches it from CadenzoDLL's shared events.</summary>
    Public Sub CloseMain(ByVal f As FrmMain)
        f.Close()
        f.Dispose()
        f.CaDLL1 = Nothing
        Pump(50)
    End Sub

    Public Function GetField(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(o)
    End Function

    Public Function CallPrivate(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return o.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(o, args)
    End Function

    ''' <summary>The piano key of a MIDI note (36 to 84).</summary>
    Public Function Key(ByVal f As FrmMain, ByVal note As Integer) As PictureBox
        Return CType(GetField(f.CaDLL1, "picTasten"), PictureBox())(note - 36)
    End Function

    Public Sub MouseKey(ByVal f As FrmMain, ByVal note As Integer, ByVal down As Boolean)
        CallPrivate(f.CaDLL1, If(down, "picTaste_MouseDown", "picTaste_MouseUp"), Key(f, note), New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    ''' <summary>A live key: pressed, then released.</summary>
    Public Sub Tap(ByVal f As FrmMain, ByVal note As Byte)
        f.CaDLL1.PlayNote(note, 100)
        f.CaDLL1.PlayNote(note, 0)
    End Sub

    ''' <summary>Lines that the stand-in synthesizer got after mark (a length of its file).</summary>
    Public Function SynthLines(Optional ByVal mark As Long = 0) As String()
        Dim path As String = Environment.GetEnvironmentVariable("WINMM_STUB_OUT")
        If Not IO.File.Exists(path) Then Return New String() {}
        Dim text As String = IO.File.ReadAllText(path)
        Return text.Substring(CInt(mark)).Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Public Function SynthMark() As Long
        Return SynthLines().Sum(Function(l) l.Length + 1)
    End Function

    ''' <summary>Plays a line of hex bytes on the stand-in keyboard.</summary>
    Public Sub KeyboardSend(ByVal hex As String)
        IO.File.AppendAllText(Environment.GetEnvironmentVariable("WINMM_STUB_IN"), hex & ControlChars.Lf)
    End Sub

    Public Function TempFile(ByVal name As String) As String
        Return IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString("N") & name)
    End Function
End Module

''' <summary>
''' Answers the modal dialogs that open while it lives: records each (caption: text) in Seen and
''' hands the form to Answer, which closes it; by default with Cancel.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Public Answer As Action(Of Form) = Sub(f) f.DialogResult = DialogResult.Cancel
    Private ReadOnly handled As New List(Of Form)
    Private WithEvents tmr As New Timer With {.Interval = 30, .Enabled = True}

    Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.Modal AndAlso f.Visible AndAlso Not handled.Contains(f) Then
                handled.Add(f)
                Dim fi As FieldInfo = f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Seen.Add(f.Text & ": " & If(fi Is Nothing, f.GetType.Name, CStr(fi.GetValue(f))))
                ' Posted, so that the timer goes on while the answer opens a dialog of its own.
                f.BeginInvoke(New Action(Sub()
                                             Try
                                                 Answer(f)
                                             Catch ex As Exception
                                                 Seen.Add("Error in answer: " & ex.ToString)
                                             End Try
                                         End Sub))
            End If
        Next
    End Sub

    Public Function Has(ByVal part As String) As Boolean
        Return Seen.Any(Function(s) s.Contains(part))
    End Function

    Public Shared Function Controls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(Controls(k)))
    End Function

    ''' <summary>Types text into the form's first editable box and presses its OK/Open/Save button.</summary>
    Public Shared Sub Enter(ByVal f As Form, ByVal text As String)
        Dim box As Control = Controls(f).FirstOrDefault(Function(k) TypeOf k Is TextBox OrElse (TypeOf k Is ComboBox AndAlso CType(k, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
        box.Text = text
        Dim ok As Button = Controls(f).OfType(Of Button).First(Function(b) b.DialogResult = DialogResult.OK OrElse b.Text.Replace("&", "") = "OK" OrElse b.Text.Contains("Open") OrElse b.Text.Contains("Save"))
        ok.PerformClick()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Dispose()
    End Sub
End Class
