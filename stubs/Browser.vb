' Stand-in for the web page that holds the Silverlight plug-in: it starts App on the console.
Public Module Browser

    Public Sub Main()
        With New App()
            .Host.Source = New Uri("http://localhost/ClientBin/VBSilverlightApplication1.xap")
            .Run()
        End With
    End Sub

End Module
