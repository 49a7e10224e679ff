Option Strict Off

Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's code on one GUI thread, started as the program starts (FormMain), with
''' the settings pointed at this machine, and answers the dialogs it opens.
''' </summary>
Friend Module Gui

    Private UiThread As Thread
    Private Started As Boolean
    Private HandlerError As Exception
    Private ReadOnly Jobs As New System.Collections.Concurrent.BlockingCollection(Of Action)
    ''' <summary>The texts of the message boxes answered by the last Run.</summary>
    Public Messages As New List(Of String)

    Public ReadOnly Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "ClassTests")

    ''' <summary>
    ''' Runs A on the GUI thread and answers, in order, each modal dialog it opens.
    ''' </summary>
    Public Sub Run(ByVal A As Action, ParamArray Answers() As Action(Of Form))
        If UiThread Is Nothing Then
            UiThread = New Thread(Sub()
                                      ' An exception in an event handler fails the run instead of ending the program.
                                      AddHandler Application.ThreadException, Sub(S, E)
                                                                                  If HandlerError Is Nothing Then HandlerError = E.Exception
                                                                              End Sub
                                      For Each J As Action In Jobs.GetConsumingEnumerable()
                                          J()
                                      Next
                                  End Sub)
            UiThread.SetApartmentState(ApartmentState.STA)
            UiThread.IsBackground = True
            UiThread.Start()
        End If
        Dim Done As New ManualResetEventSlim
        Dim Err As Exception = Nothing
        Jobs.Add(Sub()
                     Dim Queue As New Queue(Of Action(Of Form))(Answers)
                     Dim Seen As New HashSet(Of Form)
                     Dim T As New Windows.Forms.Timer With {.Interval = 50}
                     AddHandler T.Tick, Sub()
                                            Dim Open As New List(Of Form)
                                            For Each F As Form In Application.OpenForms
                                                Open.Add(F)
                                            Next
                                            For Each F As Form In Open
                                                If F.Modal AndAlso F.Visible AndAlso Queue.Count > 0 AndAlso Seen.Add(F) Then
                                                    Dim M = F.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                                    If M IsNot Nothing Then Messages.Add(CStr(M.GetValue(F)))
                                                    Dim Answer As Action(Of Form) = Queue.Dequeue()
                                                    ' The answer runs after this tick, so that the dialogs it opens get their own ticks.
                                                    F.BeginInvoke(Sub()
                                                                      Try
                                                                          Answer(F)
                                                                      Catch ex As Exception
                                                                          ' A failed answer closes the dialog and fails the run.
                                                                          If Err Is Nothing Then Err = ex
                                                                          F.DialogResult = DialogResult.Cancel
                                                                          F.Close()
                                                                      End Try
                                                                      ' A dialog that stays open (a refused entry) takes the next answer.
                                                                      Seen.Remove(F)
                                                                  End Sub)
                                                    Exit For
                                                End If
                                            Next
                                        End Sub
                     Messages.Clear()
                     T.Start()
                     HandlerError = Nothing
                     Try
                         A()
                         Application.DoEvents()
                         If HandlerError IsNot Nothing Then Throw New Exception("in an event handler", HandlerError)
                         If Queue.Count > 0 Then Throw New Exception(Queue.Count & " expected dialog(s) did not open")
                     Catch ex As Exception
                         If Err Is Nothing Then Err = ex
                     Finally
                         T.Stop()
                         T.Dispose()
                     End Try
                     Done.Set()
                 End Sub)
        If Not Done.Wait(60000) Then
            Dim L As String = ""
            For Each F As Form In Application.OpenForms
                Dim M = F.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                L &= F.GetType().Name & "[" & F.Visible & "," & F.Modal & If(M Is Nothing, "", "," & CStr(M.GetValue(F))) & "] "
            Next
            Throw New TimeoutException(L)
        End If
        If Err IsNot Nothing Then Throw New Exception(Err.ToString(), Err)
    End Sub

    ''' <summary>Closes a dialog as if the button for R was pressed.</summary>
    Public Function Press(ByVal R As DialogResult) As Action(Of Form)
        Return Sub(F)
                   F.DialogResult = R
                   F.Close()
               End Sub
    End Function

    ''' <summary>
    ''' Starts the program once, then opens a fresh copy of the file Name (Sample.csd from the
    ''' program's folder when left out) through the first recent-file entry.
    ''' </summary>
    Public Sub Start(Optional ByVal Name As String = Nothing)
        Run(Sub()
                If UiThread Is Threading.Thread.CurrentThread AndAlso Not Started Then
                    ' The first start is on a new machine: no settings, no Class.dat.
                    Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\VB and VBA Program Settings\" & ProjectName, False)
                    IO.File.Delete(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), ProjectName, "Class.dat"))
                    Started = True
                End If
                If Not [Class].My.Forms.FormMain.Visible Then
                    IO.Directory.CreateDirectory(Folder)
                    ' The update check asks the stand-in folder, not the maker's site.
                    SaveSetting(ProjectName, "VerUp", "Server", New Uri(IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/update"))).AbsoluteUri & "/")
                    [Class].My.Forms.FormMain.Show()
                End If
                If Name Is Nothing Then Name = IO.Path.Combine(SysPath, "Sample.csd")
                Dim Copy As String = IO.Path.Combine(Folder, IO.Path.GetFileName(Name))
                If Copy <> Name Then IO.File.Copy(Name, Copy, True)
                WriteF = False
                UserFileName(1) = Copy
                NFile = Math.Max(NFile, 1)
                [Class].My.Forms.FormMain.mnuFileName1.PerformClick()
            End Sub)
    End Sub


    Public Function Main() As FormMain
        Return [Class].My.Forms.FormMain
    End Function

    ''' <summary>The program's default form instances (FormClassA, FormPat, ...).</summary>
    Public ReadOnly Property Forms As [Class].My.MyProject.MyForms
        Get
            Return [Class].My.Forms
        End Get
    End Property

    ''' <summary>
    ''' Opens the menu that holds Item, so that its items get their enabled state, then chooses
    ''' Item as a user would.
    ''' </summary>
    Public Sub Choose(ByVal Item As ToolStripMenuItem)
        Dim P As ToolStripMenuItem = TryCast(Item.OwnerItem, ToolStripMenuItem)
        If P IsNot Nothing Then
            P.ShowDropDown()
            P.HideDropDown()
        End If
        Assert.True(Item.Enabled, Item.Text & " is off")
        Item.PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Raises a form's own event handler, as the control would.</summary>
    Public Sub Fire(ByVal Target As Object, ByVal Handler As String, ByVal Sender As Object, ByVal E As EventArgs)
        CallPrivate(Target, Handler, Sender, E)
    End Sub

    ''' <summary>Calls a form's own private routine.</summary>
    Public Sub CallPrivate(ByVal Target As Object, ByVal Name As String, ParamArray Args() As Object)
        Target.GetType().GetMethod(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, Args)
    End Sub

    ''' <summary>
    ''' Sends keys as the keyboard does (xdotool KeyArgs, such as "type 1401" or "key Return") to
    ''' the program's window, where Mono hands them to the control that has its focus.
    ''' </summary>
    Public Sub Keyboard(ByVal KeyArgs As String)
        Dim Words() As String = KeyArgs.Split(" "c)
        Xdotool(Words(0) & " --window " & Main.Handle.ToString() & " " & Words(1))
    End Sub

    ''' <summary>Clicks mouse button B at X, Y of control C, as the mouse does.</summary>
    Public Sub Mouse(ByVal C As Control, ByVal X As Integer, ByVal Y As Integer, ByVal B As Integer)
        Dim P As Drawing.Point = C.PointToScreen(New Drawing.Point(X, Y))
        Xdotool("mousemove " & P.X & " " & P.Y & " click " & B)
    End Sub

    Private Sub Xdotool(ByVal Args As String)
        Diagnostics.Process.Start("xdotool", Args).WaitForExit()
        For I = 1 To 20
            Application.DoEvents()
            Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>Types T into the dialog's first text box and presses OK.</summary>
    Public Function TypeIn(ByVal T As String) As Action(Of Form)
        Return Sub(F)
                   For Each C As Control In F.Controls
                       If TypeOf C Is TextBox Then C.Text = T : Exit For
                   Next
                   If F.AcceptButton IsNot Nothing Then F.AcceptButton.PerformClick() Else F.DialogResult = DialogResult.OK
               End Sub
    End Function

End Module
