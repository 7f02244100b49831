Namespace Media_Player
''' <summary>
''' The dialog whose fields MediaPlayer.CreateContent reads; also the program's main window.
''' </summary>
Public Class Form1
    Inherits Form
    ''' <summary>
    ''' The tests find each field with Controls.Find by these Name values, so renaming a control
    ''' breaks those lookups.
    ''' </summary>
    Friend TextBoxURL As New TextBox With {.Name = "TextBoxURL"}
    Friend TextBoxWidth As New TextBox With {.Name = "TextBoxWidth"}
    Friend TextBoxHeight As New TextBox With {.Name = "TextBoxHeight"}
    Friend CheckBoxAutoPlayYES As New CheckBox With {.Name = "CheckBoxAutoPlayYES", .Text = "Auto play"}
    Friend CheckBoxCenterMP3Player As New CheckBox With {.Name = "CheckBoxCenterMP3Player", .Text = "Center the player"}
    Friend CheckBoxDownloadLinkYES As New CheckBox With {.Name = "CheckBoxDownloadLinkYES", .Text = "Download link"}
    ''' <summary>
    ''' Setting DialogResult means a click gives a modal caller OK as its result.
    ''' </summary>
    Friend ButtonOK As New Button With {.Name = "ButtonOK", .Text = "OK", .DialogResult = DialogResult.OK}

    Public Sub New()
        Text = "Media Player"
        ' Each control is 22 pixels high and sits 26 below the previous one; after ten controls y
        ' is 8 + 10 × 26 = 268, which leaves a 4-pixel margin under the button at 242–264.
        Dim y As Integer = 8
        For Each c As Control In New Control() {New Label With {.Text = "URL"}, TextBoxURL, New Label With {.Text = "Width"}, TextBoxWidth,
                New Label With {.Text = "Height"}, TextBoxHeight, CheckBoxAutoPlayYES, CheckBoxCenterMP3Player, CheckBoxDownloadLinkYES, ButtonOK}
            c.SetBounds(8, y, 280, 22)
            Controls.Add(c)
            y += 26
        Next
        ClientSize = New Drawing.Size(296, y)
        ' A form shown modelessly, as the main window is, does not close when DialogResult is set,
        ' so the click also closes it.
        AddHandler ButtonOK.Click, Sub() Close()
    End Sub
End Class
End Namespace
