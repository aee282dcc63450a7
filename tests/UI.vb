Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the programs' forms on one thread with a message loop, as the programs do, and answers
''' the file dialogs and message boxes they open, as a person would.
''' </summary>
Friend Module UI
    Private host As Control
    Private WithEvents Ticker As Windows.Forms.Timer
    ''' <summary>Paths to type into the next file dialogs, in order.</summary>
    Public ReadOnly Files As New Queue(Of String)
    ''' <summary>Buttons to press in the next message boxes, in order; the first button when empty.</summary>
    Public ReadOnly Buttons As New Queue(Of String)
    ''' <summary>The text of each message box shown.</summary>
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    ''' <summary>Runs the action on the forms' thread; the files answer the file dialogs it opens.</summary>
    Public Sub Run(ByVal action As Action, ByVal ParamArray answers() As String)
        If host Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim loopThread As New Thread(Sub()
                                             host = New Control()
                                             Dim handle As IntPtr = host.Handle
                                             Ticker = New Windows.Forms.Timer With {.Interval = 50, .Enabled = True}
                                             ready.Set()
                                             Application.Run()
                                         End Sub)
            loopThread.IsBackground = True
            loopThread.SetApartmentState(ApartmentState.STA)
            loopThread.Start()
            ready.WaitOne()
        End If
        Files.Clear()
        Buttons.Clear()
        Messages.Clear()
        For Each answer As String In answers
            Files.Enqueue(answer)
        Next
        Dim failure As Exception = Nothing
        Dim done As IAsyncResult = host.BeginInvoke(Sub()
                                                       Try
                                                           action()
                                                       Catch ex As Exception
                                                           failure = ex
                                                       End Try
                                                   End Sub)
        If Not done.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("the forms did not finish: " & String.Join(", ", Messages))
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Makes the program's My.Application.Info name the program's own assembly, as when the program
    ''' is started, so that it finds its files in its own folder (the test host is the entry assembly).
    ''' </summary>
    Public Function Started(Of T As Form)(ByVal makeForm As Func(Of T)) As T
        Dim program As Assembly = GetType(T).Assembly
        Dim root As String = GetType(T).Namespace
        Dim app As Object = program.GetType(root & ".My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", Flags).SetValue(app, New ApplicationServices.AssemblyInfo(program))
        Return makeForm()
    End Function

    ''' <summary>Clicks a form's button by name, as a person would.</summary>
    Public Sub Click(ByVal form As Form, ByVal name As String)
        CType(form.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not open.Visible Then Continue For
            Select Case open.GetType().Name
                Case "MessageBoxForm"
                    Messages.Add(CStr(open.GetType().GetField("msgbox_text", Flags).GetValue(open)))
                    Dim choices() As Button = CType(open.GetType().GetField("buttons", Flags).GetValue(open), Button())
                    Dim wanted As String = If(Buttons.Count > 0, Buttons.Dequeue(), Nothing)
                    Dim pick As Button = choices.FirstOrDefault(Function(b) b IsNot Nothing AndAlso (wanted Is Nothing OrElse b.Text.Replace("&", "") = wanted))
                    pick.PerformClick()
                Case "DialogForm"
                    Dim dialog As Object = open.GetType().GetField("owner", Flags).GetValue(open)
                    Dim kind As Type = GetType(FileDialog)
                    If Files.Count = 0 Then
                        CType(kind.GetField("cancelButton", Flags).GetValue(dialog), Button).PerformClick()
                    Else
                        CType(kind.GetField("fileNameComboBox", Flags).GetValue(dialog), ComboBox).Text = Files.Dequeue()
                        CType(kind.GetField("openSaveButton", Flags).GetValue(dialog), Button).PerformClick()
                    End If
            End Select
        Next
    End Sub

    ''' <summary>A new empty folder for one test's files.</summary>
    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "weathertests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder & "/"
    End Function
End Module
