Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub RunOpensOnOpenUrlAndEndsWhenItCloses()
        ' OpenURL's assembly is used to look up the generated application class by name, and
        ' passing True lets CreateInstance use a non-public constructor.
        Dim appType = GetType(Pioneer_Web_1._2.OpenURL).Assembly.GetType("Pioneer_Web_1._2.My.MyApplication")
        Dim app As Object = Activator.CreateInstance(appType, True)
        Dim shown As Form = Nothing
        ' Run blocks in its message loop, so a tick after about 200 ms takes the first open form,
        ' stops the timer and closes that form, which should end Run.
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   timer.Stop()
                                   shown = Application.OpenForms(0)
                                   shown.Close()
                               End Sub
        timer.Start()
        ' app is typed Object, so this call is late-bound and resolved at run time.
        app.Run(New String() {})
        Assert.IsType(Of Pioneer_Web_1._2.OpenURL)(shown)
        Assert.True(shown.IsDisposed)
    End Sub

End Class
