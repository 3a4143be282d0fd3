' Forwards scheduler reads and saves for WIC appointment details, master schedules, templates and
' processing standards to a WCF service, each tagged with the session ID held in the Composite UI
' work item. Injecting the WorkItem chooses the endpoint configuration from its Connected item.
' Each public method then builds a new SystemAdminSchedulerServiceClient, makes one call and
' closes the client, or aborts it if the call fails. Failures go through the ReThrowException
' overloads: timeouts retry every 2 seconds and show a dialog after a run of them, connectivity
' errors ask the user to Retry or Cancel, a "Session does not exist" fault starts
' re-authentication, and other faults leave as plain exceptions. Every retry is a recursive call
' of the same method, and all methods of one instance share the timeout count in _timesTried.
Imports System
Imports System.ServiceModel
Imports TALMEBEX.Services.SystemAdministration.BusinessObjects
Imports TALMEBEX.Services.Base.BusinessObjects
Imports Microsoft.Practices.CompositeUI
Imports Microsoft.Practices.CompositeUI.Services
Imports System.Windows.Forms


Namespace TALMEBEX.SystemAdminSchedulerProxyService
''' <summary>
''' Every public method below uses the same create, call, close and catch shape. The WorkItem
''' property must be set before any of them runs, because only its setter assigns _endPoint and the
''' Get methods read _workitem.Items with no null test.
''' </summary>
Public Class SystemAdminSchedulerProxyService
    Implements ISystemAdminSchedulerProxyService, IDisposable

#Region " Constructors "

    ''' <summary>
    ''' Takes no arguments and sets nothing. The instance is not ready for calls until the WorkItem
    ''' dependency has been injected.
    ''' </summary>
    Sub New()
    End Sub

#End Region

#Region " Local Variables "
    ''' <summary>
    ''' Supplies the SessionID item, the authentication service and the root work item used when a
    ''' session has expired. The Save methods and the timeout handlers test it for Nothing; the
    ''' reads of SessionID in the Get methods do not.
    ''' </summary>
    Private _workitem As WorkItem
    ''' <summary>
    ''' Copied from the work item's Connected item when the work item is injected. It is read only
    ''' to pick _endPoint.
    ''' </summary>
    Private _isConnected As Boolean
    ''' <summary>
    ''' Endpoint configuration name handed to every new client. It holds one of two fixed names
    ''' chosen in the WorkItem setter and is Nothing until then.
    ''' </summary>
    Private _endPoint As String
    ''' <summary>
    ''' Consecutive timeouts in the current run. One counter serves every public method, so a
    ''' timeout in one operation followed by a timeout in another counts as two. It returns to 0
    ''' after any call that completes and closes its client, and after the retry that follows the
    ''' dialog. See the trace at the timeout handler of GetWICAppointmentDetails.
    ''' </summary>
    Private _timesTried As Integer
#End Region

#Region " Dependencies "
    ''' <summary>
    ''' The Composite UI Application Block fills this when the service is built for a work item. The
    ''' property is write-only, so the work item cannot be read back from outside.
    ''' </summary>
    <ServiceDependency()> _
    Public WriteOnly Property WorkItem() As WorkItem
        Set(ByVal value As WorkItem)
            _workitem = value
            ' The Connected item is converted to Boolean implicitly. The value must not be
            ' Nothing, because its Items collection is read at once.
            _isConnected = _workitem.Items("Connected")
            If _isConnected Then
                ' A True Connected item selects the server endpoint configuration.
                _endPoint = "SystemAdminSchedulerServiceEndPoint"
            Else
                ' Any other Connected value selects the local endpoint configuration. Both names
                ' must exist in the application's WCF client configuration.
                _endPoint = "SystemAdminSchedulerServiceLocalEndPoint"
            End If
        End Set
    End Property
