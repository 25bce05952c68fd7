' SolidWorks add-in exposed as a COM class: connecting keeps the application object and cookie,
' registers this instance for callbacks and adds a ".NET" menu whose item calls TestNET;
' disconnecting removes that menu.
Imports System.Runtime.InteropServices

<ComClass(SWClass.ClassId, SWClass.InterfaceId, SWClass.EventsId)> _
Public Class SWClass
    Implements SWPublished.SwAddin

#Region "Public const (class and interface IDs)"
    ''' <summary>
    ''' These GUIDs fix the COM identity used by the ComClass attribute, so changing them registers
    ''' a different class.
    ''' </summary>
    Public Const ClassId As String = "868C86E7-38A3-4CBC-A1E9-342E8497D004"
    Public Const InterfaceId As String = "95A46736-B5B7-4BDB-8C24-C7B28651DBAB"
    Public Const EventsId As String = "46C66950-A1D6-4E32-86D7-D7240ED76249"
#End Region

#Region "Local Variables"
    Dim m_SW As SldWorks.SldWorks
    Dim m_Cookie As Integer
#End Region

    <ComVisible(False)> _
    Function ConnectToSW(ByVal ThisSW As Object, ByVal Cookie As Integer) As Boolean Implements SWPublished.SwAddin.ConnectToSW

        m_SW = ThisSW
        m_Cookie = Cookie

        ' AddMenuItem2 below reuses this cookie, so its "TestNET" callback name resolves to a
        ' method on this instance.
        m_SW.SetAddinCallbackInfo(
        Runtime.InteropServices.Marshal.GetHINSTANCE(
        Reflection.Assembly.GetExecutingAssembly.GetModules()(0)).ToInt64,
        Me, m_Cookie)

        m_SW.AddMenu(SldWorks.swDocumentTypes_e.swDocNONE, ".NET", 2)

        m_SW.AddMenuItem2(SldWorks.swDocumentTypes_e.swDocNONE, m_Cookie, "Test@.NET", 0, "TestNET", "", "Das ist ein TEst für .NET")

        Return True

    End Function

    <ComVisible(False)> _
    Function DisconnectFromSW() As Boolean Implements SWPublished.SwAddin.DisconnectFromSW

        ' Uses the same document type and title as AddMenu in ConnectToSW.
        m_SW.RemoveMenu(SldWorks.swDocumentTypes_e.swDocNONE, ".NET", "")
        Return True

    End Function

    Sub TestNET()

        MsgBox("Hallo SW. Hier ist .NET")


    End Sub

End Class
