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
        Using vDialog As New Form1()
        Dim res As DialogResult = vDialog.ShowDialog()

        ' An empty URL produces no inserted content.
        If vDialog.TextBoxURL.Text = "" Then
            If res = DialogResult.OK Then
                MsgBox("Please Enter a URL", MsgBoxStyle.OkOnly, "Media Player")
            End If
        ElseIf res = DialogResult.OK Then
            Try
                Dim WHY As String
                Dim MUST As Boolean
                Dim WHY2 As String
                Dim URL As String
                Dim width As String
                Dim height As String
                Dim DownloadLink As String

                URL = vDialog.TextBoxURL.Text

                If vDialog.CheckBoxAutoPlayYES.Checked Then
                    ' MUST is a Boolean, so these strings convert to True/False and are written
                    ' back as "True"/"False" in the AutoStart attributes.
                    MUST = "True"
                Else
                    MUST = "False"
                End If

                If vDialog.CheckBoxCenterMP3Player.Checked Then
                    WHY = "<center>"
                Else
                    WHY = ""
                End If

                ' Both centre tags follow the same checkbox, so they always appear as a pair or
                ' not at all.
                If vDialog.CheckBoxCenterMP3Player.Checked Then
                    WHY2 = "</center>"
                Else
                    WHY2 = ""
                End If

                width = vDialog.TextBoxWidth.Text
                height = vDialog.TextBoxHeight.Text

                If vDialog.CheckBoxDownloadLinkYES.Checked Then
                    DownloadLink = "<p></p><a href=""" & URL & """>Download this Media File - (Right Click)</a><p></p>"
                Else
                    DownloadLink = ""
                End If

                Dim WHY4 As String = "<object id=""MediaPlayer""  width=""" & width & """ height=""" & height & """ classid=""CLSID:6BF52A52-394A-11d3-B153-00C04F79FAA6"""
                Dim WHY5 As String = "codebase = ""http://activex.microsoft.com/activex/controls/mplayer/en/nsmp2inf.cab#Version=5,1,52,701"""
                Dim WHY6 As String = "standby = ""Loading Microsoft Windows Media Player components..."""
                Dim WHY7 As String = "type=""application/x-oleobject"">"
                Dim WHY8 As String = "<param name=""URL"" value=""" & URL & """>"
                Dim WHY9 As String = "<param name=""showcontrols"" value=""true"">"
                Dim WHY10 As String = "<param name=""stretchtofit"" value=""true"">"
                Dim WHY11 As String = "<PARAM NAME=""AutoStart"" VALUE=""" & MUST & """>"
                ' The embed nested in the object is the fallback player; it repeats the size, URL
                ' and autostart values so both paths behave alike.
                Dim WHY12 As String = "<embed width=""" & width & """ height=""" & height & """ src=""" & URL & """ showcontrols=""true"" stretchtofit=""true"" pluginspage=""http://www.microsoft.com/Windows/MediaPlayer/"" name=""MediaPlayer"" autostart=""" & MUST & """ EnablePositionControls=""false"" ShowPositionControls=""true"" type=""application/x-mplayer2"">"
                Dim WHY13 As String = "</embed>"
                Dim WHY14 As String = "</object>"

                ' Order matters: the download link sits before the closing centre tag, so it is
                ' centred along with the player.
                newContent = WHY & WHY4 & WHY5 & WHY6 & WHY7 & WHY8 & WHY9 & WHY10 & WHY11 & WHY12 & WHY13 & WHY14 & DownloadLink & WHY2

                Return System.Windows.Forms.DialogResult.OK
            Catch ex As Exception

            End Try

        End If
        End Using

    End Function
End Class
End Namespace
