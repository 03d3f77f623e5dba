''' <summary>
''' Pairs a standard name with its text; both properties remain publicly settable.
''' </summary>
Public Class CalloutFormatData
    Public Property Standard As String
    Public Property Text As String
    Public Sub New(standard As String, text As String)
        Me.Standard = standard
        Me.Text = text
    End Sub
End Class
