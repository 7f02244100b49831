' Stand-in for the Writer host's plug-in API (WindowsLive.Writer.Api), which no registry serves:
' only what the plug-in uses, so that it compiles and a caller can play the host's part.

<AttributeUsage(AttributeTargets.Class)>
Public Class WriterPluginAttribute
    Inherits Attribute
    Public ReadOnly Id As String
    Public ReadOnly Name As String
    Public Property Description As String
    Public Property ImagePath As String
    Public Property HasEditableOptions As Boolean
    Public Property PublisherUrl As String

    Public Sub New(ByVal id As String, ByVal name As String)
        Me.Id = id
        Me.Name = name
    End Sub
End Class

<AttributeUsage(AttributeTargets.Class)>
Public Class InsertableContentSourceAttribute
    Inherits Attribute
    Public ReadOnly MenuText As String

    Public Sub New(ByVal menuText As String)
        Me.MenuText = menuText
    End Sub
End Class

Public MustInherit Class ContentSource
    Public MustOverride Function CreateContent(ByVal dialogOwner As IWin32Window, ByRef newContent As String) As DialogResult
End Class
