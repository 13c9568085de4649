Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the stand-in's address and sa password from the test command, the login
''' as sa, and a WinForms timer that answers the modal windows a job opens.
''' </summary>
Public MustInherit Class UiTest
    Implements IDisposable

    Protected Shared ReadOnly Server As String = Environment.GetEnvironmentVariable("STANDIN_SERVER")
    Protected Shared ReadOnly SaPassword As String = Environment.GetEnvironmentVariable("STANDIN_SA_PASSWORD")

    Protected Shared Sub LoginSa(Optional ByVal psCatalog As String = "master")
        Assert.Empty(Answer(Sub() gSqlserver.Login(Server, psCatalog, False, "sa", SaPassword)))
        Assert.True(gSqlserver.LoggedIn)
    End Sub

    Protected Shared Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
    End Function

    ''' <summary>
    ''' Runs the job; each time a dialog is on top and waits, the next answer is posted to it. Message
    ''' boxes are closed and their texts returned; a dialog left without an answer is closed too, and
    ''' its title returned. An answer that throws closes its dialog, and the exception fails the test.
    ''' </summary>
    Protected Shared Function Answer(ByVal poJob As Action, ByVal ParamArray paAnswers() As Action(Of Form)) As List(Of String)
        Dim laShown As New List(Of String)
        Dim lnNext As Integer = 0
        Dim lbBusy As Boolean = False
        Dim loFailure As Exception = Nothing
        Using loTimer As New Timer With {.Interval = 100}
            AddHandler loTimer.Tick,
                Sub()
                    Dim loTop As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                    If loTop Is Nothing Then Return
                    Dim loText As FieldInfo = loTop.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If loText IsNot Nothing Then
                        laShown.Add(CStr(loText.GetValue(loTop)))
                        loTop.Close()
                    ElseIf Not lbBusy AndAlso lnNext < paAnswers.Length Then
                        lbBusy = True
                        Dim loAnswer As Action(Of Form) = paAnswers(lnNext)
                        lnNext += 1
                        loTop.BeginInvoke(Sub()
                                              Try
                                                  loAnswer(loTop)
                                              Catch ex As Exception
                                                  loFailure = ex
                                                  loTop.Close()
                                              End Try
                                              lbBusy = False
                                          End Sub)
                    ElseIf Not lbBusy Then
                        laShown.Add("unanswered: " & loTop.Text)
                        loTop.Close()
                    End If
                End Sub
            loTimer.Start()
            poJob()
        End Using
        ' An answer's failed assertion fails the test.
        If loFailure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(loFailure).Throw()
        Return laShown
    End Function

    ''' <summary>Each test starts with new windows.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        With Global.auditDB_MsSql.My.Forms
            .frmMain = Nothing
            .frmLogin = Nothing
            .frmCreateNewDB = Nothing
            .frmScriptEditor = Nothing
            .frmRunScriptTemplate = Nothing
        End With
    End Sub
End Class
