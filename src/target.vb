''' <summary>
''' Holds a named target's width, height, saved quality and optional URL in public fields, set by
''' the constructor and rendered by ToString as the name plus its size.
''' </summary>
Public Class Target
    Public Name As String
    Public Width As Integer
    Public Height As Integer
    Public SavedQuality As Integer
    Public URL As String
    Sub New(ByVal Name As String, ByVal Width As Integer, ByVal Height As Integer, _
        ByVal SavedQuality As Integer, Optional ByVal URL As String = Nothing)
        Me.Name = Name
        Me.Width = Width
        Me.Height = Height
        Me.SavedQuality = SavedQuality
        ' URL stays Nothing when the caller leaves it out.
        Me.URL = URL
    End Sub
    ''' <summary>
    ''' SavedQuality and URL are left out of the text.
    ''' </summary>
    Public Overrides Function ToString() As String
        ' A 1024 by 768 target shows as its name followed by (1024x768).
        Return Me.Name + " (" + Me.Width.ToString + "x" + Me.Height.ToString + ")"
    End Function
End Class
