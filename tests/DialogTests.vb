Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports Xunit

''' <summary>
''' The timeout and connectivity dialogs, on the local endpoint while its port holds no stand-in
''' service. Cancel ends the process, so these tests press Retry only, once the stand-in is back.
''' </summary>
<Collection("Shell")>
Public Class DialogTests

    Private Const LocalEndPoint As String = "SystemAdminSchedulerServiceLocalEndPoint"
    ''' <summary>
    ''' The port of LocalEndPoint's address in App.config.
    ''' </summary>
    Private Const LocalPort As Integer = 8742

    Private ReadOnly _shell As Shell
    Private ReadOnly _duration As New AppointmentDuration With {.ID = Guid.NewGuid()}
    Private _silentListener As TcpListener
    Private ReadOnly _heldConnections As New List(Of TcpClient)()
    Private _connections As Integer
    Private _connectionsAtDialog As Integer
    Private _dialogText As String

    Public Sub New(ByVal shell As Shell)
        _shell = shell
        _shell.LocalService.SaveWICAppointmentDetails(New WICAppointmentDetailsDataSetEntity With {.SessionID = Guid.NewGuid(), .AppointmentDurationList = {_duration}})
        ' One read on the other endpoint, whose timeout is long, so that WCF's first-call setup
        ' is done before the local endpoint's one-second timeouts start counting.
        Shell.ProxyOf(Shell.Start()).GetWICAppointmentDetails()
        _shell.Unhost(LocalEndPoint)
    End Sub

    <Fact>
    Public Sub AConnectionFailureAsksAndRetryRepeatsTheCall()
        Dim read = ReadRetryingAt("Connectivity Problem")

        Assert.Contains("Reason: Remote endpoint could not be found or reached.", _dialogText)
        Assert.Contains(read.AppointmentDurationList, Function(d) d.ID = _duration.ID)
    End Sub

    <Fact>
    Public Sub TenTimeoutsAreRetriedSilentlyAndTheEleventhAsks()
        _silentListener = New TcpListener(IPAddress.Loopback, LocalPort)
        _silentListener.Start()
        _silentListener.BeginAcceptTcpClient(AddressOf HoldConnection, Nothing)

        Dim read = ReadRetryingAt("Request Timeout")

        Assert.Equal(11, _connectionsAtDialog)
        Assert.Contains(read.AppointmentDurationList, Function(d) d.ID = _duration.ID)
    End Sub

    ''' <summary>
    ''' Takes each connection and never answers it.
    ''' </summary>
    Private Sub HoldConnection(ByVal result As IAsyncResult)
        Try
            _heldConnections.Add(_silentListener.EndAcceptTcpClient(result))
            Interlocked.Increment(_connections)
            _silentListener.BeginAcceptTcpClient(AddressOf HoldConnection, Nothing)
        Catch ex As ObjectDisposedException
        Catch ex As SocketException
        End Try
    End Sub

    ''' <summary>
    ''' Reads the appointment durations through the local endpoint as the shell's modules do. A
    ''' timer ticks inside the dialog's modal loop: when the dialog with this caption opens, it
    ''' keeps the dialog's text, hosts the stand-in service on the port again and presses Retry.
    ''' </summary>
    Private Function ReadRetryingAt(ByVal caption As String) As WICAppointmentDetailsDataSetEntity
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = caption)
                If dialog Is Nothing Then Return
                timer.Stop()
                _connectionsAtDialog = _connections
                ' Mono's message box draws its text; UIAMessage is where it keeps it.
                _dialogText = CStr(dialog.GetType().GetProperty("UIAMessage", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog, Nothing))
                HostAgain()
                dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text.Replace("&", "") = "Retry").PerformClick()
            End Sub
        timer.Start()
        Try
            Return Shell.ProxyOf(Shell.Start(connected:=False)).GetWICAppointmentDetails()
        Finally
            timer.Dispose()
            HostAgain()
        End Try
    End Function

    Private Sub HostAgain()
        If _silentListener IsNot Nothing Then _silentListener.Stop()
        _shell.Host(LocalEndPoint)
    End Sub

End Class
