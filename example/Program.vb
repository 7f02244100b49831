' Plays the Writer host's part: asks the plug-in for content, as the host does on "Insert".
Module Program
    <STAThread>
    Sub Main()
        Dim content As String = Nothing
        Dim result = New Media_Player.MediaPlayer().CreateContent(Nothing, content)
        Console.WriteLine(result.ToString())
        Console.WriteLine(content)
    End Sub
End Module
