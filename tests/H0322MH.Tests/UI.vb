Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Drives the real program as a person would, on one UI thread: keys are posted to the focused
''' control through the Windows Forms message queue, text is typed into the focused box, and the
''' dialogs the program opens are found among the open forms and answered.
''' </summary>
Public Module UI
    Private mctlUI As Control
    Private ReadOnly mtypXplat As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUI")
    Private ReadOnly mtypMsg As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.Msg")
    Private ReadOnly mmthPost As MethodInfo = mtypXplat.GetMethod("PostMessage", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic,
                                                                   Nothing, {GetType(IntPtr), mtypMsg, GetType(IntPtr), GetType(IntPtr)}, Nothing)
    Public ReadOnly gstrBin As String = Path.GetDirectoryName(GetType(UI).Assembly.Location)
    Public ReadOnly gstrRepo As String = Path.GetFullPath(Path.Combine(gstrBin, "..", "..", "..", ".."))

    Private Sub subStart()
        If mctlUI IsNot Nothing Then Return
        Dim evt As New ManualResetEvent(False)
        Dim thr As New Thread(Sub()
                                  mctlUI = New Control
                                  mctlUI.CreateControl()
                                  evt.Set()
                                  Application.Run()
                              End Sub)
        thr.IsBackground = True
        thr.SetApartmentState(ApartmentState.STA)
        thr.Start()
        evt.WaitOne()
        ' The UI thread ends its message loop itself before the test domain goes, rather than being
        ' aborted in the middle of a paint.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                             mctlUI.BeginInvoke(New Action(AddressOf Application.ExitThread))
                                                             thr.Join(5000)
                                                         End Sub
    End Sub

    Public Function Run(Of T)(f As Func(Of T)) As T
        subStart()
        Return CType(mctlUI.Invoke(f), T)
    End Function

    Public Sub Run(a As Action)
        subStart()
        mctlUI.Invoke(a)
    End Sub

    ''' <summary>Queues an action that may open a dialog, and lets the UI thread take it.</summary>
    Public Sub Post(a As Action)
        subStart()
        mctlUI.BeginInvoke(a)
        Idle()
    End Sub

    ''' <summary>Lets the UI thread handle what is queued.</summary>
    Public Sub Idle(Optional intMs As Integer = 150)
        Thread.Sleep(intMs)
        Run(Sub()
            End Sub)
    End Sub

    Public Function WaitFor(cond As Func(Of Boolean), Optional intSec As Integer = 15) As Boolean
        Dim dteEnd = Now.AddSeconds(intSec)
        Do
            If Run(cond) Then Return True
            Thread.Sleep(100)
        Loop While Now < dteEnd
        Return False
    End Function

    ''' <summary>The form in front: the last one opened that is visible.</summary>
    Public Function Front() As Form
        Return Run(Function() Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible))
    End Function

    Public Function Focused() As Control
        Return Run(Function()
                       Dim c As Control = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
                       Do While TypeOf c Is ContainerControl AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
                           c = DirectCast(c, ContainerControl).ActiveControl
                       Loop
                       Return If(fncFocusedIn(c), c)
                   End Function)
    End Function

    Private Function fncFocusedIn(c As Control) As Control
        If c Is Nothing Then Return Nothing
        If c.Focused Then Return c
        For Each ch As Control In c.Controls
            Dim f = fncFocusedIn(ch)
            If f IsNot Nothing Then Return f
        Next
        Return Nothing
    End Function

    Private Sub subPost(c As Control, intMsg As Integer, wParam As Integer)
        mmthPost.Invoke(Nothing, {c.Handle, [Enum].ToObject(mtypMsg, intMsg), New IntPtr(wParam), IntPtr.Zero})
    End Sub

    ''' <summary>Presses a key (down and up) on the focused control, with Shift held when asked.</summary>
    Public Sub Key(k As Keys, Optional blnShift As Boolean = False)
        Dim c = Focused()
        Run(Sub()
                If blnShift Then subPost(c, &H100, Keys.ShiftKey)
                subPost(c, &H100, k)
                subPost(c, &H101, k)
                If blnShift Then subPost(c, &H101, Keys.ShiftKey)
            End Sub)
        Idle()
    End Sub

    ''' <summary>Types text into the focused box, replacing what it holds.</summary>
    Public Sub Type(strText As String)
        Run(Sub() Focused().Text = strText)
    End Sub

    ''' <summary>Focuses a control, as a click into it would.</summary>
    Public Sub Click(c As Control)
        Post(Sub() c.Focus())
    End Sub

    ''' <summary>Picks an item of a drop-down list, as a mouse pick does.</summary>
    Public Sub Pick(cbo As ComboBox, intIndex As Integer)
        Run(Sub()
                cbo.Focus()
                cbo.SelectedIndex = intIndex
                GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(cbo, {EventArgs.Empty})
            End Sub)
        Idle()
    End Sub

    ''' <summary>Waits for a message box and returns its text.</summary>
    Public Function Message(Optional intSec As Integer = 10) As String
        Dim frm As Form = Nothing
        WaitFor(Function()
                    frm = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                    Return frm IsNot Nothing
                End Function, intSec)
        If frm Is Nothing Then Return Nothing
        Return Run(Function() CStr(frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm)))
    End Function

    ''' <summary>Closes the dialog in front with the given answer.</summary>
    Public Sub Answer(result As DialogResult)
        Dim frm = Front()
        Run(Sub() frm.DialogResult = result)
        WaitFor(Function() frm.IsDisposed OrElse Not frm.Visible)
        Idle()
    End Sub

    ''' <summary>Waits for an open dialog of type T.</summary>
    Public Function Dialog(Of T As Form)(Optional intSec As Integer = 10) As T
        Dim frm As T = Nothing
        WaitFor(Function()
                    frm = Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
                    Return frm IsNot Nothing
                End Function, intSec)
        Return frm
    End Function

    ''' <summary>
    ''' Picks the row of the dialog's list whose first column holds strValue and presses its OK, as a
    ''' person does, then waits for the dialog to close.
    ''' </summary>
    Public Sub Choose(frm As Form, strValue As String)
        Dim btn = Run(Function()
                          Dim dgv = fncAll(frm).OfType(Of DataGridView).First()
                          dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = strValue).Cells(0)
                          Return fncAll(frm).OfType(Of Button).First(Function(b) b.Text = "OK")
                      End Function)
        Post(Sub() btn.PerformClick())
        WaitFor(Function() frm.IsDisposed OrElse Not frm.Visible)
        Idle()
    End Sub

    Private Function fncAll(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(fncAll(x)))
    End Function

    ''' <summary>Runs a bash command from the repository root and returns what it printed.</summary>
    Public Function Shell(strCmd As String) As String
        Dim psi As New ProcessStartInfo("bash", "-c """ & strCmd.Replace("""", "\""") & """") With {
            .WorkingDirectory = gstrRepo, .UseShellExecute = False, .RedirectStandardOutput = True}
        Using p = Process.Start(psi)
            Dim strOut = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return strOut.Trim()
        End Using
    End Function

    ''' <summary>Runs SQL on the stand-in database and returns the rows, tab-separated.</summary>
    Public Function Sql(strSQL As String) As String
        Return Shell("mariadb -N --socket=.db/mysqld.sock -uroot H0322MH -e """ & strSQL.Replace("""", "\""") & """")
    End Function
End Module
