''' <summary>
''' RadioButton whose OnPaint sets antialiased text rendering before calling the base painting.
''' </summary>
Public Class RadioButtonEx
    Inherits RadioButton

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias ' 文字にAntiAliasをかける
        MyBase.OnPaint(e)
    End Sub

End Class
