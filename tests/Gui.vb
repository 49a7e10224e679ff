Option Strict Off

Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program's code on one GUI thread, started as the program starts (FormMain), with
''' the settings pointed at this machine, and answers the dialogs it opens.
''' </summary>
Public Module Gui

    Private UiThread As Thread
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
                                            For Each F As Form In Application.OpenForms
                                                If F.Modal AndAlso F.Visible AndAlso Queue.Count > 0 AndAlso Seen.Add(F) Then
                                                    Dim M = F.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                                    If M IsNot Nothing Then Messages.Add(CStr(M.GetValue(F)))
                                                    Queue.Dequeue()(F)
                                                    Exit For
                                                End If
                                            Next
                                        End Sub
                     Messages.Clear()
                     T.Start()
                     Try
                         A()
                         Application.DoEvents()
                         If Queue.Count > 0 Then Throw New Exception(Queue.Count & " expected dialog(s) did not open")
                     Catch ex As Exception
                         Err = ex
                     Finally
                         T.Stop()
                         T.Dispose()
                     End Try
                     Done.Set()
                 End Sub)
        If Not Done.Wait(300000) Then Throw New TimeoutException()
        If Err IsNot Nothing Then Throw New Exception(Err.ToString(), Err)
    End Sub

    ''' <summary>Closes a dialog as if the button for R was pressed.</summary>
    Public Function Press(ByVal R As DialogResult) As Action(Of Form)
        Return Sub(F) F.DialogResult = R
    End Function

    ''' <summary>
    ''' Starts the program once, then opens a fresh copy of the file Name (Sample.csd from the
    ''' program's folder when left out) through the first recent-file entry.
    ''' </summary>
    Public Sub Start(Optional ByVal Name As String = Nothing)
        Run(Sub()
                If Not [Class].My.Forms.FormMain.Visible Then
                    IO.Directory.CreateDirectory(Folder)
                    ' The update check asks the stand-in folder, not the maker's site.
                    SaveSetting(ProjectName, "VerUp", "Server", New Uri(IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/update"))).AbsoluteUri & "/")
                    [Class].My.Forms.FormMain.Show()
                End If
                For Each F As Form In New List(Of Form)([Class].My.Forms.FormMain.MdiChildren)
                    F.Close()
                Next
                If Name Is Nothing Then Name = IO.Path.Combine(SysPath, "Sample.csd")
                Dim Copy As String = IO.Path.Combine(Folder, IO.Path.GetFileName(Name))
                If Copy <> Name Then IO.File.Copy(Name, Copy, True)
                WriteF = False
                UserFileName(1) = Copy
                NFile = Math.Max(NFile, 1)
                [Class].My.Forms.FormMain.mnuFileName1.PerformClick()
            End Sub)
    End Sub

End Module
