Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Browser

Partial Public Class App
    Inherits Application

    Public Sub New()

        ' Standard Silverlight initialization
        InitializeComponent()

    End Sub

    Private Sub Application_Startup(ByVal o As Object, ByVal e As StartupEventArgs) Handles Me.Startup

        Me.RootVisual = New MainPage()

    End Sub

    Private Sub Application_Exit(ByVal o As Object, ByVal e As EventArgs) Handles Me.Exit


    End Sub

    Private Sub Application_UnhandledException(ByVal sender As Object, ByVal e As ApplicationUnhandledExceptionEventArgs) Handles Me.UnhandledException
        ' If the app is running outside of the debugger then report the exception using
        ' a browser alert.
        If Not System.Diagnostics.Debugger.IsAttached Then

            ' NOTE: This will allow the application to continue running after an exception has been thrown
            ' but not handled. 
            ' For production applications this error handling should be replaced with something that will 
            ' report the error to the website and stop the application.
            e.Handled = True
            ' The handler returns first and the report runs later on the UI dispatcher, with the
            ' event args passed along as the argument.
            Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), e)
        End If
    End Sub

    Private Sub ReportErrorToDOM(ByVal e As ApplicationUnhandledExceptionEventArgs)
        ' The empty Catch swallows any failure here, so reporting an error cannot raise another
        ' unhandled exception.
        Try
            Dim errorMsg As String = e.ExceptionObject.Message + e.ExceptionObject.StackTrace
            ' Double quotes become single quotes and CRLF becomes the two characters \n, so the
            ' text can sit inside the double-quoted JavaScript string built below.
            errorMsg = errorMsg.Replace("""", "'").Replace(ControlChars.CrLf, "\n")

            HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " + errorMsg + """);")
        Catch
        End Try
    End Sub

End Class
