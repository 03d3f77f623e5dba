' Stand-in for SolidWorks, the CAD system that loads the add-in: it is not here.
' It holds only the members that SwAddin.vb calls, and keeps its menus in a plain list.

Namespace SolidWorks.Interop.swpublished
    Public Interface SwAddin
        Function ConnectToSW(ThisSW As Object, Cookie As Integer) As Boolean
        Function DisconnectFromSW() As Boolean
    End Interface
End Namespace

Namespace SolidWorks.Interop.swconst
    Public Enum swDocumentTypes_e
        swDocNONE = 0
    End Enum
End Namespace

Namespace SolidWorksTools
    <AttributeUsage(AttributeTargets.Class)>
    Public Class SwAddinAttribute
        Inherits Attribute
        Public Property Description As String
        Public Property Title As String
        Public Property LoadAtStartup As Boolean
    End Class
End Namespace

Namespace SolidWorks.Interop.sldworks
    ''' <summary>
    ''' A menu entry as AddMenuItem3/4 were given it: "item@menu" text and the callback's name.
    ''' </summary>
    Public Class MenuEntry
        Public ReadOnly Property Text As String
        Public ReadOnly Property Callback As String
        Public Sub New(text As String, callback As String)
            Me.Text = text
            Me.Callback = callback
        End Sub
    End Class

    Public Class SldWorks
        Private ReadOnly revision As String
        Public ReadOnly Property Menus As New List(Of MenuEntry)
        Public ReadOnly Property CallbackTarget As Object

        Public Sub New(revision As String)
            Me.revision = revision
        End Sub

        Public Function RevisionNumber() As String
            Return revision
        End Function

        Public Function SetAddinCallbackInfo(moduleHandle As Long, callbacks As Object, cookie As Integer) As Boolean
            _CallbackTarget = callbacks
            Return True
        End Function

        Public Function AddMenuItem3(docType As Integer, cookie As Integer, menuItem As String, position As Integer, callback As String, updateCallback As String, hint As String, bitmap As String) As Boolean
            Menus.Add(New MenuEntry(menuItem, callback))
            Return True
        End Function

        Public Function AddMenuItem4(docType As Integer, cookie As Integer, menuItem As String, position As Integer, callback As String, enableCallback As String, hint As String, bitmap As String) As Integer
            Menus.Add(New MenuEntry(menuItem, callback))
            Return Menus.Count - 1
        End Function

        Public Function RemoveMenu(docType As Integer, menuItem As String, callback As String) As Boolean
            Return Menus.RemoveAll(Function(m) m.Text = menuItem AndAlso (callback = "" OrElse m.Callback = callback)) > 0
        End Function

        Public Function Frame() As Frame
            Return New Frame(Me)
        End Function
    End Class

    Public Class Frame
        Private ReadOnly app As SldWorks

        Public Sub New(app As SldWorks)
            Me.app = app
        End Sub

        ''' <summary>
        ''' The items of a submenu: the part before "@" of each entry whose part after it is the menu.
        ''' </summary>
        Public Function GetSubMenus(docType As Integer, menu As String) As Object
            Return app.Menus.Select(Function(m) m.Text.Split("@"c)).
                Where(Function(p) p.Length = 2 AndAlso p(0) <> "" AndAlso p(1) = menu).
                Select(Function(p) p(0)).ToArray()
        End Function

        Public Function GetSubMenuCount(docType As Integer, menu As String) As Integer
            Return GetSubMenus(docType, menu).Length
        End Function
    End Class
End Namespace
