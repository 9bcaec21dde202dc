Imports System.Globalization
Imports System.Threading

<Collection("UI")>
Public Class OptionTests
    Implements IDisposable

    ''' <summary>
    ''' The application's default settings object, shared by every test here; tests save Language to
    ''' disk and Reload it, so Dispose writes "AUTO" back.
    ''' </summary>
    Private ReadOnly Settings As Global.IM3570SampleApplication.My.MySettings = Global.IM3570SampleApplication.My.MySettings.Default
    Private culture, uiCulture As CultureInfo

    Public Sub New()
        Ui.Reset()
        StartInstrument()
        ' The cultures are read on the UI thread because each thread has its own culture, and
        ' StartsInTheChosenLanguage changes that thread's.
        Ui.Run(Sub()
                   culture = Thread.CurrentThread.CurrentCulture
                   uiCulture = Thread.CurrentThread.CurrentUICulture
               End Sub)
    End Sub

    ' The user settings file and the UI thread's culture are shared by every test.
    Public Sub Dispose() Implements IDisposable.Dispose
        Settings.Language = "AUTO"
        Settings.Save()
        Ui.Run(Sub()
                   Thread.CurrentThread.CurrentCulture = culture
                   Thread.CurrentThread.CurrentUICulture = uiCulture
               End Sub)
        StopInstrument()
    End Sub

    ''' <summary>Opens Tool > Option with the saved language, runs action on the dialog, closes the main window.</summary>
    Private Sub WithOption(saved As String, action As Action(Of Form_Option))
        ' Saved before the program starts so that its startup sees this language.
        Settings.Language = saved
        Settings.Save()
        Ui.WhenShown(Of Form_Option)(action)
        Ui.Run(Sub()
                   Dim main = StartMain()
                   main.OptionToolStripMenuItem.PerformClick()
                   ' The menu click returns only after the dialog action has closed the option
                   ' dialog.
                   Assert.Empty(Application.OpenForms.OfType(Of Form_Option)())
                   main.Close()
               End Sub)
        ' Reload reads back what the dialog's OK stored, so Settings.Language shows the saved
        ' choice.
        Settings.Reload()
    End Sub

    <Fact>
    Public Sub OptionShowsSavedLanguageAndOkSavesNewChoice()
        Dim preselected As Boolean, changed As String = Nothing
        WithOption("en-US", Sub(f)
                                preselected = f.Rbtn_Lang_en.Checked
                                ' Read inside the action, on the UI thread, so the expected text
                                ' comes from the same resource culture as the program's message.
                                changed = Global.IM3570SampleApplication.My.Resources.LangChange
                                f.Rbtn_Lang_ja.Checked = True
                                f.Btn_Option_OK.PerformClick()
                            End Sub)
        Assert.True(preselected)
        Assert.Equal({changed}, Ui.Messages)
        Assert.Equal("ja-JP", Settings.Language)
    End Sub

    <Fact>
    Public Sub OptionOkWithoutChangeAndCancelKeepTheSetting()
        ' Neither an OK with the saved choice unchanged nor a Cancel after a change shows a
        ' message or alters ja-JP.
        WithOption("ja-JP", Sub(f) f.Btn_Option_OK.PerformClick())
        WithOption("ja-JP", Sub(f)
                                f.Rbtn_Lang_auto.Checked = True
                                f.Btn_Option_Cancel.PerformClick()
                            End Sub)
        Assert.Empty(Ui.Messages)
        Assert.Equal("ja-JP", Settings.Language)
    End Sub

    ''' <summary>Started with the saved language in a culture, the main window, its dialogs and
    ''' its messages (a failed link) are in the expected language.</summary>
    <Theory>
    <InlineData("ja-JP", "en-US", "ja-JP")>
    <InlineData("en-US", "ja-JP", "en-US")>
    <InlineData("AUTO", "ja-JP", "ja-JP")>
    Public Sub StartsInTheChosenLanguage(saved As String, startCulture As String, expected As String)
        Dim lang = CultureInfo.GetCultureInfo(expected)
        ' Each form's expected title is its "$this.Text" resource in the expected culture, e.g.
        ' Form_Main's ja-JP title for the first row.
        Dim text = Function(t As Type) New ComponentModel.ComponentResourceManager(t).GetString("$this.Text", lang)
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        listener.Start()
        ' A free port is taken and released at once, so nothing listens there and the LAN link
        ' fails with the connection error in the program's language.
        Dim closedPort = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        listener.Stop()
        Settings.Language = saved
        Settings.Save()
        Dim shown As New List(Of String)
        ' Both dialogs record their title and close; they are queued in the order in which the
        ' menu clicks show them.
        Ui.WhenShown(Of Form_Version)(Sub(f)
                                          shown.Add(f.Text)
                                          f.Btn_OK.PerformClick()
                                      End Sub)
        Ui.WhenShown(Of Form_Option)(Sub(f)
                                         shown.Add(f.Text)
                                         f.Btn_Option_Cancel.PerformClick()
                                     End Sub)
        Ui.Run(Sub()
                   ' Set on the UI thread before StartMain; with "AUTO" saved, as in the third
                   ' row, this ja-JP culture decides the language.
                   Thread.CurrentThread.CurrentCulture = New CultureInfo(startCulture)
                   Thread.CurrentThread.CurrentUICulture = Thread.CurrentThread.CurrentCulture
                   Dim main = StartMain()
                   shown.Add(main.Text)
                   main.バージョン情報ToolStripMenuItem.PerformClick()
                   main.OptionToolStripMenuItem.PerformClick()
                   main.Rbtn_LAN.Checked = True
                   main.Tbx_LAN_address.Text = "127.0.0.1"
                   main.Tbx_LAN_port.Text = CStr(closedPort)
                   main.Btn_LCR.PerformClick()
                   main.Close()
               End Sub)
        ' Titles in order: main window, version dialog, option dialog.
        Assert.Equal({text(GetType(Form_Main)), text(GetType(Form_Version)), text(GetType(Form_Option))}, shown)
        ' The last message is the connection error; its opening text must match the resource
        ' looked up in the expected culture.
        Assert.StartsWith(Global.IM3570SampleApplication.My.Resources.ResourceManager.GetString("ConnectErr1", lang), Ui.Messages.Last())
    End Sub

    <Fact>
    Public Sub VersionShowsLogoAndOkCloses()
        Dim logo As Boolean
        Ui.WhenShown(Of Form_Version)(Sub(f)
                                          ' Checked inside the action while the dialog is still
                                          ' open.
                                          logo = f.PictureBox1.Image IsNot Nothing
                                          f.Btn_OK.PerformClick()
                                      End Sub)
        Ui.Run(Sub()
                   Dim main = StartMain()
                   main.バージョン情報ToolStripMenuItem.PerformClick()
                   Assert.Empty(Application.OpenForms.OfType(Of Form_Version)())
                   main.Close()
               End Sub)
        Assert.True(logo)
    End Sub
End Class
