<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' CreateContent blocks in the dialog's message loop, so each test queues an Application.Idle
''' handler first to work the dialog from inside that loop; the tests share OpenForms and Idle,
''' which is why parallel runs are disabled.
''' </summary>
Public Class MediaPlayerTests
    ''' <summary>Once a dialog is open and idle, lets fill set its fields, then clicks its OK button, or closes it when ok is False.</summary>
    Private Shared Sub OnDialog(ByVal fill As Action(Of Form), Optional ByVal ok As Boolean = True)
        ' The handler is set to Nothing before it is assigned, so the lambda can name itself in
        ' RemoveHandler.
        Dim handler As EventHandler = Nothing
        handler = Sub(sender, e)
                      ' Idle can fire before any form opens; returning early keeps the handler
                      ' waiting until one does.
                      If Application.OpenForms.Count = 0 Then Return
                      ' The handler unhooks itself before acting, so it runs once rather than on
                      ' every later idle.
                      RemoveHandler Application.Idle, handler
                      Dim form As Form = Application.OpenForms(0)
                      fill?.Invoke(form)
                      ' Find searches child controls too, and indexing (0) throws if no control
                      ' has that name.
                      If ok Then CType(form.Controls.Find("ButtonOK", True)(0), Button).PerformClick() Else form.Close()
                  End Sub
        AddHandler Application.Idle, handler
    End Sub

    ''' <summary>
    ''' The width and height are always 640 and 360, and all three check boxes get the same checked
    ''' value.
    ''' </summary>
    Private Shared Function Insert(ByVal url As String, ByVal checked As Boolean, ByRef content As String) As DialogResult
        OnDialog(Sub(form)
                     form.Controls.Find("TextBoxURL", True)(0).Text = url
                     form.Controls.Find("TextBoxWidth", True)(0).Text = "640"
                     form.Controls.Find("TextBoxHeight", True)(0).Text = "360"
                     For Each name As String In {"CheckBoxAutoPlayYES", "CheckBoxCenterMP3Player", "CheckBoxDownloadLinkYES"}
                         CType(form.Controls.Find(name, True)(0), CheckBox).Checked = checked
                     Next
                 End Sub)
        ' The handler must already be queued here, because this call only returns once the dialog
        ' closes.
        Return New Media_Player.MediaPlayer().CreateContent(Nothing, content)
    End Function

    <Fact>
    Public Sub AllBoxesCheckedCentreThePlayerWithItsDownloadLink()
        Dim content As String = Nothing
        Assert.Equal(DialogResult.OK, Insert("http://m/a.mp3", True, content))
        ' The two spaces after the id are matched exactly.
        Assert.StartsWith("<center><object id=""MediaPlayer""  width=""640"" height=""360""", content)
        Assert.Contains("<param name=""URL"" value=""http://m/a.mp3"">", content)
        Assert.Contains("VALUE=""True""><embed width=""640"" height=""360"" src=""http://m/a.mp3""", content)
        Assert.Contains("autostart=""True""", content)
        Assert.EndsWith("</object><p></p><a href=""http://m/a.mp3"">Download this Media File - (Right Click)</a><p></p></center>", content)
    End Sub

    <Fact>
    Public Sub NoBoxesCheckedGiveAPlainPlayerThatWaits()
        Dim content As String = Nothing
        Assert.Equal(DialogResult.OK, Insert("http://m/a.mp3", False, content))
        Assert.StartsWith("<object", content)
        Assert.EndsWith("</embed></object>", content)
        Assert.Contains("VALUE=""False""", content)
        Assert.Contains("autostart=""False""", content)
    End Sub

    <Fact>
    Public Sub EmptyUrlOrNoOKInsertsNothing()
        Dim content As String = Nothing
        ' OK with the URL empty, then the warning that follows is closed.
        OnDialog(Sub(form) OnDialog(Nothing, False))
        ' With the URL empty, OK yields None instead of inserting.
        Assert.Equal(DialogResult.None, New Media_Player.MediaPlayer().CreateContent(Nothing, content))
        ' Closing the dialog without OK also gives None, and content stays Nothing after both
        ' calls.
        OnDialog(Sub(form) form.Controls.Find("TextBoxURL", True)(0).Text = "http://m/a.mp3", False)
        Assert.Equal(DialogResult.None, New Media_Player.MediaPlayer().CreateContent(Nothing, content))
        Assert.Null(content)
    End Sub

    <Fact>
    Public Sub IconTheRegistrationNamesIsEmbedded()
        ' ImagePath is read late-bound from the attribute object, and indexing (0) throws if the
        ' attribute is absent.
        Dim plugin = GetType(Media_Player.MediaPlayer).GetCustomAttributes(GetType(WindowsLive.Writer.Api.WriterPluginAttribute), False)(0)
        Assert.NotNull(GetType(Media_Player.MediaPlayer).Assembly.GetManifestResourceStream(plugin.ImagePath))
    End Sub

    <Fact>
    Public Sub ProgramOpensForm1AndEndsOnOK()
        Dim shown As Type = Nothing
        OnDialog(Sub(form) shown = form.GetType())
        ' The entry point gets an empty argument array; the Idle handler records the form type and
        ' then clicks OK, so Invoke returns.
        GetType(Media_Player.MediaPlayer).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        Assert.Equal(GetType(Media_Player.Form1), shown)
    End Sub
End Class
