Imports System.Collections.Concurrent
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test's body on one UI thread, the program's start done once (settings, connections, the operator signed in),
''' and answers what the program shows, the newest first: message boxes (their texts kept in Messages) get the next of
''' Answers (OK or Yes when none is queued); input boxes and file dialogs the next of Inputs; print and page-setup dialogs
''' OK and the print preview Print. The helpers all tests share follow: keys and events, SQL, the printed PDFs.
''' </summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Answers As New Queue(Of DialogResult)
    ''' <summary>Texts for the next input boxes (FrmMsgBox's TxtInput, InputBox: "" when none is queued, its default kept for Nothing) and file
    ''' dialogs (the file name: cancelled when none is queued).</summary>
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
                         ' The spreadsheet windows an export opened.
                         For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(X) X.Text.EndsWith(" - Excel")).ToList
                             F.Close()
                         Next
                         Done.Set()
                     End Try
                 End Sub)
        Done.Wait()
        ' Finalizers (fonts among them) run now, while the UI thread is idle: libgdiplus frees fonts unsafely across threads.
        GC.Collect() : GC.WaitForPendingFinalizers()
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

    ''' <summary>Runs the body as the company of the code (compcode), the shipped company given back after.</summary>
    Public Sub AsCompany(ByVal Code As String, ByVal Body As Action)
        Dim Was As String = compcode
        compcode = Code
        Try
            Body()
        Finally
            compcode = Was
        End Try
    End Sub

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

    ' The tick each visible form was first seen on (a form shown again counts from then), the previews printed, and
    ' whether a click is posted.
    Private ReadOnly SeenAt As New Dictionary(Of Form, Integer), Printed1 As New HashSet(Of Form)
    Private Ticks As Integer, Pending As Boolean

    Private Sub AnswerBoxes(ByVal sender As Object, ByVal e As EventArgs)
        Ticks += 1
        ' Each form's licence timer is stopped as the form appears, as ../shared/tools/Behind.cs does for a try: a form
        ' whose load waits longer than the timer's second (a head office that doesn't answer) would end the run at its
        ' first box, before the test's own stop.
        For Each F As Form In Application.OpenForms
            Dim P = F.GetType.GetProperty("SkTimer", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase)
            If P IsNot Nothing Then CType(P.GetValue(F), Windows.Forms.Timer).Enabled = False
        Next
        Dim Open = Application.OpenForms.Cast(Of Form).Where(Function(X) X.Visible).ToList
        For Each F In SeenAt.Keys.Except(Open).ToList : SeenAt.Remove(F) : Printed1.Remove(F) : Next
        For Each F In Open
            If Not SeenAt.ContainsKey(F) Then SeenAt(F) = Ticks
        Next
        If Pending Then Exit Sub
        For Each F In Open.OrderByDescending(Function(X) SeenAt(X)).ThenByDescending(Function(X) Open.IndexOf(X))
            If Answer(F, SeenAt(F) < Ticks) Then Exit For
        Next
    End Sub

    ''' <summary>Answers the form if it is a box or dialog (a dialog once it has settled, a tick after it showed).</summary>
    Private Function Answer(ByVal F As Form, ByVal Settled As Boolean) As Boolean
        Dim Flags = BindingFlags.NonPublic Or BindingFlags.Instance
        If F.GetType.Name = "MessageBoxForm" Then
            Messages.Add(F.GetType.GetField("msgbox_text", Flags).GetValue(F))
            Dim Buttons As MessageBoxButtons = F.GetType.GetField("msgbox_buttons", Flags).GetValue(F)
            F.DialogResult = NextAnswer(If(Buttons = MessageBoxButtons.YesNo, DialogResult.Yes, DialogResult.OK))
        ElseIf TypeOf F Is FrmMsgBox Then
            Dim Box As FrmMsgBox = F
            If Box.TxtInput.Visible AndAlso Inputs.Count > 0 Then Box.TxtInput.Text = Inputs.Dequeue
            Messages.Add(Box.LblMessage.Text)
            If NextAnswer(DialogResult.Yes) = DialogResult.No Then Box.CmdNo.PerformClick() Else Box.CmdYes.PerformClick()
        ElseIf F.GetType Is GetType(Form) AndAlso F.Modal AndAlso F.Controls.OfType(Of TextBox).Any Then
            Dim Text = If(Inputs.Count > 0, Inputs.Dequeue, "")
            If Text IsNot Nothing Then F.Controls.OfType(Of TextBox).First.Text = Text
            F.DialogResult = DialogResult.OK
        ElseIf F.GetType.Name = "DialogForm" Then
            If Not Settled Then Return True
            Dim Owner = F.GetType.GetField("owner", Flags).GetValue(F)
            If TypeOf Owner Is FileDialog Then
                If Inputs.Count = 0 Then F.DialogResult = DialogResult.Cancel : Return True
                GetType(FileDialog).GetField("fileNameComboBox", Flags).GetValue(Owner).Text = Inputs.Dequeue
                ClickLater(GetType(FileDialog).GetField("openSaveButton", Flags).GetValue(Owner))
            ElseIf F.AcceptButton IsNot Nothing Then
                ClickLater(F.AcceptButton)
            End If
        ElseIf F.GetType.Name = "PreviewWindow" AndAlso Not Printed1.Contains(F) Then
            If Not Settled Then Return True
            Printed1.Add(F)
            ClickLater(F.Controls.Cast(Of Control).SelectMany(Function(C) C.Controls.Cast(Of Control)).First(Function(C) C.Text = "Print"))
        Else
            Return False
        End If
        Return True
    End Function

    ' Clicks after this tick: a dialog the click opens then finds the timer free.
    Private Sub ClickLater(ByVal B As IButtonControl)
        Pending = True
        CType(B, Control).BeginInvoke(New MethodInvoker(Sub()
                                                            Pending = False : B.PerformClick()
                                                        End Sub))
    End Sub

    ''' <summary>Sends a key to a control as the keyboard would: its KeyDown handlers run.</summary>
    Public Sub SendKey(ByVal C As Control, ByVal K As Keys)
        Raise(C, "KeyDown", New KeyEventArgs(K))
    End Sub

    ''' <summary>Raises the control's event (OnClick, OnDoubleClick ...) as the control does, shown or not.</summary>
    Public Sub Raise(ByVal C As Control, ByVal EventName As String, Optional ByVal E As EventArgs = Nothing)
        GetType(Control).GetMethod("On" & EventName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {If(E, EventArgs.Empty)})
    End Sub

    ' A database of the stand-in: MAIN (the company's), TRAN (the year's) or another by name.
    Private Function ConOf(ByVal Db As String) As String
        Return If(Db = "MAIN", MainStr, If(Db = "TRAN", TranStr, Replace(MainStr, MAINDB, Db)))
    End Function

    ''' <summary>Runs statements on a database (MAIN, TRAN or a name).</summary>
    Public Sub Exec(ByVal Db As String, ByVal ParamArray Sqls As String())
        Using Con As New SqlConnection(ConOf(Db))
            Con.Open()
            For Each S As String In Sqls
                Call New SqlCommand(S, Con).ExecuteNonQuery()
            Next
        End Using
    End Sub

    ''' <summary>The first value the statements give on a database (MAIN, TRAN or a name).</summary>
    Public Function Scalar(ByVal Db As String, ByVal Sql As String) As Object
        Using Con As New SqlConnection(ConOf(Db))
            Con.Open()
            Return New SqlCommand(Sql, Con).ExecuteScalar()
        End Using
    End Function

    ''' <summary>The text of a PDF the printer (CUPS-PDF) wrote since Since, whose file name starts with the job's title
    ''' (a printed text file's name, "Untitled" for a PrintDocument; "" any) and whose text holds Needle; waited for.</summary>
    Public Function Printed(ByVal Since As Date, ByVal Title As String, Optional ByVal Needle As String = "") As String
        For I = 1 To 120
            For Each Pdf In New IO.DirectoryInfo("/var/spool/cups-pdf/out").GetFiles(Title & "*.pdf").Where(Function(P) P.LastWriteTime >= Since.AddSeconds(-1))
                Dim P = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & Pdf.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim Text = P.StandardOutput.ReadToEnd : P.WaitForExit()
                If Text.Contains(Needle) OrElse String.Join(" ", Text.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).Contains(Needle) Then Return Text
            Next
            Thread.Sleep(500) : Application.DoEvents()
        Next
        Throw New Exception("no PDF printed as " & Title & " with " & Needle)
    End Function
End Module
