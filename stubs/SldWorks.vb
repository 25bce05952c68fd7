' Stands in for the CAD host and its interop types.
Public Enum swDocumentTypes_e
    swDocNONE
End Enum

Public Class SldWorks
    Dim m_Callbacks As Object
    Public Menus As New Dictionary(Of String, Dictionary(Of String, String))

    Sub SetAddinCallbackInfo(ModuleHandle As Long, Callbacks As Object, Cookie As Integer)
        m_Callbacks = Callbacks
    End Sub

    Sub AddMenu(DocType As swDocumentTypes_e, Menu As String, Position As Integer)
        Menus(Menu) = New Dictionary(Of String, String)
    End Sub

    ''' <summary>
    ''' Only the callback name is kept; document type, position, enable method and hint are ignored,
    ''' whereas the real host calls the enable method to decide item availability.
    ''' </summary>
    Sub AddMenuItem2(DocType As swDocumentTypes_e, Cookie As Integer, MenuItem As String, Position As Integer, Callback As String, EnableMethod As String, Hint As String)
        Dim Names = MenuItem.Split("@"c)
        Menus(Names(1))(Names(0)) = Callback
    End Sub

    Sub RemoveMenu(DocType As swDocumentTypes_e, Menu As String, Callback As String)
        Menus.Remove(Menu)
    End Sub

    Sub Click(Menu As String, Item As String)
        CallByName(m_Callbacks, Menus(Menu)(Item), CallType.Method)
    End Sub

    Shared Sub Main(args As String())
        Dim Host As New SldWorks
        Dim Addin As SWPublished.SwAddin = Activator.CreateInstanceFrom(args(0), args(1)).Unwrap
        Addin.ConnectToSW(Host, 1)
        For Each Menu In Host.Menus
            For Each Item In Menu.Value.Keys
                Host.Click(Menu.Key, Item)
            Next
        Next
        Addin.DisconnectFromSW()
        Console.WriteLine(args(1) & " disconnected")
    End Sub
End Class

Namespace Global.SWPublished
    Public Interface SwAddin
        Function ConnectToSW(ThisSW As Object, Cookie As Integer) As Boolean
        Function DisconnectFromSW() As Boolean
    End Interface
End Namespace
