<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Modal windows (MsgBox and ShowDialog) block a test under Mono: this hands each one to the test and closes message boxes.
Module ModalHelper
    ' Runs action; every modal form that opens meanwhile is handed once to handler. A failing handler closes the
    ' form, and its exception is thrown when action returns.
    Public Sub HandleModals(ByVal action As Action, ByVal handler As Action(Of Form))
        Dim seen As New HashSet(Of Form)
        Dim failure As Exception = Nothing
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                           If f.Modal AndAlso seen.Add(f) Then
                                               Try
                                                   handler(f)
                                               Catch ex As Exception
                                                   failure = ex
                                                   f.Close()
                                               End Try
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        If failure IsNot Nothing Then Throw failure
    End Sub

    ' Runs action and returns the texts of the message boxes it showed, each closed with OK.
    Public Function MessagesOf(ByVal action As Action) As List(Of String)
        Dim texts As New List(Of String)
        HandleModals(action, Sub(f)
                                 texts.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                                 f.Close()
                             End Sub)
        Return texts
    End Function

    ' The open forms of one type.
    Public Function OpenFormsOf(Of T As Form)() As List(Of T)
        Return Application.OpenForms.OfType(Of T)().ToList()
    End Function
End Module

' A test class whose tests open forms: they are closed after each test.
Public MustInherit Class FormTest
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        OpenFormsOf(Of Form)().ForEach(Sub(f) f.Close())
    End Sub
End Class
