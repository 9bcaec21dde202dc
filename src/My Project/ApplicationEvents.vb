Namespace My
    Partial Friend Class MyApplication
        ' Keeps the culture the program started in, used by Form_Main.LanguageSet for "AUTO", and
        ' applies a chosen language before the main window is built, so its layout texts follow it.
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Variable.defaultlang = Globalization.CultureInfo.CurrentCulture.Name
            If My.Settings.Language <> "AUTO" Then
                Threading.Thread.CurrentThread.CurrentUICulture = Globalization.CultureInfo.CreateSpecificCulture(My.Settings.Language)
            End If
        End Sub
    End Class
End Namespace
