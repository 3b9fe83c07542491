' Stand-in for the Silverlight plug-in: Run plays the browser on the console, each line naming the element to click.
Imports System.IO
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports <xmlns:x="http://schemas.microsoft.com/winfx/2006/xaml">

Namespace Global.System.Windows

    Public Class RoutedEventArgs
    End Class

    Public Class StartupEventArgs
    End Class

    Public Class ApplicationUnhandledExceptionEventArgs
        Public ExceptionObject As Exception
        Public Handled As Boolean
    End Class

    Public Class SilverlightHost
        Public Source As Uri
    End Class

    Public Class Deployment
        Public Shared Current As New Deployment()
        Public Dispatcher As New Dispatcher()
    End Class

    Public Class UIElement
        Friend Names As New Dictionary(Of String, Object)

        ''' <summary>
        ''' Unknown names throw KeyNotFoundException in this stub, whereas Silverlight's FindName
        ''' returns Nothing.
        ''' </summary>
        Public Function FindName(name As String) As Object
            Return Me.Names(name)
        End Function
    End Class

    Public Class Application
        Public Shared Current As Application
        Public RootVisual As UIElement
        Public Host As New SilverlightHost()
        Public Event Startup(sender As Object, e As StartupEventArgs)
        Public Event [Exit](sender As Object, e As EventArgs)
        Public Event UnhandledException(sender As Object, e As ApplicationUnhandledExceptionEventArgs)

        Public Sub New()
            Current = Me
        End Sub

        Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri)
            Dim xaml = component.GetType().Assembly.GetManifestResourceStream(Path.GetFileName(resourceLocator.OriginalString))
            For Each element In XDocument.Load(xaml).Descendants()
                If element.@x:Name <> "" Then
                    DirectCast(component, UIElement).Names(element.@x:Name) = Activator.CreateInstance(Type.GetType("System.Windows.Controls." & element.Name.LocalName))
                End If
            Next
        End Sub

        Public Sub Run()
            RaiseEvent Startup(Me, New StartupEventArgs())
            Console.WriteLine(Me.RootVisual)
            Dim queue = Deployment.Current.Dispatcher.Queue
            Dim line = Console.ReadLine()
            Do While line IsNot Nothing
                Me.Handle(Sub() DirectCast(Me.RootVisual.FindName(line), Button).OnClick())
                Do While queue.Count > 0
                    Me.Handle(queue.Dequeue())
                Loop
                line = Console.ReadLine()
            Loop
            RaiseEvent [Exit](Me, EventArgs.Empty)
        End Sub

        Private Sub Handle(work As Action)
            Try
                work()
            Catch ex As Exception
                Dim e As New ApplicationUnhandledExceptionEventArgs With {
                    .ExceptionObject = If(TryCast(ex, Reflection.TargetInvocationException)?.InnerException, ex)}
                RaiseEvent UnhandledException(Me, e)
                If Not e.Handled Then Throw e.ExceptionObject
            End Try
        End Sub
    End Class

End Namespace

Namespace Global.System.Windows.Controls

    Public Class UserControl
        Inherits UIElement
    End Class

    Public Class Grid
    End Class

    Public Class Button
        Public Event Click(sender As Object, e As RoutedEventArgs)

        Friend Sub OnClick()
            RaiseEvent Click(Me, New RoutedEventArgs())
        End Sub
    End Class

    Public Class SaveFileDialog
        Public Filter As String
        Private fileName As String

        Public Function ShowDialog() As Boolean?
            Console.Write("Save as (" & Me.Filter & "): ")
            Me.fileName = Console.ReadLine()
            Return Me.fileName <> ""
        End Function

        Public Function OpenFile() As Stream
            Return File.Create(Me.fileName)
        End Function
    End Class

End Namespace

Namespace Global.System.Windows.Threading

    Public Class Dispatcher
        Friend Queue As New Queue(Of Action)

        ''' <summary>
        ''' Unlike Silverlight, which runs the delegate later on the UI thread, this stub only
        ''' queues it; Run drains the queue after each console line, so callbacks fire only after
        ''' input is read.
        ''' </summary>
        Public Sub BeginInvoke(method As [Delegate], ParamArray args() As Object)
            Me.Queue.Enqueue(Sub() method.DynamicInvoke(args))
        End Sub
    End Class

End Namespace

Namespace Global.System.Windows.Browser

    Public Class HtmlPage
        Public Shared Window As New HtmlWindow()
    End Class

    Public Class HtmlWindow
        ''' <summary>
        ''' Prints the script to the console instead of running it in the page as Silverlight does.
        ''' </summary>
        Public Sub Eval(script As String)
            Console.WriteLine(script)
        End Sub
    End Class

End Namespace
