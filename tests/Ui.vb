Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: TestCollectionOrderer("WiiGameManager.Tests.ByClassName", "WiiGameManager.Tests")>

''' <summary>
''' Runs each test on one UI thread, as the program runs, and answers the dialogs the program
''' shows with the buttons the test names.
''' </summary>
Module Ui
    Private uiThread As Thread
    Private host As Control
    Private answers As New Queue(Of String)
    Private WithEvents answerTimer As System.Windows.Forms.Timer

    ''' <summary>The program's folder: the console runner sits beside the program.</summary>
    Public ReadOnly Property AppDir As String
        Get
            Return Application.StartupPath
        End Get
    End Property

    Public ReadOnly Property Main As Wii_Game_Manager.frmMain
        Get
            Return Wii_Game_Manager.My.MyProject.Forms.frmMain
        End Get
    End Property

    Public Sub Run(ByVal body As Action)
        If uiThread Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            uiThread = New Thread(Sub()
                                      host = New Control()
                                      host.CreateControl()
                                      answerTimer = New System.Windows.Forms.Timer() With {.Interval = 150}
                                      answerTimer.Start()
                                      ready.Set()
                                      Application.Run()
                                  End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
            ready.WaitOne()
            ' forms left open crash Mono's finalizer when the runner exits
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Run(Sub()
                                                                          For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                                                              f.Dispose()
                                                                          Next
                                                                      End Sub)
        End If
        Dim err As ExceptionDispatchInfo = Nothing
        host.Invoke(New MethodInvoker(Sub()
                                          answers.Clear()
                                          ' the queue runs only inside a test: a tick between tests would
                                          ' start the next test from inside its copy's DoEvents
                                          Dim form As Wii_Game_Manager.frmMain = Wii_Game_Manager.My.MyProject.Forms.m_frmMain
                                          If form IsNot Nothing AndAlso Not form.IsDisposed AndAlso form.Visible Then form.Timer1.Start()
                                          Try
                                              body()
                                          Catch ex As Exception
                                              err = ExceptionDispatchInfo.Capture(ex)
                                          Finally
                                              form = Wii_Game_Manager.My.MyProject.Forms.m_frmMain
                                              If form IsNot Nothing AndAlso Not form.IsDisposed Then form.Timer1.Stop()
                                          End Try
                                      End Sub))
        If err IsNot Nothing Then err.Throw()
    End Sub

    ''' <summary>Answers the next dialogs, in order, with the buttons named (e.g. "OK", "Yes to all").</summary>
    Public Sub Answer(ByVal ParamArray buttons() As String)
        For Each b As String In buttons
            answers.Enqueue(b)
        Next
    End Sub

    ''' <summary>The texts of the dialogs answered so far.</summary>
    Public Seen As New List(Of String)

    Private Sub answerTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles answerTimer.Tick
        If answers.Count = 0 Then Return
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Visible AndAlso f.Modal Then
                ' Mono's MessageBox draws its text itself and keeps it in msgbox_text
                Dim msg As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Seen.Add(f.Text & ": " & String.Join(" ", AllTexts(f)) & If(msg Is Nothing, "", " " & CStr(msg.GetValue(f))))
                Dim want As String = answers.Dequeue()
                Dim b As Button = Buttons(f).FirstOrDefault(Function(x) x.Text.Replace("&", "").Equals(want, StringComparison.OrdinalIgnoreCase))
                If b IsNot Nothing Then
                    b.PerformClick()
                Else
                    f.DialogResult = If(want = "Cancel", DialogResult.Cancel, DialogResult.OK)
                End If
                Return
            End If
        Next
    End Sub

    Private Function Buttons(ByVal c As Control) As IEnumerable(Of Button)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) If(TypeOf x Is Button, {DirectCast(x, Button)}, Buttons(x)))
    End Function

    Private Function AllTexts(ByVal c As Control) As IEnumerable(Of String)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x.Text}.Concat(AllTexts(x)))
    End Function

    ''' <summary>Keeps the UI running until the condition holds or the seconds run out.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function
End Module

''' <summary>
''' Runs the test classes in name order, so J01 (which starts the program afresh and closes it) runs first:
''' modules of the program keep the controls of the frmMain they first saw (AddFilesToListview.tabCtrl,
''' FileAndFolderOpen.fb1), so no test may touch them before J01 has closed its window.
''' </summary>
Public Class ByClassName
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal testCollections As IEnumerable(Of Abstractions.ITestCollection)) As IEnumerable(Of Abstractions.ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return testCollections.OrderBy(Function(c) c.DisplayName, StringComparer.Ordinal)
    End Function
End Class
