' Registers a Writer content source that, when invoked, shows a form and turns its URL, autoplay,
' centering, size and download-link choices into player HTML. CreateContent reads every field
' after the dialog closes but before the form is disposed. It concatenates an object element
' holding params and a nested embed element, then hands the string back through newContent.
Imports WindowsLive.Writer.Api

Namespace Media_Player
<WriterPlugin("0d906b25-7879-4e14-83ae-565012503966", _
"Media Player", _
Description:="Media Player", _
ImagePath:="MediaPlayerIcon.png", _
HasEditableOptions:=False, _
PublisherUrl:="http://publisher.example")> _
<InsertableContentSource("Media Player")> _
Public Class MediaPlayer
    Inherits ContentSource
    ''' <summary>
    ''' Shows Form1 modally and builds the post's player HTML from its fields; OK is returned once
    ''' the HTML has been built; a dialog closed without OK inserts nothing.
    ''' </summary>
    Public Overrides Function CreateContent(ByVal dialogOwner As System.Windows.Forms.IWin32Window, ByRef newContent As String) As System.Windows.Forms.DialogResult
        ' The Using block disposes the form at its end, so every read of its controls must stay
        ' inside it.
        Using vDialog As New Form1()
        Dim res As DialogResult = vDialog.ShowDialog()

        ' The empty-URL test runs before the OK test, so an empty URL never builds HTML. In that
        ' case newContent is left unset and the function reaches End Function, returning the
        ' default DialogResult value.
        If vDialog.TextBoxURL.Text = "" Then
            If res = DialogResult.OK Then
                MsgBox("Please Enter a URL", MsgBoxStyle.OkOnly, "Media Player")
            End If
        ElseIf res = DialogResult.OK Then
            Try
                Dim CenterStart As String
                Dim AutoStart As Boolean
                Dim CenterEnd As String
                Dim URL As String
                Dim width As String
                Dim height As String
                Dim DownloadLink As String

                URL = vDialog.TextBoxURL.Text

                If vDialog.CheckBoxAutoPlayYES.Checked Then
                    ' AutoStart is a Boolean, which the HTML below writes
                    ' back as "True"/"False" in the AutoStart attributes.
                    AutoStart = True
                Else
                    AutoStart = False
                End If

                ' Both centering strings follow the same checkbox, so the opening and closing
                ' center tags are always added or left out together.
                If vDialog.CheckBoxCenterMP3Player.Checked Then
                    CenterStart = "<center>"
                Else
                    CenterStart = ""
                End If

                If vDialog.CheckBoxCenterMP3Player.Checked Then
                    CenterEnd = "</center>"
                Else
                    CenterEnd = ""
                End If

                ' Width and height are copied exactly as typed into both the object and embed
                ' tags; for example, 320 becomes width="320".
                width = vDialog.TextBoxWidth.Text
                height = vDialog.TextBoxHeight.Text

                If vDialog.CheckBoxDownloadLinkYES.Checked Then
                    ' The download link reuses the same URL as the player source.
                    DownloadLink = "<p></p><a href=""" & URL & """>Download this Media File - (Right Click)</a><p></p>"
                Else
                    DownloadLink = ""
                End If

                Dim ObjectStart As String = "<object id=""MediaPlayer""  width=""" & width & """ height=""" & height & """ classid=""CLSID:6BF52A52-394A-11d3-B153-00C04F79FAA6"""
                Dim Codebase As String = "codebase = ""http://activex.microsoft.com/activex/controls/mplayer/en/nsmp2inf.cab#Version=5,1,52,701"""
                Dim Standby As String = "standby = ""Loading Microsoft Windows Media Player components..."""
                Dim ObjectType As String = "type=""application/x-oleobject"">"
                Dim ParamURL As String = "<param name=""URL"" value=""" & URL & """>"
                Dim ParamShowControls As String = "<param name=""showcontrols"" value=""true"">"
                Dim ParamStretchToFit As String = "<param name=""stretchtofit"" value=""true"">"
                Dim ParamAutoStart As String = "<PARAM NAME=""AutoStart"" VALUE=""" & AutoStart & """>"
                Dim EmbedStart As String = "<embed width=""" & width & """ height=""" & height & """ src=""" & URL & """ showcontrols=""true"" stretchtofit=""true"" pluginspage=""http://www.microsoft.com/Windows/MediaPlayer/"" name=""MediaPlayer"" autostart=""" & AutoStart & """ EnablePositionControls=""false"" ShowPositionControls=""true"" type=""application/x-mplayer2"">"
                Dim EmbedEnd As String = "</embed>"
                Dim ObjectEnd As String = "</object>"

                ' The center wrapper is outermost, the embed sits inside the object after its
                ' params, and the download link comes after the object but still inside the
                ' centering.
                newContent = CenterStart & ObjectStart & Codebase & Standby & ObjectType & ParamURL & ParamShowControls & ParamStretchToFit & ParamAutoStart & EmbedStart & EmbedEnd & ObjectEnd & DownloadLink & CenterEnd

                ' Only this path returns OK. An exception in the Try is caught and control falls
                ' through to the default return.
                Return System.Windows.Forms.DialogResult.OK
            Catch ex As Exception

            End Try

        End If
        End Using

    End Function
End Class
End Namespace
