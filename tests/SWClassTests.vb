Public Class SWClassTests
    Dim Host As New SldWorks.SldWorks
    Dim Addin As New SWNet.SWClass

    <Fact>
    Sub ClickingTheItemShowsTheMessage()
        Dim Seen = 0
        ' If the click opens a modal form, this timer fires on that form's message loop after 500
        ' ms. It records how many forms are open and closes the first one so Host.Click can
        ' return.
        Dim Closer As New Timer With {.Interval = 500}
        AddHandler Closer.Tick, Sub()
                                    Closer.Stop()
                                    Seen = Application.OpenForms.Count
                                    Application.OpenForms(0).Close()
                                End Sub
        Assert.True(Addin.ConnectToSW(Host, 1))
        Closer.Start()
        Host.Click(".NET", "Test")
        Assert.Equal(1, Seen)
    End Sub

    <Fact>
    Sub DisconnectRemovesTheMenu()
        Addin.ConnectToSW(Host, 1)
        Assert.True(Addin.DisconnectFromSW())
        ' This passes only if DisconnectFromSW removed every menu that ConnectToSW added, because
        ' xUnit gives each test a fresh Host.
        Assert.Empty(Host.Menus)
    End Sub
End Class
