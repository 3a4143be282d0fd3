Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports Stubs.SchedulerService
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports Xunit

''' <summary>
''' The connectivity and timeout dialogs, each on an endpoint whose port holds no stand-in service
''' while the test runs. Cancel ends the process, so these tests press Retry only, once the
''' stand-in is back.
''' </summary>
<Collection("Shell")>
Public Class DialogTests

    Private Const ServiceEndPoint As String = "SystemAdminSchedulerServiceEndPoint"
    Private Const LocalEndPoint As String = "SystemAdminSchedulerServiceLocalEndPoint"
    ''' <summary>
    ''' LocalEndPoint's address in App.config, whose binding times out after one second.
    ''' </summary>
    Private Const LocalAddress As String = "http://localhost:8742/SystemAdminSchedulerService/"

    Private ReadOnly _shell As Shell
    Private ReadOnly _duration As New AppointmentDuration With {.ID = Guid.NewGuid()}
    Private _stallingListener As HttpListener
    Private _calls As Integer
    Private _callsAtDialog As Integer
    Private _dialogText As String

    Public Sub New(ByVal shell As Shell)
        _shell = shell
        ' One read on the service endpoint, whose timeout is long, so that WCF's first-call setup
        ' is done before the local endpoint's one-second timeouts start counting.
        Shell.ProxyOf(Shell.Start()).GetWICAppointmentDetails()
    End Sub

    Private Sub Hold(ByVal service As SystemAdminSchedulerService)
        service.SaveWICAppointmentDetails(New WICAppointmentDetailsDataSetEntity With {.SessionID = Guid.NewGuid(), .AppointmentDurationList = {_duration}})
    End Sub

    <Fact>
    Public Sub AConnectionFailureAsksAndRetryRepeatsTheCall()
        Hold(_shell.Service)
        _shell.Unhost(ServiceEndPoint)

        Dim read = ReadRetryingAt(ServiceEndPoint, "Connectivity Problem")

        Assert.Contains("Reason: Remote endpoint could not be found or reached.", _dialogText)
        Assert.Contains(read.AppointmentDurationList, Function(d) d.ID = _duration.ID)
    End Sub

    <Fact>
    Public Sub TenTimeoutsAreRetriedSilentlyAndTheEleventhAsks()
        Hold(_shell.LocalService)
        _shell.Unhost(LocalEndPoint)
        _stallingListener = New HttpListener()
        _stallingListener.Prefixes.Add(LocalAddress)
        _stallingListener.Start()
        _stallingListener.BeginGetContext(AddressOf Stall, Nothing)

        Dim read = ReadRetryingAt(LocalEndPoint, "Request Timeout")

        Assert.Equal(11, _callsAtDialog)
        Assert.Contains(read.AppointmentDurationList, Function(d) d.ID = _duration.ID)
    End Sub

    ''' <summary>
    ''' Takes each call, sends its headers half a second later, and never the rest, so the call
    ''' ends in WCF's own one-second wait. Under load, Mono's HTTP channel answers a server that
    ''' sends nothing with the WebException of its request's timer, of the same length, and one
    ''' that answers at once can finish the call on the caller's thread, which then waits out the
    ''' 300-second read timeout.
    ''' </summary>
    Private Sub Stall(ByVal result As IAsyncResult)
        Try
            Dim context As HttpListenerContext = _stallingListener.EndGetContext(result)
            context.Request.InputStream.CopyTo(IO.Stream.Null)
            Interlocked.Increment(_calls)
            Thread.Sleep(500)
            context.Response.ContentLength64 = 2
            context.Response.OutputStream.Write({60}, 0, 1)
            _stallingListener.BeginGetContext(AddressOf Stall, Nothing)
        Catch ex As ObjectDisposedException
        Catch ex As HttpListenerException
        End Try
    End Sub

    ''' <summary>
    ''' Reads the appointment durations through the endpoint as the shell's modules do. A timer
    ''' ticks inside the dialog's modal loop: when the dialog with this caption opens, it keeps the
    ''' dialog's text, hosts the stand-in service on the endpoint again and presses Retry.
    ''' </summary>
    Private Function ReadRetryingAt(ByVal endPointName As String, ByVal caption As String) As WICAppointmentDetailsDataSetEntity
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = caption)
                If dialog Is Nothing Then Return
                timer.Stop()
                _callsAtDialog = _calls
                ' Mono's message box draws its text; UIAMessage is where it keeps it.
                _dialogText = CStr(dialog.GetType().GetProperty("UIAMessage", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog, Nothing))
                HostAgain(endPointName)
                dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text.Replace("&", "") = "Retry").PerformClick()
            End Sub
        timer.Start()
        Try
            Return Shell.ProxyOf(Shell.Start(connected:=endPointName = ServiceEndPoint)).GetWICAppointmentDetails()
        Finally
            timer.Dispose()
            HostAgain(endPointName)
        End Try
    End Function

    Private Sub HostAgain(ByVal endPointName As String)
        If _stallingListener IsNot Nothing Then _stallingListener.Close()
        _shell.Host(endPointName)
    End Sub

End Class
