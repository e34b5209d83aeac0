Imports System.Reflection
Imports System.Threading
Imports Program = SPCollectorAdmin

''' <summary>
''' Runs the program's forms on one UI thread with a message loop, as the program does; the
''' default form instances belong to that thread. Tests hand their steps to it and answer the
''' message boxes the steps show.
''' </summary>
Public Module UI
    Private invoker As Control
    Private ReadOnly ready As New ManualResetEvent(False)

    Public ReadOnly Property Folder As String
        Get
            Return AppDomain.CurrentDomain.BaseDirectory
        End Get
    End Property

    Public ReadOnly Property Main As Program.frmMainPage
        Get
            Return Program.My.MyProject.Forms.frmMainPage
        End Get
    End Property

    Private Sub EnsureStarted()
        SyncLock ready
            If invoker IsNot Nothing Then Return
            Service.EnsureStarted()
            Dim t As New Thread(Sub()
                                    ' My.Application.Info describes the entry assembly: the program's, as when it runs.
                                    GetType(ApplicationServices.ApplicationBase).GetField("m_AssemblyInfo", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Program.My.MyProject.Application, New ApplicationServices.AssemblyInfo(GetType(Program.frmMainPage).Assembly))
                                    Dim c As New Control()
                                    c.CreateControl()
                                    Dim h = c.Handle
                                    invoker = c
                                    ready.Set()
                                    Application.Run()
                                End Sub)
            t.SetApartmentState(ApartmentState.STA)
            t.IsBackground = True
            t.Start()
            ready.WaitOne()
        End SyncLock
    End Sub

    Public Sub Run(ByVal a As Action)
        Wait(Start(a))
    End Sub

    Public Function Run(Of T)(ByVal f As Func(Of T)) As T
        EnsureStarted()
        Dim r = invoker.BeginInvoke(f)
        Assert.True(r.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(120)), "the step did not end")
        Return CType(invoker.EndInvoke(r), T)
    End Function

    ''' <summary>Starts a step that will show message boxes; Wait on the result after answering them.</summary>
    Public Function Start(ByVal a As Action) As IAsyncResult
        EnsureStarted()
        Return invoker.BeginInvoke(a)
    End Function

    Public Sub Wait(ByVal r As IAsyncResult)
        Assert.True(r.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(120)), "the step did not end")
        invoker.EndInvoke(r)
    End Sub

    ''' <summary>Opens a new main form, as the program's start does.</summary>
    Public Sub Reopen()
        Run(Sub()
                Program.My.MyProject.Forms.frmMainPage = Nothing
                Main.Show()
            End Sub)
    End Sub

    ''' <summary>Raises a control's Click event, as a click of the user does.</summary>
    Public Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>Calls one of the main form's own members by name (on the UI thread).</summary>
    Public Function CallMain(ByVal name As String, ParamArray ByVal args() As Object) As Object
        Return GetType(Program.frmMainPage).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(Main, args)
    End Function

    ''' <summary>One of the main form's private controls, by name (on the UI thread).</summary>
    Public Function Control(Of T)(ByVal name As String) As T
        Return CType(GetType(Program.frmMainPage).GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main), T)
    End Function

    ''' <summary>Raises a control's event through its protected On... method.</summary>
    Public Sub Raise(ByVal c As Control, ByVal method As String)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Logs in with the seeded administrator through the data service (which refuses the licence),
    ''' then sets up what login does after "License Check = OK", where the later jobs begin.
    ''' </summary>
    Public Sub LoginBehindLicenceCheck()
        Reopen()
        Run(Sub()
                Main.i_site_id.Text = "100200300"
                Main.i_account_id.Text = "admin@example.com"
                Main.i_account_password.Text = "secret1"
            End Sub)
        Dim r = Start(Sub() Click(Main.b_login_2))
        Assert.StartsWith("Not Licensed|", Answer())
        Wait(r)
        Run(Sub()
                Main.l_name.Visible = True
                Main.i_name.Visible = True
                Main.p_profile.Enabled = True
                Main.p_setup.Enabled = True
                Main.o_tabs.SelectedTab = Main.o_tabs_profiles
                CallMain("clear_profile")
                Main.b_deactivate_2.Visible = True
                Main.b_deactivate_2_disabled.Visible = False
            End Sub)
    End Sub

    Public Function TabNames() As String()
        Return Run(Function() Main.o_tabs.TabPages.Cast(Of TabPage).Select(Function(p) p.Name).ToArray())
    End Function

    ''' <summary>Waits for a dialog of the program's to open and returns it.</summary>
    Public Function Dialog(Of T As Form)() As T
        For i As Integer = 1 To 300
            Dim found = Run(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible))
            If found IsNot Nothing Then Return found
            Thread.Sleep(100)
        Next
        Throw New TimeoutException("no " & GetType(T).Name)
    End Function

    ''' <summary>Answers a message box if one shows within a few seconds.</summary>
    Public Sub AnswerIfAny()
        Try
            Answer(seconds:=3)
        Catch ex As TimeoutException
        End Try
    End Sub

    ''' <summary>Waits for a message box, presses the button and returns "title|text".</summary>
    Public Function Answer(Optional ByVal button As String = "OK", Optional ByVal seconds As Integer = 60) As String
        Dim limit = Date.Now.AddSeconds(seconds)
        Do While Date.Now < limit
            Dim found = Run(Function()
                                For Each f As Form In Application.OpenForms
                                    If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                                        Dim text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                        For Each b In f.Controls.OfType(Of Button)()
                                            If b.Text.Replace("&", "") = button Then
                                                Dim title = f.Text
                                                f.BeginInvoke(New Action(AddressOf b.PerformClick))
                                                Return title & "|" & text
                                            End If
                                        Next
                                    End If
                                Next
                                Return Nothing
                            End Function)
            If found IsNot Nothing Then Return found
            Thread.Sleep(100)
        Loop
        Throw New TimeoutException("no message box with a " & button & " button")
    End Function
End Module
