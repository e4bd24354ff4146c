Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace wsfileservice2

    ''' <summary>
    ''' What the Completed events of HFileServ carry: the service's results and the outcome of the
    ''' call.
    ''' </summary>
    Public Class HFileServCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Takes the four values that a SOAP client hands over when an asynchronous call ends: the
        ''' array its invoke produced, any exception, whether the call was cancelled, and the
        ''' caller's state token. Being Friend, it can be called only from inside this assembly, so
        ''' only the client that raises the Completed events builds these objects.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class keeps exception, cancelled and userState and exposes them as Error,
            ' Cancelled and UserState. The only thing added here is the results array.
            MyBase.New(exception, cancelled, userState)
            ' The array is stored as given, not copied, so its elements are whatever the XML
            ' deserializer produced. A handler casts element 0 to the operation's return type, in
            ' the same way that adxchg reads the return value from element 0 of the array Invoke
            ' returns.
            Me.Results = results
        End Sub

        ''' <summary>
        ''' This read-only auto property is filled once, by the constructor. The outcome of the call
        ''' is read from the base's Error and Cancelled properties instead.
        ''' </summary>
        Public ReadOnly Property Results As Object()
    End Class

    ''' <summary>
    ''' Each operation of the file service has its own delegate and its own args class. The classes
    ''' add no members to HFileServCompletedEventArgs, so the separate types only give each
    ''' Completed event its own handler signature. As a result, a handler written for one operation
    ''' cannot be attached to another operation's event.
    ''' </summary>
    Public Delegate Sub WSFileInitializeCompletedEventHandler(ByVal sender As Object, ByVal e As WSFileInitializeCompletedEventArgs)

    ''' <summary>
    ''' Like every per-operation class below, this one inherits Results and the outcome of the call
    ''' unchanged. Only its type name marks which call completed.
    ''' </summary>
    Public Class WSFileInitializeCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' All four values pass straight through to the base. Each class below repeats this
            ' same constructor because Visual Basic does not inherit constructors.
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub UploadChunkCompletedEventHandler(ByVal sender As Object, ByVal e As UploadChunkCompletedEventArgs)

    Public Class UploadChunkCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub chkTestCompletedEventHandler(ByVal sender As Object, ByVal e As chkTestCompletedEventArgs)

    Public Class chkTestCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub chkTestsCompletedEventHandler(ByVal sender As Object, ByVal e As chkTestsCompletedEventArgs)

    Public Class chkTestsCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub setDLoadCompletedEventHandler(ByVal sender As Object, ByVal e As setDLoadCompletedEventArgs)

    Public Class setDLoadCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub remDLoadCompletedEventHandler(ByVal sender As Object, ByVal e As remDLoadCompletedEventArgs)

    Public Class remDLoadCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub MovePHXFileCompletedEventHandler(ByVal sender As Object, ByVal e As MovePHXFileCompletedEventArgs)

    Public Class MovePHXFileCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub sendTestOldCompletedEventHandler(ByVal sender As Object, ByVal e As sendTestOldCompletedEventArgs)

    Public Class sendTestOldCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub sendTestCompletedEventHandler(ByVal sender As Object, ByVal e As sendTestCompletedEventArgs)

    Public Class sendTestCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub GetADXFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetADXFileCompletedEventArgs)

    Public Class GetADXFileCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' GetADXFile2 has its own delegate and args type, separate from GetADXFile. Handlers for the
    ''' two calls are therefore not interchangeable, even though both classes have the same content.
    ''' </summary>
    Public Delegate Sub GetADXFile2CompletedEventHandler(ByVal sender As Object, ByVal e As GetADXFile2CompletedEventArgs)

    Public Class GetADXFile2CompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub getCurPushCompletedEventHandler(ByVal sender As Object, ByVal e As getCurPushCompletedEventArgs)

    Public Class getCurPushCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub putCurPushCompletedEventHandler(ByVal sender As Object, ByVal e As putCurPushCompletedEventArgs)

    Public Class putCurPushCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)

    Public Class HelloWorldCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Delegate Sub GetADXUpCompletedEventHandler(ByVal sender As Object, ByVal e As GetADXUpCompletedEventArgs)

    Public Class GetADXUpCompletedEventArgs
        Inherits HFileServCompletedEventArgs

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' XmlType places this class and the next five in the service's schema namespace, so
    ''' XmlSerializer writes and reads them under that namespace. None of the six has a public field
    ''' or property, so they carry no data in either direction.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/HookExchange/HFileServ")>
    Public Class WSFileInit
    End Class

    <XmlType([Namespace]:="http://tempuri.org/HookExchange/HFileServ")>
    Public Class WSFileInitResponse
    End Class

    <XmlType([Namespace]:="http://tempuri.org/HookExchange/HFileServ")>
    Public Class WSFileChunk
    End Class

    <XmlType([Namespace]:="http://tempuri.org/HookExchange/HFileServ")>
    Public Class WSFileUploadChunkResponse
    End Class

    <XmlType([Namespace]:="http://tempuri.org/HookExchange/HFileServ")>
    Public Class cADX
    End Class

    <XmlType([Namespace]:="http://tempuri.org/HookExchange/HFileServ")>
    Public Class cLFile
    End Class

    ''' <summary>
    ''' XmlSerializer maps each public field to a child element with the same name, in declaration
    ''' order, within this namespace.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/HookExchange/HFileServ")>
    Public Class cReturn
        ''' <summary>
        ''' If the id element is absent, deserialization leaves id at 0. If the text element is
        ''' absent, text is left as Nothing.
        ''' </summary>
        Public id As Integer
        Public text As String
    End Class

    ''' <summary>
    ''' One chunk of a build: tbytes is the whole file's size, bbytes the length of this chunk and
    ''' fbytes its bytes.
    ''' </summary>
    <XmlType([Namespace]:="http://tempuri.org/HookExchange/HFileServ")>
    Public Class cXFile
        ''' <summary>
        ''' filename is sent with every chunk, so each chunk on its own names the file it belongs
        ''' to.
        ''' </summary>
        Public filename As String
        ''' <summary>
        ''' tbytes is a Long, so a whole file may exceed Int32.MaxValue bytes, while bbytes is an
        ''' Integer, so one chunk cannot. For example, a file with tbytes 12340 can arrive as chunks
        ''' with bbytes 5000, 5000 and 2340. The receiver has the whole file once the bbytes it has
        ''' written add up to tbytes, and a chunk with bbytes 0 adds nothing.
        ''' </summary>
        Public tbytes As Long
        ''' <summary>
        ''' bbytes states the chunk's length separately from the array, so a reader can take the
        ''' chunk size without measuring fbytes.
        ''' </summary>
        Public bbytes As Integer
        ''' <summary>
        ''' XmlSerializer writes a Byte array as base64 text, so on the wire each chunk is about a
        ''' third larger than its bytes.
        ''' </summary>
        Public fbytes() As Byte
    End Class

End Namespace
