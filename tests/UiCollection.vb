Imports System.Reflection

' The tests that share the UI thread; when they are done, the program's default form instances
' (kept by the program after their dialogs close) are disposed on that thread.
<CollectionDefinition("UI")>
Public Class UiCollection
    Implements ICollectionFixture(Of UiSession)
End Class

Public Class UiSession
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Ui.Run(Sub()
                   Dim forms = Global.IM3570SampleApplication.My.MyProject.Forms
                   For Each field In forms.GetType().GetFields(BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
                       Dim f = TryCast(field.GetValue(forms), Form)
                       If f IsNot Nothing Then f.Dispose()
                   Next
               End Sub)
    End Sub
End Class
