''' <summary>
''' Read-only pair of an original text and its replacement, set only through the constructor.
''' </summary>
Public Class ReplaceTextData
    Private _originaltext As String
    Private _newText As String
    Public ReadOnly Property OriginalText As String
        Get
            Return _originaltext
        End Get
    End Property
    Public ReadOnly Property NewText As String
        Get
            Return _newText
        End Get
    End Property

    ''' <summary>
    ''' Either argument may be Nothing; no checking happens here.
    ''' </summary>
    Public Sub New(originalText As String, newText As String)
        _originaltext = originalText
        _newText = newText
    End Sub
End Class
