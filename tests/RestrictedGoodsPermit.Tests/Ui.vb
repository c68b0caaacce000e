Imports System.Data.SqlClient
Imports System.Threading

''' <summary>
''' Runs the program's forms on one thread of their own, as the program does, and answers the
''' modal message boxes they show so that a test never hangs on one.
''' </summary>
Public Module Ui

    Private uiThread As Thread
    Private marshal As Control
    Private ReadOnly handlers As New Dictionary(Of String, Action(Of Form))

    ''' <summary>The texts of the message boxes shown since the last Clear, oldest first.</summary>
    Public ReadOnly Messages As New List(Of String)

    Private Sub EnsureThread()
        If uiThread IsNot Nothing Then Return
        Dim ready As New ManualResetEvent(False)
        uiThread = New Thread(Sub()
                                  marshal = New Control()
                                  marshal.CreateControl()
                                  Dim handle = marshal.Handle
                                  Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
                                  AddHandler tmr.Tick, AddressOf AnswerDialogs
                                  tmr.Start()
                                  ready.Set()
                                  Application.Run()
                              End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        ready.WaitOne()
    End Sub

    ''' <summary>Runs a test step on the forms' thread and hands on its exception.</summary>
    Public Sub Run(ByVal action As Action)
        EnsureThread()
        Dim failure As Exception = Nothing
        marshal.Invoke(New MethodInvoker(Sub()
                                             Try
                                                 action()
                                             Catch ex As Exception
                                                 failure = ex
                                             End Try
                                         End Sub))
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public Function Run(Of T)(ByVal func As Func(Of T)) As T
        Dim result As T
        Run(Sub() result = func())
        Return result
    End Function

    ''' <summary>The next modal form of this class name is handed to the action instead of being closed.</summary>
    Public Sub OnDialog(ByVal formName As String, ByVal action As Action(Of Form))
        SyncLock handlers
            handlers(formName) = action
        End SyncLock
    End Sub

    ''' <summary>The next message box is answered Yes, as the user confirms.</summary>
    Public Sub AnswerYes()
        OnDialog("MessageBoxForm", Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick())
    End Sub

    ''' <summary>Raises a control's protected On... event method, as the user's mouse or keyboard would.</summary>
    Public Sub Raise(ByVal ctl As Control, ByVal method As String, Optional ByVal e As EventArgs = Nothing)
        ctl.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, New Object() {If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>Types the texts into the named controls of a form.</summary>
    Public Sub SetText(ByVal frm As Form, ByVal values As Dictionary(Of String, String))
        Run(Sub()
                For Each kv In values
                    Ctl(Of Control)(frm, kv.Key).Text = kv.Value
                Next
            End Sub)
    End Sub

    Private ReadOnly answered As New HashSet(Of Form)

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not frm.Visible OrElse answered.Contains(frm) Then Continue For
            Dim action As Action(Of Form) = Nothing
            SyncLock handlers
                If handlers.TryGetValue(frm.GetType().Name, action) Then handlers.Remove(frm.GetType().Name)
            End SyncLock
            If action Is Nothing AndAlso frm.GetType().Name <> "MessageBoxForm" Then Continue For
            ' A form shown again (a default instance, say) is answered again.
            answered.Add(frm)
            AddHandler frm.VisibleChanged, Sub() If Not frm.Visible Then answered.Remove(frm)
            If action IsNot Nothing Then
                ' Posted to the dialog's own loop, so that the message boxes the action brings up are answered too.
                frm.BeginInvoke(New MethodInvoker(Sub()
                                                      Try
                                                          action(frm)
                                                      Catch ex As Exception
                                                          SyncLock Messages
                                                              Messages.Add("dialog handler failed: " & ex.Message)
                                                          End SyncLock
                                                          frm.Close()
                                                      End Try
                                                  End Sub))
            Else
                Dim field = frm.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                SyncLock Messages
                    Messages.Add(If(field Is Nothing, frm.Text, CStr(field.GetValue(frm))))
                End SyncLock
                frm.Close()
            End If
        Next
    End Sub

    ''' <summary>The program as MyApplication starts it: MainMenu shown, mainscreen inside.</summary>
    Public Function Start() As RestrictedGoodsPermit.MainMenu
        Return Run(Function()
                       Dim main = RestrictedGoodsPermit.My.MyProject.Forms.MainMenu
                       If Not main.Visible Then main.Show()
                       Return main
                   End Function)
    End Function

    ''' <summary>Clicks the menu item that opens the named screen and returns that MDI child.</summary>
    Public Function OpenScreen(ByVal formName As String) As Form
        Dim main = Start()
        Return Run(Function()
                       Dim item = main.MainMenuStrip.Items.Cast(Of ToolStripMenuItem)().SelectMany(Function(m) m.DropDownItems.Cast(Of ToolStripItem)()).First(Function(i) CStr(i.Tag) = formName)
                       item.PerformClick()
                       Return main.MdiChildren.Last(Function(f) f.GetType().Name = formName)
                   End Function)
    End Function

    Public Function Ctl(Of T As Control)(ByVal frm As Control, ByVal name As String) As T
        Return CType(frm.Controls.Find(name, True).Single(), T)
    End Function

    ''' <summary>Clicks a button of a form on the forms' thread, answering its message boxes.</summary>
    Public Sub Click(ByVal frm As Control, ByVal name As String)
        Run(Sub() Ctl(Of Button)(frm, name).PerformClick())
    End Sub

    Public Sub ClearMessages()
        SyncLock Messages
            Messages.Clear()
        End SyncLock
    End Sub

    ''' <summary>Runs SQL straight against the main database, for a test's own setup and checks.</summary>
    Public Function Db(ByVal sql As String, Optional ByVal connection As String = Nothing) As DataTable
        Start()
        Dim dt As New DataTable
        Using da As New SqlDataAdapter(sql, If(connection, RestrictedGoodsPermit.modGParam.StrConn))
            da.Fill(dt)
        End Using
        Return dt
    End Function

End Module
