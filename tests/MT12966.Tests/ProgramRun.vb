Imports System.Reflection
Imports System.Threading
Imports MT12966

''' <summary>
''' Starts the program the way its Main does (Application.Run of the launcher form), on a thread
''' of its own, and plays a script against it: each step waits until it can act, then runs from
''' the program's message loop; message boxes are read and answered, and the program's prompts
''' are typed into. A step that fails ends the process with its error (runs are made in the
''' harness process).
''' </summary>
Public Class ProgramRun
    ''' <summary>The text of every message box shown, in order.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Answers for Yes/No boxes, in order (No when none is left); OK boxes get OK.</summary>
    Public ReadOnly Answers As New Queue(Of DialogResult)
    ''' <summary>Text for each prompt (staff number, password), in order; Nothing closes it.</summary>
    Public ReadOnly Inputs As New Queue(Of String)
    ''' <summary>Called with each message text as it appears.</summary>
    Public OnMessage As Action(Of String)

    Private ReadOnly mSteps As New Queue(Of KeyValuePair(Of Func(Of Boolean), Action))
    Private ReadOnly mAnswered As New HashSet(Of Form)
    Private mInvoker As Control
    Private mStepRunning As Boolean

    ''' <summary>A step that runs once the input screen is up and no other dialog is open.</summary>
    Public Function OnScreen(ByVal action As Action(Of Frmプリント範囲.mFrmプリント範囲)) As ProgramRun
        Return WhenTrue(Function() gFrmプリント範囲 IsNot Nothing AndAlso gFrmプリント範囲.Visible AndAlso
                            Not Application.OpenForms.Cast(Of Form).Any(Function(f) f.Visible AndAlso f IsNot gFrmプリント範囲 AndAlso TypeOf f IsNot mFrmMT1296),
                        Sub() action(gFrmプリント範囲))
    End Function

    ''' <summary>A step that waits for condition, then runs action.</summary>
    Public Function WhenTrue(ByVal condition As Func(Of Boolean), ByVal action As Action) As ProgramRun
        mSteps.Enqueue(New KeyValuePair(Of Func(Of Boolean), Action)(condition, action))
        Return Me
    End Function

    ''' <summary>Presses F1 (end) on the input screen.</summary>
    Public Function Quit() As ProgramRun
        Return OnScreen(Sub(frm) PressKey(frm, Keys.F1))
    End Function

    Public Sub Run(Optional ByVal seconds As Integer = 30)
        Dim thread As New Thread(AddressOf RunLoop)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        If Not thread.Join(seconds * 1000) Then
            Throw New TimeoutException("the program did not end; messages: " & String.Join(" | ", Messages))
        End If
    End Sub

    Private Sub RunLoop()
        mInvoker = New Control
        mInvoker.CreateControl()
        Using timer As New Windows.Forms.Timer With {.Interval = 50}
            AddHandler timer.Tick, AddressOf Tick
            timer.Start()
            Application.Run(New mFrmMT1296)
        End Using
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        Guarded(Sub()
                    mAnswered.RemoveWhere(Function(f) Not f.Visible)
                    For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If frm.Visible AndAlso Not mAnswered.Contains(frm) AndAlso Answer(frm) Then mAnswered.Add(frm)
                    Next
                    If mStepRunning OrElse mSteps.Count = 0 OrElse Not mSteps.Peek().Key.Invoke() Then Exit Sub
                    Dim action As Action = mSteps.Dequeue().Value
                    mStepRunning = True
                    ' Run from the message loop, not from this timer, which does not tick again
                    ' until its handler returns: the dialogs a step opens are answered meanwhile.
                    mInvoker.BeginInvoke(New Action(Sub() Guarded(Sub()
                                                                      action()
                                                                      mStepRunning = False
                                                                  End Sub)))
                End Sub)
    End Sub

    Private Shared Sub Guarded(ByVal action As Action)
        Try
            action()
        Catch ex As Exception
            Console.WriteLine(ex.ToString())
            Environment.Exit(1)
        End Try
    End Sub

    Private Function Answer(ByVal frm As Form) As Boolean
        If frm.GetType().Name = "MessageBoxForm" Then
            ' Its buttons (OK, Yes, No, ...) are made when it is first laid out.
            Dim buttons = CType(frm.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Button()).Where(Function(b) b IsNot Nothing).ToList()
            If buttons.Count = 0 Then Return False
            Dim text As String = CStr(frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm))
            Messages.Add(text)
            If OnMessage IsNot Nothing Then OnMessage(text)
            Dim result As DialogResult = If(buttons.Count = 1, DialogResult.OK, If(Answers.Count > 0, Answers.Dequeue(), DialogResult.No))
            frm.BeginInvoke(New Action(Sub() buttons.First(Function(b) b.Text.Replace("&", "") = result.ToString()).PerformClick()))
            Return True
        End If
        If TypeOf frm Is FrmPassWord OrElse frm.GetType() Is GetType(Form) Then
            Dim box As TextBox = frm.Controls.OfType(Of TextBox).First()
            Dim text As String = If(Inputs.Count > 0, Inputs.Dequeue(), Nothing)
            frm.BeginInvoke(New Action(Sub()
                                           If text Is Nothing Then
                                               frm.Close()
                                           Else
                                               box.Text = text
                                               CType(frm.AcceptButton, Button).PerformClick()
                                           End If
                                       End Sub))
            Return True
        End If
        Return False
    End Function

    ''' <summary>A key as the user presses it on a form (F1-F12, with Keys.Shift for 13-24).</summary>
    Public Shared Sub PressKey(ByVal frm As Form, ByVal keyData As Keys)
        CallPrivate(frm, frm.GetType().Name & "_KeyDown", frm, New KeyEventArgs(keyData))
    End Sub

    ''' <summary>A key pressed after the step is over, so that later steps run in the dialog it opens.</summary>
    Public Shared Sub PressKeyLater(ByVal frm As Form, ByVal keyData As Keys)
        frm.BeginInvoke(New Action(Sub() PressKey(frm, keyData)))
    End Sub

    ''' <summary>Enter pressed in an input box of the input screen.</summary>
    Public Shared Sub PressEnter(ByVal frm As Frmプリント範囲.mFrmプリント範囲, ByVal box As TextBox)
        CallPrivate(frm, "txt_KeyDown", box, New KeyEventArgs(Keys.Enter))
    End Sub

    Public Shared Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Class
