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
    ' Texts typed into the next input boxes (FrmMsgBox with TxtInput shown) and file dialogs; none queued keeps the offered text.
    Public ReadOnly Inputs As New Queue(Of String)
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
        Messages.Clear() : Answers.Clear() : Inputs.Clear()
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

    Private ReadOnly Answered As New HashSet(Of Form)

    Private Sub AnswerBoxes(ByVal sender As Object, ByVal e As EventArgs)
        Answered.RemoveWhere(Function(X) Not X.Visible)
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not F.Visible Then Continue For
            If F.GetType.Name = "MessageBoxForm" Then
                Messages.Add(F.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F))
                Dim Buttons As MessageBoxButtons = F.GetType.GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)
                F.DialogResult = NextAnswer(If(Buttons = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK))
            ElseIf TypeOf F Is FrmMsgBox Then
                Dim Box As FrmMsgBox = F
                If Box.TxtInput.Visible AndAlso Inputs.Count > 0 Then Box.TxtInput.Text = Inputs.Dequeue
                Messages.Add(Box.LblMessage.Text)
                If NextAnswer(DialogResult.Yes) = DialogResult.No Then Box.CmdNo.PerformClick() Else Box.CmdYes.PerformClick()
            Else
                AnswerDialog(F)
            End If
        Next
    End Sub

    ''' <summary>Answers Mono's common dialogs with OK (a file dialog or an InputBox takes the next of Inputs; without one a file dialog is cancelled, an InputBox gets ""), and the grid's
    ''' print preview with Print (posted, as printing opens the print dialog).</summary>
    Private Sub AnswerDialog(ByVal F As Form)
        Dim Flags = BindingFlags.NonPublic Or BindingFlags.Instance
        If F.GetType.Name = "DialogForm" Then
            Dim Owner = F.GetType.GetField("owner", Flags).GetValue(F)
            If TypeOf Owner Is FileDialog Then
                If Answered.Contains(F) Then Exit Sub
                If Inputs.Count = 0 Then F.DialogResult = DialogResult.Cancel : Exit Sub
                Answered.Add(F)
                GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Owner).Text = Inputs.Dequeue
                F.BeginInvoke(New Action(AddressOf CType(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Owner), Button).PerformClick))
            ElseIf F.AcceptButton IsNot Nothing Then
                F.AcceptButton.PerformClick()
            End If
        ElseIf F.GetType Is GetType(Form) AndAlso F.Modal AndAlso F.Controls.OfType(Of TextBox).Any Then
            Messages.Add(F.Text) : F.Controls.OfType(Of TextBox).First.Text = If(Inputs.Count > 0, Inputs.Dequeue, "") : F.DialogResult = DialogResult.OK
        ElseIf F.GetType.Name = "PreviewWindow" AndAlso F.Tag Is Nothing Then
            F.Tag = "answered"
            Dim Print = F.Controls.Cast(Of Control).SelectMany(Function(C) C.Controls.Cast(Of Control)).First(Function(C) C.Text = "Print")
            F.BeginInvoke(New Action(AddressOf CType(Print, Button).PerformClick))
        End If
    End Sub

    ''' <summary>Sends a key to a control as the keyboard would: its KeyDown handlers run.</summary>
    Public Sub SendKey(ByVal C As Control, ByVal K As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {New KeyEventArgs(K)})
    End Sub
End Module

''' <summary>Keys and dialogs for the admin forms' tests.</summary>
Public Module UiDialogs
    ''' <summary>Raises a key on the control as the keyboard would (its KeyDown handlers run).</summary>
    Public Sub Press(ByVal C As Control, ByVal Key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {New KeyEventArgs(Key)})
    End Sub

    ''' <summary>Runs Body, answering the dialogs it opens: an InputBox or a file dialog takes the next of
    ''' Inputs (a file dialog's as its file name) and OK; print and page-setup dialogs get OK, the print
    ''' preview Print. Excel windows the body opens are closed afterwards.</summary>
    Public Sub WithDialogs(ByVal Body As Action, ByVal ParamArray Inputs As String())
        Dim Queue As New Queue(Of String)(Inputs)
        Dim Tm As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler Tm.Tick, Sub() AnswerDialogs(Queue)
        Tm.Start()
        Try
            Body()
        Finally
            Tm.Stop() : Tm.Dispose()
            For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Text.EndsWith(" - Excel")).ToList
                F.Close()
            Next
        End Try
    End Sub

    Private ReadOnly Answered As New HashSet(Of Form)

    Private Sub AnswerDialogs(ByVal Queue As Queue(Of String))
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not F.Visible OrElse Not F.Modal OrElse F.GetType.Name = "MessageBoxForm" OrElse TypeOf F Is FrmMsgBox Then Continue For
            Dim Ctls = AllControls(F)
            Dim Box As Control = If(F.GetType Is GetType(Form), Ctls.OfType(Of TextBox).FirstOrDefault, Ctls.OfType(Of ComboBox).FirstOrDefault(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown))
            Dim Ok As IButtonControl = If(F.AcceptButton, Ctls.OfType(Of Button).FirstOrDefault(Function(B) B.Text = "Print" OrElse B.Text = "OK"))
            If Ok Is Nothing OrElse Answered.Contains(F) Then Continue For
            Answered.Add(F)
            If Box IsNot Nothing AndAlso Queue.Count > 0 Then Box.Text = Queue.Dequeue()
            ' Clicked after this tick: a dialog the click opens must find the timer free.
            F.BeginInvoke(New MethodInvoker(AddressOf Ok.PerformClick))
        Next
    End Sub

    Private Function AllControls(ByVal Parent As Control) As List(Of Control)
        Dim L As New List(Of Control)
        For Each C As Control In Parent.Controls
            L.Add(C) : L.AddRange(AllControls(C))
        Next
        Return L
    End Function
End Module
