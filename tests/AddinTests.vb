Imports LorlaVik

''' <summary>
''' The add-in as SolidWorks loads it, through the SldWorks stand-in; the licence stand-in refuses.
''' </summary>
Public Class AddinTests
    Implements IDisposable

    Private Const ProductKey As String = "Software\CKIT\BTKIT0010100SWCK2010"
    Private ReadOnly dialogs As New Dialogs()

    Public Sub New()
        Registry.CurrentUser.DeleteSubKeyTree(ProductKey, False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        dialogs.Dispose()
        Registry.CurrentUser.DeleteSubKeyTree(ProductKey, False)
    End Sub

    Private Function Product(name As String) As Object
        Return Registry.CurrentUser.OpenSubKey(ProductKey)?.GetValue(name)
    End Function

    <Fact>
    Public Sub ConnectAtSupportedRevisionIsRefusedByTheLicence()
        Dim app As New SldWorks("32.1.0")
        Assert.False(New SwAddin().ConnectToSW(app, 1))
        Assert.Empty(app.Menus)
        Assert.Equal("Colection Kit", Product("02"))
        Assert.Empty(dialogs.Messages)
    End Sub
End Class
