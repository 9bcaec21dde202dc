Namespace My
    Partial Friend Class MyApplication
        ' Keeps the culture the program started in, used by Form_Main.LanguageSet for "AUTO".
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Variable.defaultlang = Globalization.CultureInfo.CurrentCulture.Name
        End Sub
    End Class
End Namespace
