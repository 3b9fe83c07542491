Imports System.Windows

Partial Public Class App

    Public Sub InitializeComponent()
        Application.LoadComponent(Me, New Uri("/VBSilverlightApplication1;component/App.xaml", UriKind.Relative))
    End Sub

End Class
