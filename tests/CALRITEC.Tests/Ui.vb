Imports System.Collections.Concurrent
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test's body on one UI thread, the program's start done once (settings, connections,
''' the operator signed in), and answers the message boxes the program shows: each box's text is
''' kept in Messages, and it gets the next queued answer (OK or Yes when none is queued).
''' </summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private Started As Boolean, StartFailure As Exception

    Public Sub Run(ByVal Body As Action)
        Dim Failure As Exception = Nothing, Done As New ManualResetEventSlim
        SyncLock Work
            If Not Started Then
                Started = True
                Dim T As New Thread(AddressOf Loop1) With {.IsBackground = True}
                T.SetApartmentState(ApartmentState.STA) : T.Start()
                Work.Add(Sub()
                             Dim Tm As New Windows.Forms.Timer With {.Interval = 150}
                             AddHandler Tm.Tick, AddressOf AnswerBoxes
                             Tm.Start()
                             Try
                                 LoadSettings()
                                 If Not SignIn("ADMIN", "admin") Then Throw New Exception("sign-in failed")
                                 Forms.MainForm.Show()
                             Catch ex As Exception
                                 StartFailure = ex
                             End Try
                         End Sub)
            End If
        End SyncLock
        Messages.Clear() : Answers.Clear()
        Work.Add(Sub()
                     Try
                         If StartFailure IsNot Nothing Then Throw New Exception("start failed: " & StartFailure.Message, StartFailure)
                         Body()
                     Catch ex As Exception
                         Failure = ex
                     Finally
                         Done.Set()
                     End Try
                 End Sub)
        Done.Wait()
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    Private Sub Loop1()
        For Each A As Action In Work.GetConsumingEnumerable
            Try
                A()
            Catch ex As Exception
                Console.WriteLine(ex)
            End Try
        Next
    End Sub

    ''' <summary>The program's forms, as its own code reaches them (its default instances).</summary>
    Friend ReadOnly Property Forms As CALRITEC.My.MyProject.MyForms
        Get
            Return CALRITEC.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Opens a form as MainForm's menu does: clicks the menu item of that name.</summary>
    Public Sub OpenFromMenu(ByVal ItemName As String)
        For Each Top As ToolStripMenuItem In Forms.MainForm.MenuStrip1.Items
            For Each Item As ToolStripItem In Top.DropDownItems
                If Item.Name = ItemName Then Item.PerformClick() : Exit Sub
            Next
        Next
        Throw New ArgumentException("no menu item " & ItemName)
    End Sub

    Private Function NextAnswer(ByVal Fallback As DialogResult) As DialogResult
        Return If(Answers.Count > 0, Answers.Dequeue, Fallback)
    End Function

    Private Sub AnswerBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not F.Visible Then Continue For
            If F.GetType.Name = "MessageBoxForm" Then
                Messages.Add(F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F))
                Dim Buttons As MessageBoxButtons = F.GetType.GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)
                F.DialogResult = NextAnswer(If(Buttons = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK))
            ElseIf TypeOf F Is FrmMsgBox Then
                Dim Box As FrmMsgBox = F
                Messages.Add(Box.LblMessage.Text)
                If NextAnswer(DialogResult.Yes) = DialogResult.No Then Box.CmdNo.PerformClick() Else Box.CmdYes.PerformClick()
            End If
        Next
    End Sub

    ''' <summary>Raises a key on a control as the keyboard would: its KeyDown handlers run.</summary>
    Public Sub Press(ByVal C As Control, ByVal Key As Keys)
        C.GetType.GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {New KeyEventArgs(Key)})
    End Sub

    ''' <summary>Answers the dialogs the program opens from now on: an InputBox or a save dialog gets the next of
    ''' Texts (an InputBox is cancelled when none is left); print, page setup and preview are accepted.</summary>
    Public Sub Dialogs(ParamArray Texts As String())
        Inputs.Clear()
        For Each T As String In Texts : Inputs.Enqueue(T) : Next
        If DialogTimer Is Nothing Then
            Dim Main As Form = Forms.MainForm
            DialogTimer = New Threading.Timer(Sub() Main.BeginInvoke(New MethodInvoker(AddressOf AnswerDialogs)), Nothing, 200, 200)
        End If
    End Sub
    Private ReadOnly Inputs As New Queue(Of String)
    Private DialogTimer As Threading.Timer, Pending As Boolean, Seen As Form

    ' Clicks after this answer returns, so that a dialog the click opens is answered as well (the newest first).
    Private Sub Later(ByVal B As Button)
        Pending = True
        B.BeginInvoke(New MethodInvoker(Sub()
                                            Pending = False : B.PerformClick()
                                        End Sub))
    End Sub

    Private Sub AnswerDialogs()
        If Pending Then Exit Sub
        For Each F As Form In Application.OpenForms.Cast(Of Form).Reverse.ToList
            If Not F.Visible Then Continue For
            If F IsNot Seen Then Seen = F : Exit Sub ' a dialog is answered once it has settled
            Dim Ctls = F.Controls.Cast(Of Control).ToList, Btn = Function(T As String) Ctls.OfType(Of Button).FirstOrDefault(Function(B) B.Text.Replace("&", "") = T)
            If F.GetType Is GetType(Form) AndAlso Ctls.OfType(Of TextBox).Any AndAlso Btn("OK") IsNot Nothing Then
                If Inputs.Count = 0 Then Later(Btn("Cancel")) Else Ctls.OfType(Of TextBox).First.Text = Inputs.Dequeue : Later(Btn("OK"))
            ElseIf F.Text = "Save As" AndAlso Btn("Save") IsNot Nothing Then
                If Inputs.Count = 0 Then Later(Btn("Cancel")) Else Ctls.OfType(Of ComboBox).First(Function(C) Not C.Text.StartsWith("(")).Text = Inputs.Dequeue : Later(Btn("Save"))
            ElseIf (F.Text = "Print" OrElse F.Text = "Page Setup") AndAlso Btn("OK") IsNot Nothing Then
                Later(Btn("OK"))
            ElseIf F.GetType.Name = "PreviewWindow" Then
                Later(F.Controls.OfType(Of Panel).First.Controls.OfType(Of Button).First(Function(B) B.Text = "Print"))
            Else
                Continue For
            End If
            Exit Sub
        Next
    End Sub
End Module