#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Decides what a timeout leads to. It returns Retry without asking when showMessageBox is
    ''' False or there is no work item, and otherwise asks the user with a Retry/Cancel dialog that
    ''' includes the timeout message. An exception that is not a TimeoutException is thrown again as
    ''' a new plain Exception.
    ''' </summary>
    Private Function ReThrowException(ByVal ex As Exception, ByVal showMessageBox As Boolean) As MsgBoxResult
        Dim mr As MsgBoxResult
        If TypeOf ex Is System.TimeoutException Then
            If _workitem IsNot Nothing Then
                If showMessageBox Then
                    ' MessageBox.Show returns a DialogResult, which is converted to MsgBoxResult.
                    ' The two enums give these buttons the same numbers (Retry is 4, Cancel is 2),
                    ' so the callers' comparison with MsgBoxResult.Retry matches the button that
                    ' was pressed.
                    mr = MessageBox.Show( _
                            String.Format("The request has been timed out, " & vbCrLf & "press Retry to initiate the request again or Cancel to close the application" & vbCrLf & vbCrLf & "Reason: " & vbCrLf & "{0}", ex.Message), _
                            "Request Timeout", _
                            MessageBoxButtons.RetryCancel, _
                            MessageBoxIcon.Question)
                Else
                    ' Below the dialog threshold the retry happens without asking the user.
                    mr = MsgBoxResult.Retry
                End If
            Else
                ' With no work item no dialog is shown, and the caller's counter alone ends the
                ' run.
                mr = MsgBoxResult.Retry
            End If
        Else
            ' The new exception keeps ex's message and ex's inner exception, but not ex's own type
            ' or stack trace.
            Throw New Exception(ex.Message, ex.InnerException)
        End If
        Return mr
    End Function

    ''' <summary>
    ''' Handles whatever reaches the final Catch ex As Exception of each public method. Callers
    ''' catch timeouts and faults earlier, so only CommunicationException and its other subclasses,
    ''' such as an unreachable endpoint or a busy server, lead to the Retry/Cancel connectivity
    ''' dialog. Anything else is thrown again as a plain Exception.
    ''' </summary>
    Private Function ReThrowException(ByVal ex As Exception) As MsgBoxResult
        Dim mr As MsgBoxResult
        If TypeOf ex Is System.ServiceModel.CommunicationException Then
            If _workitem IsNot Nothing Then
                ' When the exception type is one it knows, the dialog shows a fixed description of
                ' that type instead of the raw WCF message.
                Dim reason As String = GetCommunicationExceptionReason(DirectCast(ex, System.ServiceModel.CommunicationException))

                mr = MessageBox.Show( _
                        String.Format("The workstation or application cannot communicate with the server." & vbCrLf & "When the connectivity problem has been resolved, press Retry;" & vbCrLf & "otherwise, press Cancel to close the application." & vbCrLf & vbCrLf & "Reason: {0}", reason), _
                        "Connectivity Problem", _
                        MessageBoxButtons.RetryCancel, _
                        MessageBoxIcon.Question)
            Else
                ' With no work item the caller retries at once. Unlike the timeout path, this path
                ' has no counter and no pause.
                mr = MsgBoxResult.Retry
            End If
        Else
            ' Non-communication errors, such as a NullReferenceException raised while the request
            ' is being prepared, leave the public method as a new Exception with the same message.
            Throw New Exception(ex.Message, ex.InnerException)
        End If
        Return mr
    End Function

    ''' <summary>
    ''' Always throws. Untyped faults come here and are reported without the connectivity dialog.
    ''' </summary>
    Private Sub ReThrowException(ByVal ex As System.ServiceModel.FaultException)
        ' The fault's own type and its detail are dropped; only the message and the inner
        ' exception are passed on.
        Throw New Exception(ex.Message, ex.InnerException)
    End Sub

    ''' <summary>
    ''' Turns a typed service fault into a plain Exception. Its message joins, one per line, the
    ''' fault message, the detail's message and each string in the detail's Exceptions list, and its
    ''' Data carries the detail's ErrorId. It always throws, so callers never get control back from
    ''' it.
    ''' </summary>
    Private Sub ReThrowException(ByVal ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException))
        Dim rethrowError As Exception
        If Not ex.Detail Is Nothing Then
            Dim localizedExMsg As String = ex.Message & vbCrLf & ex.Detail.Message
            ' A Nothing Exceptions list is treated as empty, so a detail that has only a message
            ' still produces one.
            For Each innerMsg As String In If(ex.Detail.Exceptions, {})
                localizedExMsg = localizedExMsg & vbCrLf & innerMsg
            Next
            ' The joined text keeps only its first 2000 characters. For example, a 1900-character
            ' fault message, a CRLF and a 300-character detail message make 2202 characters, and
            ' the last 202 are cut.
            If localizedExMsg.Length > 2000 Then
                localizedExMsg = localizedExMsg.Substring(0, 2000)
            End If
            rethrowError = New Exception(localizedExMsg, ex.InnerException)
            ' An ErrorId of 0 is not copied, so code that reads Data("ErrorID") finds no entry at
            ' all rather than a 0.
            If Not rethrowError.Data Is Nothing AndAlso ex.Detail.ErrorId <> 0 Then
                ' A new Exception starts with empty Data, so the Add branch is the one normally
                ' taken. The Contains test keeps Add from failing on a key that already exists.
                If rethrowError.Data.Contains("ErrorID") Then
                    rethrowError.Data.Item("ErrorID") = ex.Detail.ErrorId
                Else
                    rethrowError.Data.Add("ErrorID", ex.Detail.ErrorId)
                End If
            End If
            Throw rethrowError
        Else
            ' Without a detail, only the fault message and the inner exception survive.
            rethrowError = New Exception(ex.Message, ex.InnerException)
            Throw rethrowError
        End If
    End Sub

    ''' <summary>
    ''' Maps a CommunicationException to a one-line description for the connectivity dialog. Select
    ''' Case True tests the TypeOf cases from top to bottom, and the first one that holds wins, so a
    ''' subclass placed below its own base class would never be reached. Types that are not listed
    ''' fall back to the exception's own Message.
    ''' </summary>
    Private Function GetCommunicationExceptionReason(ByVal ex As System.ServiceModel.CommunicationException) As String
        Dim text As String = String.Empty

        Select Case True
            Case TypeOf ex Is System.ServiceModel.ActionNotSupportedException
                text = "The action related to the operation invoked does not match any action of operations in the server."
            Case TypeOf ex Is System.ServiceModel.AddressAccessDeniedException
                text = "Access to the address is denied."
            Case TypeOf ex Is System.ServiceModel.AddressAlreadyInUseException
                text = "Address is unavailable because it is already in use."
            Case TypeOf ex Is System.ServiceModel.ChannelTerminatedException
                text = "Channel is terminated due to server closing the associated connection."
            Case TypeOf ex Is System.ServiceModel.CommunicationObjectAbortedException
                text = "The call to a communication object has aborted."
            Case TypeOf ex Is System.ServiceModel.CommunicationObjectFaultedException
                text = "The call to a communication object has faulted."
            Case TypeOf ex Is System.ServiceModel.Dispatcher.MessageFilterException
                text = "The quota of nodes inspected by a filter is exceeded."
            Case TypeOf ex Is System.ServiceModel.EndpointNotFoundException
                text = "Remote endpoint could not be found or reached."
            ' FaultException and every generic FaultException(Of T) match here, because the
            ' generic form derives from it.
            Case TypeOf ex Is System.ServiceModel.FaultException
                text = "SOAP Fault."
            Case TypeOf ex Is System.ServiceModel.PoisonMessageException
                text = "The Message is deemed poison."
            Case TypeOf ex Is System.ServiceModel.ProtocolException
                text = "Communication with the remote party is impossible due to mismatched data transfer protocols."
            Case TypeOf ex Is System.ServiceModel.Security.MessageSecurityException
                text = "Error with the security applied on a message."
            Case TypeOf ex Is System.ServiceModel.Security.SecurityAccessDeniedException
                text = "Security authorization request failed."
            Case TypeOf ex Is System.ServiceModel.Security.SecurityNegotiationException
                text = "Error in negotiating the security context for a message."
            Case TypeOf ex Is System.ServiceModel.ServerTooBusyException
                text = "Server is too busy to accept a message."
            Case TypeOf ex Is System.ServiceModel.ServiceActivationException
                text = "Service failed to activate."
            Case Else
                ' For example, a plain CommunicationException shows its own message text.
                text = ex.Message
        End Select

        Return text
    End Function

    Private Sub CloseApplication()
        ' Ends the process at once with exit code 0. The public method that called this never
        ' returns a value to its caller.
        Environment.Exit(0)
    End Sub
#End Region

    ''' <summary>
    ''' Fetches the WIC appointment details for the current session. The notes on this method cover
    ''' the call, error and retry pattern that every other public method repeats.
    ''' </summary>
    Public Function GetWICAppointmentDetails() As WICAppointmentDetailsDataSetEntity Implements ISystemAdminSchedulerProxyService.GetWICAppointmentDetails
        ' Stays Guid.Empty when the work item holds no SessionID, and the call is still made with
        ' that value.
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim ds As WICAppointmentDetailsDataSetEntity = Nothing
        ' The client is created before the Try, so a failure while constructing it is not handled
        ' by the retry logic and goes straight to the caller.
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            ' Reads _workitem with no null test, so the WorkItem property must have been set
            ' first.
            If Me._workitem.Items.Contains("SessionID") Then
                sessionID = Me._workitem.Items.Get(Of Guid)("SessionID")
            End If
            ' Close is inside the Try. If Close fails after the service has answered, the error
            ' takes the same catch paths and the whole request is sent again.
            ds = objClient.GetWICAppointmentDetails(sessionID)
            objClient.Close()
            ' A call that succeeds ends any run of timeouts, so the next timeout counts from 0.
            _timesTried = 0
        Catch ex As System.TimeoutException
            ' Abort tears the channel down without the close handshake, which cannot complete on a
            ' channel whose call has failed.
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ' Trace with a work item present. The counter values 0 to 9 each give a retry without
            ' asking and raise the count by one. On the 11th timeout in a row the count is 10, so
            ' the dialog appears. Retry then raises the count to 11, which resets it to 0 and
            ' starts a new cycle; Cancel ends the process.
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    ' Without a work item no dialog ever appears. After 11 attempts that all timed
                    ' out, the count resets and Throw passes the original TimeoutException up with
                    ' its stack trace intact.
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    ' Blocks the calling thread for 2 seconds before the next attempt.
                    System.Threading.Thread.Sleep(2000)
                    ' Each retry is a recursive call that builds a new client. Every attempt adds
                    ' one stack frame, and the innermost successful result is passed back out as
                    ' this call's result.
                    ds = GetWICAppointmentDetails()
                Else
                    ' On Cancel, a caller with no work item gets the TimeoutException back; with a
                    ' work item, the whole application ends.
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ' Session expiry is recognised only by this exact message text, ignoring case. Any
            ' other typed fault is thrown again with its detail messages joined.
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                ' Adds a True item with the id SetForLoginAgain to the root work item before
                ' authentication runs.
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                ' Passing True makes the Composite UI Application Block throw if no
                ' IAuthenticationService is registered, instead of returning Nothing.
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                ' The retry reads SessionID from the work item again and picks up whatever
                ' Authenticate stored. Unlike the timeout path, this path has no retry counter.
                ds = GetWICAppointmentDetails()
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ' Always throws, so ds is never assigned on this path.
            ReThrowException(ex)
        Catch ex As Exception
            ' Reached mainly by CommunicationExceptions other than faults. Any other exception
            ' type is thrown again by ReThrowException before a response exists.
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' This retry is immediate, with no pause, and it neither reads nor changes
                    ' _timesTried.
                    ds = GetWICAppointmentDetails()
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Fetches one clinic's master schedule. The error handling matches GetWICAppointmentDetails,
    ''' but this call gets a longer operation timeout.
    ''' </summary>
    Public Function GetSchedulerMasterScheduleByClinicID(ByVal ClinicID As System.Guid) As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity Implements ISystemAdminSchedulerProxyService.GetSchedulerMasterScheduleByClinicID
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim masterScheduleDS As MasterScheduleDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            ' A missing SessionID item leaves sessionID as Guid.Empty, and it is sent that way.
            If Me._workitem.Items.Contains("SessionID") Then
                sessionID = Me._workitem.Items.Get(Of Guid)("SessionID")
            End If
            ' Gives this call 5 minutes before a TimeoutException is raised. It is set on each new
            ' client, so every retry gets the same limit. Only this method and
            ' SaveMasterScheduleByClinicID change the timeout; the others keep the binding's
            ' configured value.
            objClient.InnerChannel.OperationTimeout = System.TimeSpan.FromMinutes(5)
            masterScheduleDS = objClient.GetSchedulerMasterScheduleByClinicID(sessionID, ClinicID)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ' The shared counter may already hold timeouts from another method, and those bring
            ' the dialog sooner.
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    ' The retry passes only ClinicID; the session ID is read again inside the new
                    ' call.
                    masterScheduleDS = GetSchedulerMasterScheduleByClinicID(ClinicID)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                ' After Authenticate, the same clinic is requested again under the new session.
                masterScheduleDS = GetSchedulerMasterScheduleByClinicID(ClinicID)
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' An immediate retry also builds a new client with the 5-minute timeout.
                    masterScheduleDS = GetSchedulerMasterScheduleByClinicID(ClinicID)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return masterScheduleDS
    End Function

    ''' <summary>
    ''' Fetches a clinic's master schedule limited to a date range. startDate and endDate are passed
    ''' on without any check here, so their order and span are left to the service.
    ''' </summary>
    Public Function GetSchedulerMasterScheduleByClinicIDAndDateRange(ByVal ClinicID As System.Guid, ByVal startDate As System.DateTime, ByVal endDate As System.DateTime) As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity Implements ISystemAdminSchedulerProxyService.GetSchedulerMasterScheduleByClinicIDAndDateRange
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim masterScheduleDS As MasterScheduleDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            If Me._workitem.Items.Contains("SessionID") Then
                sessionID = Me._workitem.Items.Get(Of Guid)("SessionID")
            End If
            ' The service takes the session, the clinic, the start and the end in that order. This
            ' read keeps the binding's default timeout, unlike the clinic-only read.
            masterScheduleDS = objClient.GetSchedulerMasterScheduleByClinicIDAndDateRange(sessionID, ClinicID, startDate, endDate)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    ' Example: after ten retries without a dialog the counter is 10. If the user
                    ' answers the 11th timeout's dialog with Retry, the counter becomes 11 here,
                    ' resets to 0, and the work item being present lets the loop go on.
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    ' Retries with the same dates; nothing is recalculated between attempts.
                    masterScheduleDS = GetSchedulerMasterScheduleByClinicIDAndDateRange(ClinicID, startDate, endDate)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                ' The re-authenticated retry repeats the request with unchanged ClinicID and
                ' dates.
                masterScheduleDS = GetSchedulerMasterScheduleByClinicIDAndDateRange(ClinicID, startDate, endDate)
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ' A CommunicationException leads to the connectivity dialog, and answering it with
            ' Cancel ends the process through CloseApplication.
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    masterScheduleDS = GetSchedulerMasterScheduleByClinicIDAndDateRange(ClinicID, startDate, endDate)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return masterScheduleDS
    End Function

    ''' <summary>
    ''' Fetches the scheduler templates for one clinic, with the same call, timeout and session
    ''' handling as the other reads.
    ''' </summary>
    Public Function GetSchedulerTemplatesByClinicID(ByVal ClinicID As System.Guid) As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity Implements ISystemAdminSchedulerProxyService.GetSchedulerTemplatesByClinicID
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim templateDS As TemplateDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            If Me._workitem.Items.Contains("SessionID") Then
                sessionID = Me._workitem.Items.Get(Of Guid)("SessionID")
            End If
            ' The clinic's result comes back as a single TemplateDataSetEntity, the same type
            ' returned by the single-template read.
            templateDS = objClient.GetSchedulerTemplatesByClinicID(sessionID, ClinicID)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' _timesTried changes only on this timeout path; the session-expiry and
                    ' connectivity paths leave it as it is.
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    templateDS = GetSchedulerTemplatesByClinicID(ClinicID)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                templateDS = GetSchedulerTemplatesByClinicID(ClinicID)
            Else
                ' Typed faults other than session expiry leave here as plain Exceptions carrying
                ' the joined messages and the ErrorID data.
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' Each connectivity retry runs the whole method again, session lookup
                    ' included.
                    templateDS = GetSchedulerTemplatesByClinicID(ClinicID)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return templateDS
    End Function

    ''' <summary>
    ''' Fetches a single template by its ID, along the same call and retry path as
    ''' GetSchedulerTemplatesByClinicID.
    ''' </summary>
    Public Function GetSchedulerTemplateByTemplateID(ByVal TemplateID As System.Guid) As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity Implements ISystemAdminSchedulerProxyService.GetSchedulerTemplateByTemplateID
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim templateDS As TemplateDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            If Me._workitem.Items.Contains("SessionID") Then
                sessionID = Me._workitem.Items.Get(Of Guid)("SessionID")
            End If
            ' Only the session ID and TemplateID are sent; no clinic is involved in this lookup.
            templateDS = objClient.GetSchedulerTemplateByTemplateID(sessionID, TemplateID)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' The increment comes after the dialog check, so a count of 10 produces
                    ' exactly one dialog per run of 11 timeouts.
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    templateDS = GetSchedulerTemplateByTemplateID(TemplateID)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                ' The ID passed in is reused unchanged after re-login.
                templateDS = GetSchedulerTemplateByTemplateID(TemplateID)
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' With no work item the connectivity path returns Retry every time, so this
                    ' call repeats for as long as the error lasts.
                    templateDS = GetSchedulerTemplateByTemplateID(TemplateID)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return templateDS
    End Function

    ''' <summary>
    ''' Fetches the processing standards. Only the session ID is sent, so the result depends on the
    ''' session alone.
    ''' </summary>
    Public Function GetProcessingStandards() As TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandardsDataSetEntity Implements ISystemAdminSchedulerProxyService.GetProcessingStandards
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim ds As ProcessingStandardsDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            If Me._workitem.Items.Contains("SessionID") Then
                sessionID = Me._workitem.Items.Get(Of Guid)("SessionID")
            End If
            ' Uses the binding's default timeout, like most methods here.
            ds = objClient.GetProcessingStandards(sessionID)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    ' Has no parameters, so every retry is identical to the first attempt.
                    ds = GetProcessingStandards()
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                ' After login the request is made again with the newly stored session.
                ds = GetProcessingStandards()
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' Connectivity retries of this read need no state other than the shared work
                    ' item.
                    ds = GetProcessingStandards()
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Saves WIC appointment details and returns what the service sends back. Unlike the reads, the
    ''' session ID travels inside the entity, and this method changes that entity in place, so the
    ''' caller's object ends up holding the current session ID.
    ''' </summary>
    Public Function SaveWICAppointmentDetails(ByVal entity As WICAppointmentDetailsDataSetEntity) As WICAppointmentDetailsDataSetEntity Implements ISystemAdminSchedulerProxyService.SaveWICAppointmentDetails
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim ds As WICAppointmentDetailsDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            ' The Save methods test _workitem for Nothing. Without a work item, the entity is sent
            ' with whatever SessionID it already carries.
            If Not _workitem Is Nothing Then
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                    ' Replaces a session ID from before a re-login with the work item's current
                    ' value.
                    If Not entity.SessionID.Equals(sessionID) Then
                        entity.SessionID = sessionID
                    End If
                End If
            End If
            ' Close is inside the Try, so if Close fails after the server has stored the data, the
            ' retry paths send the same entity again.
            ds = objClient.SaveWICAppointmentDetails(entity)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    ' Retries with the same entity object, which already carries the session ID
                    ' written above.
                    ds = SaveWICAppointmentDetails(entity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                ' After login the new SessionID is written into the entity before the retry. If
                ' the work item has no SessionID, the entity gets the value read before the fault,
                ' or Guid.Empty.
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                End If
                entity.SessionID = sessionID
                ds = SaveWICAppointmentDetails(entity)
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' An immediate retry resends the entity exactly as it is.
                    ds = SaveWICAppointmentDetails(entity)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Saves a clinic's master schedule with a 5-minute operation timeout. The clinic ID goes as a
    ''' separate argument, and the session travels inside the entity.
    ''' </summary>
    Public Function SaveMasterScheduleByClinicID(ByVal ClinicID As System.Guid, ByVal entity As MasterScheduleDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity Implements ISystemAdminSchedulerProxyService.SaveMasterScheduleByClinicID
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim masterScheduleDS As MasterScheduleDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            If Not _workitem Is Nothing Then
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                    If Not entity.SessionID.Equals(sessionID) Then
                        entity.SessionID = sessionID
                    End If
                End If
            End If
            ' Set after the session is written into the entity and before the call. Each retry
            ' sets it again on its own new client.
            objClient.InnerChannel.OperationTimeout = System.TimeSpan.FromMinutes(5)
            masterScheduleDS = objClient.SaveMasterScheduleByClinicID(ClinicID, entity)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ' Same counting as in GetWICAppointmentDetails: the 11th consecutive timeout on this
            ' instance shows the dialog.
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    masterScheduleDS = SaveMasterScheduleByClinicID(ClinicID, entity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                End If
                ' The entity is given the local sessionID even when the work item has no
                ' SessionID.
                entity.SessionID = sessionID
                masterScheduleDS = SaveMasterScheduleByClinicID(ClinicID, entity)
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' The immediate retry keeps the 5-minute limit because the new client sets it
                    ' again.
                    masterScheduleDS = SaveMasterScheduleByClinicID(ClinicID, entity)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return masterScheduleDS
    End Function

    ''' <summary>
    ''' Saves a clinic's templates. The session handling and retries match
    ''' SaveWICAppointmentDetails, with the binding's default timeout.
    ''' </summary>
    Public Function SaveTemplateByClinicID(ByVal ClinicID As System.Guid, ByVal entity As TemplateDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity Implements ISystemAdminSchedulerProxyService.SaveTemplateByClinicID
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim ds As TemplateDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            If Not _workitem Is Nothing Then
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                    If Not entity.SessionID.Equals(sessionID) Then
                        entity.SessionID = sessionID
                    End If
                End If
            End If
            ' The clinic ID and the entity are sent as separate arguments; the session goes inside
            ' the entity.
            ds = objClient.SaveTemplateByClinicID(ClinicID, entity)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    ' A timeout retry resends the same entity after the 2-second pause.
                    ds = SaveTemplateByClinicID(ClinicID, entity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                End If
                entity.SessionID = sessionID
                ' The retry after login carries the refreshed session inside the entity.
                ds = SaveTemplateByClinicID(ClinicID, entity)
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' An immediate retry resends the entity with no pause.
                    ds = SaveTemplateByClinicID(ClinicID, entity)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Saves one template identified by templateID. Apart from the key and the service call, it
    ''' works like SaveTemplateByClinicID.
    ''' </summary>
    Public Function SaveTemplateByTemplateID(ByVal templateID As System.Guid, ByVal entity As TemplateDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.TemplateDataSetEntity Implements ISystemAdminSchedulerProxyService.SaveTemplateByTemplateID
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim ds As TemplateDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            If Not _workitem Is Nothing Then
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                    If Not entity.SessionID.Equals(sessionID) Then
                        entity.SessionID = sessionID
                    End If
                End If
            End If
            ' templateID is sent beside the entity, and nothing here checks that it matches the
            ' entity's contents.
            ds = objClient.SaveTemplateByTemplateID(templateID, entity)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    ' Retries pass the same templateID and entity object.
                    ds = SaveTemplateByTemplateID(templateID, entity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                End If
                entity.SessionID = sessionID
                ' Session renewal updates only entity.SessionID; templateID stays the same.
                ds = SaveTemplateByTemplateID(templateID, entity)
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' An immediate connectivity retry resends the save.
                    ds = SaveTemplateByTemplateID(templateID, entity)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Saves the processing standards. Only the entity is sent, with the session inside it.
    ''' </summary>
    Public Function SaveProcessingStandards(ByVal entity As ProcessingStandardsDataSetEntity) As TALMEBEX.Services.SystemAdministration.BusinessObjects.ProcessingStandardsDataSetEntity Implements ISystemAdminSchedulerProxyService.SaveProcessingStandards
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim ds As ProcessingStandardsDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            If Not _workitem Is Nothing Then
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                    If Not entity.SessionID.Equals(sessionID) Then
                        entity.SessionID = sessionID
                    End If
                End If
            End If
            ' The returned entity comes from the service, while the caller's entity still holds
            ' the SessionID written above.
            ds = objClient.SaveProcessingStandards(entity)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    ' The timeout retry resends the entity after a 2-second pause.
                    ds = SaveProcessingStandards(entity)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                End If
                entity.SessionID = sessionID
                ' The retry after login resends the entity with its SessionID refreshed.
                ds = SaveProcessingStandards(entity)
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' Retries at once with no counter.
                    ds = SaveProcessingStandards(entity)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Saves a clinic's master schedule for a date range. This method's parameters run (ClinicID,
    ''' entity, startdate, enddate) but the service call takes (ClinicID, startdate, enddate,
    ''' entity), so the recursive retries must use this method's own order.
    ''' </summary>
    Public Function SaveMasterScheduleByClinicIDAndDateRange(ByVal ClinicID As System.Guid, ByVal entity As MasterScheduleDataSetEntity, ByVal startdate As System.DateTime, ByVal enddate As System.DateTime) As TALMEBEX.Services.SystemAdministration.BusinessObjects.MasterScheduleDataSetEntity Implements ISystemAdminSchedulerProxyService.SaveMasterScheduleByClinicIDAndDateRange
        Dim sessionID As Guid
        Dim objClient As SystemAdminSchedulerServiceClient
        Dim masterScheduleDS As MasterScheduleDataSetEntity = Nothing
        objClient = New SystemAdminSchedulerServiceClient(_endPoint)
        Try
            If Not _workitem Is Nothing Then
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                    If Not entity.SessionID.Equals(sessionID) Then
                        entity.SessionID = sessionID
                    End If
                End If
            End If
            ' Uses the binding's default timeout, unlike SaveMasterScheduleByClinicID, which
            ' allows 5 minutes.
            masterScheduleDS = objClient.SaveMasterScheduleByClinicIDAndDateRange(ClinicID, startdate, enddate, entity)
            objClient.Close()
            _timesTried = 0
        Catch ex As System.TimeoutException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim showMsgBox As Boolean = (_timesTried = 10)
            Dim response = ReThrowException(ex, showMsgBox)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    _timesTried += 1
                    If _timesTried > 10 Then
                        _timesTried = 0
                        If _workitem Is Nothing Then
                            Throw
                        End If
                    End If
                    System.Threading.Thread.Sleep(2000)
                    ' Recursive retry in this method's own parameter order.
                    masterScheduleDS = SaveMasterScheduleByClinicIDAndDateRange(ClinicID, entity, startdate, enddate)
                Else
                    If _workitem Is Nothing Then
                        Throw
                    Else
                        CloseApplication()
                    End If
                End If
            End If
        Catch ex As System.ServiceModel.FaultException(Of TALMEBEXServiceException)
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            If ex.Message.Equals("Session does not exist", StringComparison.CurrentCultureIgnoreCase) Then
                Me._workitem.RootWorkItem.Items.Add(True, "SetForLoginAgain")
                Dim authentication As IAuthenticationService = _workitem.Services.Get(Of IAuthenticationService)(True)
                authentication.Authenticate()
                If _workitem.Items.Contains("SessionID") Then
                    sessionID = _workitem.Items.Get(Of Guid)("SessionID")
                End If
                entity.SessionID = sessionID
                ' The refreshed session is written into the entity before this retry.
                masterScheduleDS = SaveMasterScheduleByClinicIDAndDateRange(ClinicID, entity, startdate, enddate)
            Else
                ReThrowException(ex)
            End If
        Catch ex As System.ServiceModel.FaultException
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            ReThrowException(ex)
        Catch ex As Exception
            If objClient IsNot Nothing Then
                objClient.Abort()
            End If
            Dim response = ReThrowException(ex)
            If Not response.Equals(Nothing) Then
                If response.Equals(MsgBoxResult.Retry) Then
                    ' An immediate retry sends the same clinic, dates and entity again.
                    masterScheduleDS = SaveMasterScheduleByClinicIDAndDateRange(ClinicID, entity, startdate, enddate)
                Else
                    CloseApplication()
                End If
            End If
        End Try
        Return masterScheduleDS
    End Function

#Region "IDisposable Support"

    ''' <summary>
    ''' Only records that Dispose has run. No client stays open between calls, because each method
    ''' closes or aborts its own.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Has nothing to release. It only sets the flag, whether disposing is True or False.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
End Namespace
