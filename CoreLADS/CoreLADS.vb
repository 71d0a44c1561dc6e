Imports System.IO
Imports System.Data
Imports System.Configuration
Imports System.Net
Imports System.Web.Services.Protocols
Imports System.Collections.Generic
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports CoreLADS.WW_Webservice.WhirlWind
Imports System.Threading
Imports System.Xml
Imports CoreLADS.WW_Webservice

''' <summary>
''' Moves XML files between local folders and the WhirlWind web service. Files dropped into four
''' storage folders are uploaded, each with its own file type. A timer run fetches download lists,
''' downloads the files those lists lead to, and can unpack the downloaded packages into a storage
''' tree.
''' </summary>
Public Class CoreLADS

    Event LADSStatusChanged()
    ''' <summary>
    ''' UnzipPackage sets this flag and SendLogs clears it after a run. While it is True, SendLogs
    ''' also copies the unpack trace.
    ''' </summary>
    Public UnzipEvent As Boolean = False
    ''' <summary>
    ''' Backing field for CurrentStatus. Any recorded message from ProcessActivity and its two
    ''' variants overwrites it.
    ''' </summary>
    Private m_status As String
    ''' <summary>
    ''' Login token cached by login and reused on each call after that. Only Retry clears it, which
    ''' forces a fresh login on the next call.
    ''' </summary>
    Private m_token As WW_Webservice.Token
    ''' <summary>
    ''' Counts consecutive failed runs or uploads. Retry increments it and lengthens the timer
    ''' interval when it reaches 5 and 10. ResetRetryCounter sets it back to 0.
    ''' </summary>
    Private m_retrycounter As Integer = 0

    ''' <summary>
    ''' These watchers are created only when StartMonitor runs with serviceMode True. Until then
    ''' they are Nothing.
    ''' </summary>
    Public FW_StatusUpdates As FileSystemWatcher
    Public FW_PaymentRequest As FileSystemWatcher
    Public FW_NewApplications As FileSystemWatcher
    Public FW_AppAmendments As FileSystemWatcher
    Public FW_OtherRequests As FileSystemWatcher

    ''' <summary>
    ''' Read from app settings in StartMonitor. login sends them as they stand, so calling login
    ''' before StartMonitor sends Nothing and 0.
    ''' </summary>
    Private CFG_Username As String
    Private CFG_Password As String
    Private CFG_AuthorityID As Integer

    ''' <summary>
    ''' Web service client. StartMonitor sets its Proxy and Url before the first request is made.
    ''' </summary>
    Private service As New WhirlWind()
    ''' <summary>
    ''' When True, every ProcessActivity-style call records its message. When False, only calls that
    ''' pass True for _AlwaysRecord are recorded.
    ''' </summary>
    Private Verbose As Boolean

    Private LADS As New LADS
    ''' <summary>
    ''' tmrMain_Elapsed stops this timer on entry. Retry or ResetRetryCounter start it again at the
    ''' end of the run, so each interval is measured from the end of the previous run.
    ''' </summary>
    Private tmrmain As New Timers.Timer()

    ''Property CurrentStatus
    ''The CurrentStatus property is used to expose the status of the background threads
    Property CurrentStatus() As String
        Get
            Return m_status
        End Get
        Set(ByVal Value As String)
            ' Written from the calling thread, the watcher callbacks and the timer callback alike.
            ' It holds whichever message was written last.
            m_status = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the timer is stopped here. Watchers created in service mode keep their
    ''' EnableRaisingEvents setting and go on raising Created events.
    ''' </summary>
    Public Sub StopMonitor()
        tmrmain.Stop()

    End Sub

    ''' <summary>
    ''' Steps run in this order: read configuration, set the proxy, create the processed and queue
    ''' subfolders, read the credentials and URL, upload files already waiting, and then, in service
    ''' mode only, hook the watchers and start the timer. Last, it logs in and unpacks packages that
    ''' are still outstanding. With serviceMode False, nothing is watched and no timer handler is
    ''' attached.
    ''' </summary>
    Public Sub StartMonitor(ByVal serviceMode As Boolean)

        ' Verbose is still False at this point because it is set further down. Messages logged
        ' before that without True are therefore not recorded.
        ProcessActivity("Running StartMonitor process")

        ' Each storage folder gets a "processed" subfolder. TFRFile moves successfully uploaded
        ' files into it.
        LADS.SF_StatusUpdates = ConfigurationManager.AppSettings("StorageFolder.StatusUpdates")
        LADS.SF_PaymentRequest = ConfigurationManager.AppSettings("StorageFolder.PaymentRequests")
        LADS.SF_NewApplications = ConfigurationManager.AppSettings("StorageFolder.NewApplications")
        LADS.SF_OtherRequests = ConfigurationManager.AppSettings("StorageFolder.OtherRequests")

        LADS.SF_StatusUpdates_Processed = Path.Combine(LADS.SF_StatusUpdates, "processed")
        LADS.SF_PaymentRequest_Processed = Path.Combine(LADS.SF_PaymentRequest, "processed")
        LADS.SF_NewApplications_Processed = Path.Combine(LADS.SF_NewApplications, "processed")
        LADS.SF_OtherRequests_Processed = Path.Combine(LADS.SF_OtherRequests, "processed")

        Dim request As Request
        Dim token As Token

        ' UCase makes the check case-insensitive, so "true" and "True" both enable the proxy. A
        ' missing setting gives an empty string and no proxy is set.
        If UCase(ConfigurationManager.AppSettings("UseProxy")) = "TRUE" Then
            Dim ProxyCredentials As NetworkCredential
            Dim ProxyServer As WebProxy

            Dim ProxyUserName, ProxyDomain, ProxyPassword, ProxyIP As String
            Dim ProxyPort As Integer
            Try
                ProcessActivity("Proxy required - using values in config file.")
                ProxyUserName = ConfigurationManager.AppSettings("Proxy_username")
                ProxyPassword = ConfigurationManager.AppSettings("Proxy_password")
                ProxyDomain = ConfigurationManager.AppSettings("Proxy_domain")
                ProxyIP = ConfigurationManager.AppSettings("Proxy_IP")
                ' CInt throws on a missing or non-numeric port. The Catch below then logs the
                ' error and stops StartMonitor before any folder is created.
                ProxyPort = CInt(ConfigurationManager.AppSettings("Proxy_port"))

                ProxyCredentials = New NetworkCredential(ProxyUserName, ProxyPassword, ProxyDomain)
                ProxyServer = New WebProxy(ProxyIP, ProxyPort)
                ProxyServer.Credentials = ProxyCredentials
                service.Proxy = ProxyServer

            Catch ex As Exception
                ProcessActivity("Attempting to connect to proxy server failed." & ex.Message, True)
                ' Rethrown with the original exception as InnerException, so StartMonitor's caller
                ' sees the failure.
                Throw New Exception("Failed to connect to proxy - ", ex)

            End Try
        End If

        ' These folders must exist before ProcessFolder runs. Otherwise the File.Move after a
        ' successful upload throws, and the file stays where it is.
        If Not System.IO.Directory.Exists(LADS.SF_StatusUpdates_Processed) Then
            System.IO.Directory.CreateDirectory(LADS.SF_StatusUpdates_Processed)
        End If

        If Not System.IO.Directory.Exists(LADS.SF_PaymentRequest_Processed) Then
            System.IO.Directory.CreateDirectory(LADS.SF_PaymentRequest_Processed)
        End If

        If Not System.IO.Directory.Exists(LADS.SF_NewApplications_Processed) Then
            System.IO.Directory.CreateDirectory(LADS.SF_NewApplications_Processed)
        End If

        If Not System.IO.Directory.Exists(LADS.SF_OtherRequests_Processed) Then
            System.IO.Directory.CreateDirectory(LADS.SF_OtherRequests_Processed)
        End If

        ' DownloadQ moves each handled list file into Processed, so that folder has to exist
        ' before the first timer run.
        If Not System.IO.Directory.Exists(IO.Path.Combine(ConfigurationManager.AppSettings("StorageFolder.LocalDownloadQ"), "Processed")) Then
            System.IO.Directory.CreateDirectory(IO.Path.Combine(ConfigurationManager.AppSettings("StorageFolder.LocalDownloadQ"), "Processed"))
        End If
        If Not System.IO.Directory.Exists(IO.Path.Combine(ConfigurationManager.AppSettings("StorageFolder.LocalDownloadQ"), "Error")) Then
            System.IO.Directory.CreateDirectory(IO.Path.Combine(ConfigurationManager.AppSettings("StorageFolder.LocalDownloadQ"), "Error"))
        End If

        CFG_Username = ConfigurationManager.AppSettings("CFG.Username")
        CFG_Password = ConfigurationManager.AppSettings("CFG.Password")
        ' CInt is not guarded here. A missing or non-numeric AuthorityID makes StartMonitor throw
        ' before any upload.
        CFG_AuthorityID = CInt(ConfigurationManager.AppSettings("CFG.AuthorityID"))

        ' CBool throws on a missing or unparsable value. Falling back to True means every message
        ' is then recorded.
        Try
            Verbose = CBool(ConfigurationManager.AppSettings("Verbose"))

        Catch
            Verbose = True
        End Try

        ' The URL is set before ProcessFolder below, because each upload logs in through this
        ' service.
        service.Url = ConfigurationManager.AppSettings("LADS_WW_Webservice_WhirlWind")

        ProcessActivity("Connected to:" & service.Url, True)

        ProcessActivity("process any outstanding files")

        ' Files left in the folders from earlier runs are sent one at a time, folder by folder in
        ' this order, before any watcher exists.
        ProcessFolder(LADS.SF_StatusUpdates, WW_Webservice.XMLFileType.StatusUpdate)
        ProcessFolder(LADS.SF_PaymentRequest, WW_Webservice.XMLFileType.PaymentRequest)
        ProcessFolder(LADS.SF_OtherRequests, WW_Webservice.XMLFileType.OtherRequests)
        ProcessFolder(LADS.SF_NewApplications, WW_Webservice.XMLFileType.NewApplications)

        ProcessActivity("Folders processed")

        If serviceMode Then
            ProcessActivity("In service mode")

            FW_StatusUpdates = New FileSystemWatcher(LADS.SF_StatusUpdates, "*.*")
            FW_PaymentRequest = New FileSystemWatcher(LADS.SF_PaymentRequest, "*.*")
            FW_NewApplications = New FileSystemWatcher(LADS.SF_NewApplications, "*.*")
            FW_OtherRequests = New FileSystemWatcher(LADS.SF_OtherRequests, "*.*")

            ' Only file-name changes raise events, and only Created is handled. A file written in
            ' place under an existing name raises nothing.
            FW_StatusUpdates.NotifyFilter = IO.NotifyFilters.FileName
            FW_PaymentRequest.NotifyFilter = IO.NotifyFilters.FileName
            FW_NewApplications.NotifyFilter = IO.NotifyFilters.FileName
            FW_OtherRequests.NotifyFilter = IO.NotifyFilters.FileName

            ' Without a SynchronizingObject, FileSystemWatcher raises these handlers on
            ' thread-pool threads. Uploads can therefore run alongside each other and alongside
            ' the timer run.
            AddHandler FW_StatusUpdates.Created, AddressOf FW_StatusUpdatesCreated
            AddHandler FW_PaymentRequest.Created, AddressOf FW_PaymentRequestCreated
            AddHandler FW_NewApplications.Created, AddressOf FW_NewApplicationsCreated
            AddHandler FW_OtherRequests.Created, AddressOf FW_OtherRequestsCreated

            FW_StatusUpdates.EnableRaisingEvents = True
            FW_PaymentRequest.EnableRaisingEvents = True
            FW_NewApplications.EnableRaisingEvents = True
            FW_OtherRequests.EnableRaisingEvents = True

            ' LADSDownloadInterval is in minutes, so a value of 15 gives 15 × 60000 = 900000 ms. A
            ' missing setting makes ToString throw on Nothing.
            Me.tmrmain.Interval = TimeSpan.FromMinutes(Convert.ToDouble(ConfigurationManager.AppSettings("LADSDownloadInterval").ToString())).TotalMilliseconds


            ' ResetRetryCounter starts the timer. With the counter still 0 at startup, it only
            ' logs and calls Start.
            AddHandler tmrmain.Elapsed, AddressOf Me.tmrMain_Elapsed
            ResetRetryCounter()

        Else
            ProcessActivity("Run completed in manual mode")
        End If

        ' login returns the cached token if one exists. It returns Nothing if the login call
        ' threw.
        token = Me.login

        request = Me.service.GetRequestObject(token)
        ProcessActivity("Process any outstanding DZA packages.")
        ' The Nothing check comes first, so CheckFunctionality is skipped when login failed.
        If Not token Is Nothing AndAlso Me.service.CheckFunctionality(token.UserID) Then
            ProcessActivity("User is able to unpack DZA packages.")
            ' Each row names a package in DataSpaceInbound. A failure on one row records the error
            ' count and message for that ID and moves on to the next row.
            For Each row As DataRow In AccessDB.ProcessDownloadedApps.Tables(0).Rows
                Dim strFileName = System.IO.Path.Combine(ConfigurationManager.AppSettings("StorageFolder.DataSpaceInbound"), CStr(row("FileName")))
                Try
                    Me.UnzipPackage(strFileName)
                    AccessDB.UpdateUnpacked(CInt(row("ID")))

                Catch Ex As Exception
                    ProcessActivity("Failed to unpack: " & strFileName)
                    AccessDB.UpdateErrorCount(CInt(row("ID")))
                    AccessDB.StoreErrorDetails(CInt(row("ID")), Ex.Message)
                    ErrorProcessActivity(Ex.Message)

                End Try
            Next
        End If

        ProcessActivity("Finished processing outstanding DZA packages.")
        CurrentStatus = "Idle"


    End Sub

    ''' <summary>
    ''' GetFiles returns only the files directly in the folder as a snapshot. The "processed"
    ''' subfolder and its contents are not revisited.
    ''' </summary>
    Private Sub ProcessFolder(ByVal folder As String, ByVal Type As XMLFileType)
        Dim dir_info As New DirectoryInfo(folder)
        For Each file_info As FileInfo In dir_info.GetFiles()
            TFRFile(file_info.FullName, file_info.Name, Type, Path.Combine(folder, "processed"))
        Next
    End Sub

    ''' <summary>
    ''' Logs in, sends the file's bytes as a ReceiveXMLFile request of the given type, and on a True
    ''' Result moves the file into the processed folder under a name not yet taken. Any exception
    ''' closes the stream, logs, and calls Retry, which drops the cached token and restarts the
    ''' timer.
    ''' </summary>
    Private Sub TFRFile(ByVal e_fullname As String, ByVal e_NameOnly As String, ByVal _RequestType As XMLFileType, ByVal _LocalProcessedFolder As String)

        CurrentStatus = "Attempting to process file"
        Dim info As FileInfo
        Dim buffer() As Byte
        Dim finfo As FileInfo
        Dim filecontent As FileStream
        Dim NewName As String
        Dim request As WW_Webservice.Request
        Dim response As WW_Webservice.Response
        Dim i As Integer
        Dim token As WW_Webservice.Token

        Try
            ProcessActivity("Attempting to process file:" & e_fullname, True)

            'Has a new file come in?
            finfo = New FileInfo(e_fullname)

            'Connect to WebService and submit the file
            token = Me.login

            ' token comes from login and is Nothing if the login call threw.
            request = Me.service.GetRequestObject(token)

            request.RequestType = WW_Webservice.Type.ReceiveXMLFile
            request.ReceiveXMLFile.FileType = _RequestType

            ' Pick up the document contents, once whoever is still writing the new file has closed it.
            Do
                ' A watcher can raise Created while the writer still holds the file open. The open
                ' is retried once a second until it succeeds.
                Try
                    filecontent = File.Open(finfo.FullName, FileMode.Open, FileAccess.Read)
                    Exit Do
                Catch ex As IOException When File.Exists(finfo.FullName)
                    Thread.Sleep(1000)
                End Try
            Loop
            ' The upper bound is Length − 1, so a 1200-byte file gives buffer(1199), which is 1200
            ' bytes. An empty file gives ReDim buffer(-1), an empty array.
            ReDim buffer(CInt(filecontent.Length - 1))
            filecontent.Read(buffer, 0, CInt(filecontent.Length))
            request.FileName = finfo.Name
            request.ObjFile = buffer

            response = Me.service.ProcessRequest(token, request)

            ' The stream stays open for reading until the service call returns.
            filecontent.Close()

            NewName = Path.Combine(_LocalProcessedFolder, e_NameOnly)
            info = New FileInfo(NewName)

            ' The first free name wins. If "a.xml" is taken, it tries "a_1.xml", then "a_2.xml".
            ' info is fixed to the first candidate, so the extension never changes. A file with no
            ' extension gives "a_1".
            i = 0
            Do While File.Exists(NewName)
                i += 1
                NewName = Path.Combine(_LocalProcessedFolder, Left(e_NameOnly, Len(e_NameOnly) - Len(info.Extension)) & "_" & i & info.Extension)
            Loop

            ' On a False Result the file is only logged and left in the watched folder.
            ' ProcessFolder picks it up on the next StartMonitor.
            If Not response.Result Then
                ProcessActivity("Error ( File:" & e_fullname & " ): " & response.LastError, True)

            Else
                ProcessActivity("File (" & e_fullname & ") Uploaded Successfully")

                ' File.Move needs the processed folder to exist. NewName was chosen so that no
                ' file by that name is already there.
                File.Move(e_fullname, NewName)

            End If

        Catch ex As Exception
            ' filecontent is Nothing when the failure happened before File.Open succeeded, for
            ' example in login or GetRequestObject.
            If Not filecontent Is Nothing Then filecontent.Close()
            ProcessActivity("Error in TFRFile function( File:" & e_fullname & " ): " & ex.Message, True)
            Retry()
        End Try
        CurrentStatus = "Idle"

    End Sub

    ''' <summary>
    ''' Each Created handler passes the new file's path and name to TFRFile, together with its own
    ''' file type and the processed folder that matches its watched folder.
    ''' </summary>
    Private Sub FW_OtherRequestsCreated(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)

        ProcessActivity("Other Request File " & e.FullPath & " has been created")

        TFRFile(e.FullPath, e.Name, WW_Webservice.XMLFileType.OtherRequests, LADS.SF_OtherRequests_Processed)

    End Sub

    Private Sub FW_PaymentRequestCreated(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)

        ProcessActivity("Payment Request File " & e.FullPath & " has been created")

        TFRFile(e.FullPath, e.Name, WW_Webservice.XMLFileType.PaymentRequest, LADS.SF_PaymentRequest_Processed)

    End Sub

    Private Sub FW_NewApplicationsCreated(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)

        ProcessActivity("New Application File " & e.FullPath & " has been created")

        TFRFile(e.FullPath, e.Name, WW_Webservice.XMLFileType.NewApplications, LADS.SF_NewApplications_Processed)

    End Sub
    Private Sub FW_AppAmendmentsCreated(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)

    End Sub
    Private Sub FW_StatusUpdatesCreated(ByVal source As Object, ByVal e As System.IO.FileSystemEventArgs)

        ProcessActivity("Status Update File " & e.FullPath & " has been created")

        TFRFile(e.FullPath, e.Name, WW_Webservice.XMLFileType.StatusUpdate, LADS.SF_StatusUpdates_Processed)

    End Sub

    ''' <summary>
    ''' Verbose forces recording. Otherwise a message is stored in CurrentStatus and traced only
    ''' when the caller passes True. The three activity methods differ only in the category string
    ''' they hand to Tracer.Trace.
    ''' </summary>
    Public Sub ProcessActivity(ByVal message As String, Optional ByVal _AlwaysRecord As Boolean = False)
        If Verbose Then _AlwaysRecord = True

        If _AlwaysRecord Then
            CurrentStatus = message
            Tracer.Trace(message, True, "", False)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as ProcessActivity, traced under the "Unpack" category. UnzipPackage uses it to
    ''' duplicate its messages.
    ''' </summary>
    Public Sub UnpackProcessActivity(ByVal message As String, Optional ByVal _AlwaysRecord As Boolean = False)
        If Verbose Then _AlwaysRecord = True

        If _AlwaysRecord Then
            CurrentStatus = message
            Tracer.Trace(message, True, "Unpack", False)
        End If
    End Sub

    ''' <summary>
    ''' Same rule as ProcessActivity, traced under the "ErrorLog" category. It is used wherever a
    ''' row's error details are stored.
    ''' </summary>
    Public Sub ErrorProcessActivity(ByVal message As String, Optional ByVal _AlwaysRecord As Boolean = False)
        If Verbose Then _AlwaysRecord = True

        If _AlwaysRecord Then
            CurrentStatus = message
            Tracer.Trace(message, True, "ErrorLog", False)
        End If
    End Sub

    ''' <summary>
    ''' Only a Valid token is cached. An invalid one is still returned, so callers get it, and the
    ''' next call tries to log in again. An exception returns Nothing. A cached token is reused
    ''' without any age check until Retry clears it.
    ''' </summary>
    Private Function login() As WW_Webservice.Token
        Try
            If m_token Is Nothing Then
                Dim t As WW_Webservice.Token = service.Login(CFG_Username, CFG_Password, CFG_AuthorityID)
                If Not t.Valid Then
                    ProcessActivity("Login Error : " & t.Message)
                Else
                    ProcessActivity("Logged in successfully")
                    m_token = t
                End If
                Return t

            Else
                ProcessActivity("Token already exists, created @ " & FormatDateTime(m_token.Created, DateFormat.GeneralDate))
                Return m_token

            End If
        Catch e As Exception
            ProcessActivity("Unable to login : " & e.Message, True)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' One run fetches the application list and processes the queue, then the other-requests list
    ''' and the queue again, and then sends logs. Success resets the retry state and restarts the
    ''' timer. Any exception goes to Retry, which restarts it with backoff.
    ''' </summary>
    Private Sub tmrMain_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Me.ProcessActivity("Timer interval elapsed - starting check routine @ " & Now.ToString, True)

        Try

            ' Stopping first keeps the timer from raising Elapsed again while this run is still
            ' going.
            tmrmain.Stop()
            'Go and get the things that should be downloaded...
            If GetList(WW_Webservice.DownloadType.Apps) Then
                If DownloadQ() Then
                End If
            End If

            ' GetList returns True or throws, so DownloadQ runs whenever the list was written.
            ' DownloadQ's own result is not used.
            If GetList(WW_Webservice.DownloadType.OtherRequests) Then
                If DownloadQ() Then
                End If
            End If

            ' SendLogs copies trace files into the OtherRequests folder. In service mode its
            ' watcher then uploads them like any other request file.
            SendLogs()

            ResetRetryCounter()
        Catch ex As SoapException
            ProcessActivity("SOAP error occured - restarting timer anyway. SOAP error:" & ex.Message, False)
            Retry()

        Catch ex As Exception
            ProcessActivity("Error Occured! " & ex.Message, True)
            Retry()

        End Try

    End Sub

    ''' <summary>
    ''' Each list file in LocalDownloadQ is stored through AccessDB.StoreDownloads and then moved to
    ''' Processed, or deleted if it has no tables. After that, every pending row from
    ''' AccessDB.ProcessDownloads is downloaded, copied to DataSpaceInbound and, if the user is
    ''' allowed, unpacked. It returns True unless an exception escapes to tmrMain_Elapsed.
    ''' </summary>
    Private Function DownloadQ() As Boolean

        CurrentStatus = "Processing Q..."
        ProcessActivity("Processing Q...")

        Dim downloadPath As String
        Dim downloadQDirInfo As New IO.DirectoryInfo(ConfigurationManager.AppSettings("StorageFolder.LocalDownloadQ"))
        ' The snapshot is taken once, before login. Only files directly in the queue folder are
        ' listed, never the Processed, Error or Purpose subfolders.
        Dim listFiles() As System.IO.FileInfo = downloadQDirInfo.GetFiles()
        Dim dfile As FileInfo

        Dim LADSFileInfo As LADS_Fileinfo
        Dim Filecontent As FileStream
        Dim objdownload As System.Data.DataSet = New System.Data.DataSet()
        Dim sizeFile As Long
        Dim filecount As Integer
        Dim totaldownloaded As Integer

        'Login to ICFG via WW webservice
        Dim token = login()

        Dim request = Me.service.GetRequestObject(token)
        Dim response As WW_Webservice.Response

        filecount = 0

        'Create a common request object for the downloads.
        Dim downloadRequest = Me.service.GetRequestObject(token)
        ' A single request object serves every download. Only FileName is changed per row.
        downloadRequest.RequestType = WW_Webservice.Type.DownloadFile
        Dim countdownloaded As Integer = 0

        For Each dfile In listFiles

            'Read the XML of the download q
            objdownload.ReadXml(dfile.FullName)

            filecount = 0
            ' A list that yields no tables is deleted rather than moved, so it is never stored.
            If objdownload.Tables.Count = 0 Then
                ProcessActivity("Deleting " & dfile.FullName & " as it's empty")

                System.IO.File.Delete(dfile.FullName)
            Else
                AccessDB.StoreDownloads(objdownload)
                ' The list keeps its name inside Processed. If a file with that name is already
                ' there, File.Move throws and the exception ends the whole run in tmrMain_Elapsed.
                System.IO.File.Move(dfile.FullName, System.IO.Path.Combine(System.IO.Path.Combine(ConfigurationManager.AppSettings("StorageFolder.LocalDownloadQ"), "Processed"), dfile.Name))

            End If

            ' Rows come from AccessDB.ProcessDownloads, not from the list just read. This loop
            ' handles whatever that query returns each time a list file is processed.
            For Each row As DataRow In AccessDB.ProcessDownloads().Tables(0).Rows
                '    For each row process the download using ws
                '    get fileinfo first to get the original file name
                downloadPath = System.IO.Path.Combine(ConfigurationManager.AppSettings("StorageFolder.LocalDownloadQ"), CStr(row("Purpose")))

                If Not System.IO.Directory.Exists(downloadPath) Then
                    System.IO.Directory.CreateDirectory(downloadPath)

                End If

                downloadPath = System.IO.Path.Combine(downloadPath, CStr(row("filename")))
                ProcessActivity("Attempting to download into : " & downloadPath)

                downloadRequest.FileName = CStr(row("filename"))
                response = service.ProcessRequest(token, downloadRequest)

                If response.Result Then
                    ' The bytes are written to the UniqueName that LADS_Fileinfo gives for
                    ' downloadPath, not necessarily to downloadPath itself.
                    LADSFileInfo = New LADS_Fileinfo(downloadPath)
                    '   Create the file
                    Filecontent = File.Open(LADSFileInfo.UniqueName, FileMode.Create, FileAccess.Write)

                    sizeFile = response.ObjFile.Length
                    Filecontent.Write(response.ObjFile, 0, CInt(sizeFile))
                    Filecontent.Flush()
                    Filecontent.Close()
                    ' Counts rows downloaded for this list file, whether or not the copy and
                    ' unpack that follow succeed.
                    filecount += 1
                    Try
                        ' Attempt to copy to the DataSpace inbound folder
                        Dim dzaFullPath As String = IO.Path.Combine(ConfigurationManager.AppSettings("StorageFolder.DataSpaceInbound"), CStr(row("filename")))
                        Dim dzaFinfo As New LADS_Fileinfo(dzaFullPath)
                        If Not System.IO.Directory.Exists(ConfigurationManager.AppSettings("StorageFolder.DataSpaceInbound")) Then
                            System.IO.Directory.CreateDirectory(ConfigurationManager.AppSettings("StorageFolder.DataSpaceInbound"))
                        End If
                        System.IO.File.Copy(LADSFileInfo.UniqueName, dzaFinfo.UniqueName)
                        ProcessActivity("successfully Copied file to DZA inbound directory")
                        ' The row is marked as downloaded only after the copy succeeds. An unpack
                        ' failure below is caught separately, so the row stays marked and the
                        ' error details are added.
                        AccessDB.UpdateDownload(CInt(row("ID")))

                        If Me.service.CheckFunctionality(token.UserID) Then
                            ProcessActivity("User is able to unpack DZA packages.")

                            Try
                                Me.UnzipPackage(dzaFinfo.UniqueName)
                                AccessDB.UpdateUnpacked(CInt(row("ID")))

                            Catch Ex As Exception
                                ProcessActivity("Failed to unpack: " & dzaFinfo.UniqueName)
                                AccessDB.UpdateErrorCount(CInt(row("ID")))
                                AccessDB.StoreErrorDetails(CInt(row("ID")), Ex.Message)
                                ErrorProcessActivity(Ex.Message)
                            End Try
                        End If
                    Catch ex As Exception
                        ProcessActivity("unable to copy file to DataSpaceDirectory" & ex.Message, False)
                        AccessDB.UpdateErrorCount(CInt(row("ID")))
                        AccessDB.StoreErrorDetails(CInt(row("ID")), ex.Message)
                        ErrorProcessActivity(ex.Message)
                    End Try
                Else
                    ' A download the service refuses bumps the row's error count, stores
                    ' LastError, and writes it to the error trace. The loop then continues with
                    ' the next row.
                    ProcessActivity("Unable to download requested file (" & downloadRequest.FileName & ") - Error :" & response.LastError, True)
                    AccessDB.UpdateErrorCount(CInt(row("ID")))
                    AccessDB.StoreErrorDetails(CInt(row("ID")), response.LastError)
                    ErrorProcessActivity(response.LastError)
                End If
            Next
            Try
                ' The total grows only when every row of the list's first table was downloaded: 3
                ' rows and 3 downloads adds 3, but 3 rows and 2 downloads adds 0. If there is no
                ' table, Tables(0) throws and the empty Catch skips the count.
                If filecount = objdownload.Tables(0).Rows.Count Then
                    totaldownloaded += filecount
                End If
            Catch

            End Try
            ' Clear empties every table of the shared DataSet before the next list file is read
            ' into it.
            objdownload.Clear()
        Next
        ProcessActivity("q processing finished.  downloaded " & totaldownloaded & " files.", False)
        CurrentStatus = "Idle"
        Return True

    End Function

    ''' <summary>
    ''' Asks the service for a download list of the given type and writes the returned bytes into
    ''' LocalDownloadQ under the file name the service returns. FileMode.Create overwrites a file
    ''' with that name. Result is not checked, and any exception propagates to tmrMain_Elapsed.
    ''' </summary>
    Private Function GetList(ByVal _Type As WW_Webservice.DownloadType) As Boolean
        'Applications to be downloaded.

        CurrentStatus = "Generating download list"
        ProcessActivity("Generating download list")

        'Login to ICFG via WW webservice
        Dim token = login()

        Dim request = Me.service.GetRequestObject(token)
        Dim response As WW_Webservice.Response

        Dim DownloadPath As String
        DownloadPath = ConfigurationManager.AppSettings("StorageFolder.LocalDownloadQ")
        Dim Filecontent As FileStream
        Dim sizeFile As Long
        request.RequestType = WW_Webservice.Type.CreateDownloadList
        request.CreateDownloadList.Type = _Type
        response = service.ProcessRequest(token, request)
        DownloadPath = System.IO.Path.Combine(DownloadPath, response.DownLoadfileName)
        ' Create the file containing the list.
        Filecontent = File.Open(DownloadPath, FileMode.Create, FileAccess.Write)
        '' Write the response document to disk.
        sizeFile = response.ObjFile.Length
        Filecontent.Write(response.ObjFile, 0, CInt(sizeFile))
        Filecontent.Flush()
        Filecontent.Close()

        ProcessActivity("Downloaded list: " & DownloadPath)
        CurrentStatus = "Idle"
        Return True
    End Function

    ''' <summary>
    ''' In VB, a missing setting (Nothing) compares equal to "". Both a missing and an empty setting
    ''' therefore return defaultValue.
    ''' </summary>
    Public Shared Function GetConfigurationSetting(ByVal setting As String, ByVal defaultValue As String) As String

        Try
            If ConfigurationManager.AppSettings(setting) <> "" Then
                Return ConfigurationManager.AppSettings(setting)
            Else
                Return defaultValue
            End If
        Catch
            Return defaultValue
        End Try

    End Function

    ''' <summary>
    ''' Backoff by counter value. From 0 to 4 the interval is left as is. At 5 it becomes 1 hour and
    ''' stays there for 6 to 9. At 10 it becomes 5 hours for every later failure. Every branch
    ''' increments the counter and restarts the timer.
    ''' </summary>
    Private Sub Retry()
        ' The failure may come from a token the service no longer accepts, so log in again next time.
        m_token = Nothing

        Select Case Me.m_retrycounter
            ' Reached on the eleventh consecutive failure, since the counter is checked before it
            ' is incremented.
            Case 10
                m_retrycounter += 1
                Me.tmrmain.Interval = TimeSpan.FromHours(5).TotalMilliseconds
                ProcessActivity("Retry counter incremented to " & Me.m_retrycounter & " and retry interval increased to 5 hours")
                CurrentStatus = "Idle"
                Me.tmrmain.Start()
            Case 5
                m_retrycounter += 1
                Me.tmrmain.Interval = TimeSpan.FromHours(1).TotalMilliseconds
                ProcessActivity("Retry counter incremented to " & Me.m_retrycounter & " and retry interval increased to 1 hour")
                CurrentStatus = "Idle"
                Me.tmrmain.Start()

            Case Else
                m_retrycounter += 1
                ProcessActivity("Retry counter incremented to " & Me.m_retrycounter)
                CurrentStatus = "Idle"
                Me.tmrmain.Start()

        End Select

    End Sub

    ''' <summary>
    ''' Runs at startup and after each successful run. The configured interval is restored only when
    ''' Retry may have changed it, which is when the counter is above 0. The timer is then started
    ''' in every case.
    ''' </summary>
    Private Sub ResetRetryCounter()
        If m_retrycounter > 0 Then
            m_retrycounter = 0
            Me.tmrmain.Interval = TimeSpan.FromMinutes(Convert.ToDouble(ConfigurationManager.AppSettings("LADSDownloadInterval").ToString())).TotalMilliseconds
            ProcessActivity("Resetting Retry counter")
            CurrentStatus = "Idle"
        End If
        ProcessActivity("Starting timer @ " & FormatDateTime(Now, DateFormat.GeneralDate))

        CurrentStatus = "Idle"
        Me.tmrmain.Start()


    End Sub

    ''' <summary>
    ''' All entries of the password-protected package are extracted into UnpackedTempLocation.
    ''' dza.xml is then read for the PhysicalDocuments list and the submission folder name. Each
    ''' document is copied into RootLocation\&lt;submission&gt;, optionally renamed, dza.xml is
    ''' copied too, the temp files are deleted, and the package is deleted if RemoveDZA is set.
    ''' Failures are logged and rethrown to the caller.
    ''' </summary>
    Private Sub UnzipPackage(ByVal DZAPath As String)
        Dim entryFile As FileStream = Nothing
        UnzipEvent = True   'This is set true to make sure that the unpack log file gets sent
        CurrentStatus = "Unziping Package"
        Dim documents As Xml.XmlNodeList
        Dim unpackPath = ConfigurationManager.AppSettings("StorageFolder.UnpackedTempLocation").ToString
        Dim zipStream As New ZipInputStream(New FileStream(DZAPath, FileMode.Open, FileAccess.Read))
        ' The password must be set before the first GetNextEntry so that encrypted entries can be
        ' read.
        zipStream.Password = "<zip-password>"
        Try
            Dim entry As ZipEntry = zipStream.GetNextEntry()


            'ensure directory exists
            Directory.CreateDirectory(unpackPath)

            'If the package is unziped then rename the files with the information inside the xml file
            Do While Not entry Is Nothing
                ProcessActivity("extracting files to: " & unpackPath & "\" & entry.Name)


                Dim entryPath As String
                ' GetEntryTargetPath throws InvalidDataException for names such as "..\x" that
                ' resolve outside unpackPath. The Finally closes the streams and the exception
                ' reaches the caller.
                entryPath = GetEntryTargetPath(unpackPath, entry.Name)

                If entry.IsDirectory Then
                    Directory.CreateDirectory(entryPath)
                Else
                    ' Entry names that contain folders, such as "docs/a.pdf", need their parent
                    ' folder created before the file can be opened.
                    If Not Directory.Exists(Path.GetDirectoryName(entryPath)) Then
                        Directory.CreateDirectory(Path.GetDirectoryName(entryPath))
                    End If

                    entryFile = New FileStream(entryPath, FileMode.Create, FileAccess.Write)

                    Dim Sizebytes As Integer
                    Dim databuffer(4096) As Byte
                    ' Read returns 0 at the end of the current entry, which ends the copy for that
                    ' entry.
                    Sizebytes = zipStream.Read(databuffer, 0, 4096)
                    Do While Sizebytes > 0
                        entryFile.Write(databuffer, 0, Sizebytes)
                        Sizebytes = zipStream.Read(databuffer, 0, 4096)
                    Loop
                    entryFile.Close()
                End If

                entry = zipStream.GetNextEntry()
            Loop

        Finally
            'close the files
            If Not zipStream Is Nothing Then
                zipStream.Close()
            End If
            ' Covers an exception thrown while an entry file was still open. Closing a FileStream
            ' that is already closed does nothing.
            If Not entryFile Is Nothing Then
                entryFile.Close()
            End If
        End Try


        Dim doc As XmlDocument = New XmlDocument
        ' With no resolver, loading dza.xml does not fetch external DTDs or entities.
        doc.XmlResolver = Nothing
        ' Convert.ToBoolean accepts "True" or "False". A missing setting makes ToString throw,
        ' which leaves the extracted files in the temp folder.
        Dim renameFiles As Boolean = Convert.ToBoolean(ConfigurationManager.AppSettings("StorageFolder.RenameFiles").ToString)
        Dim removeDZA As Boolean = Convert.ToBoolean(ConfigurationManager.AppSettings("StorageFolder.RemoveDZA").ToString)


        Dim storageLocation As String = ConfigurationManager.AppSettings("StorageFolder.RootLocation").ToString
        Dim appNo As String

        ProcessActivity("loading xml file : " & unpackPath & "\dza.xml")
        UnpackProcessActivity("loading xml file : " & unpackPath & "\dza.xml")
        ' dza.xml must sit at the root of the extracted package. If it is missing, Load throws
        ' outside the Try below.
        doc.Load(unpackPath & "\dza.xml")
        documents = doc.GetElementsByTagName("PhysicalDocuments")


        ' SubLocation names the element whose first occurrence supplies the folder name, falling
        ' back to SUBMISSIONID. If the element is absent, (0) returns Nothing and InnerText
        ' throws.
        If ConfigurationManager.AppSettings("StorageFolder.SubLocation").Length > 0 Then
            appNo = doc.GetElementsByTagName(ConfigurationManager.AppSettings("StorageFolder.SubLocation").ToString)(0).InnerText
        Else
            appNo = doc.GetElementsByTagName("SUBMISSIONID")(0).InnerText

        End If
        ' The submission's folder must lie inside the storage root.
        GetEntryTargetPath(storageLocation, appNo)
        ProcessActivity("Storage location: " & IO.Path.Combine(storageLocation, appNo))
        UnpackProcessActivity("Storage location: " & IO.Path.Combine(storageLocation, appNo))
        ProcessActivity("Number of documents attached to this application: (" & documents.Count & ")")
        UnpackProcessActivity("Number of documents attached to this application: (" & documents.Count & ")")
        ProcessActivity("Check to see if we are renaming the files: " & renameFiles.ToString)
        UnpackProcessActivity("Check to see if we are renaming the files: " & renameFiles.ToString)

        Try

            ' The renamed form is DocNo_SheetNo_RevNo_FileName, so DocNo 12, SheetNo 1, RevNo 3
            ' and plan.pdf give 12_1_3_plan.pdf.
            If renameFiles Then
                If Not IO.Directory.Exists(IO.Path.Combine(storageLocation, appNo)) Then
                    ProcessActivity("Creating directory : " & IO.Path.Combine(storageLocation, appNo))
                    UnpackProcessActivity("Creating directory : " & IO.Path.Combine(storageLocation, appNo))
                    System.IO.Directory.CreateDirectory(IO.Path.Combine(storageLocation, appNo))
                End If
                For Each node As XmlNode In documents
                    Me.ProcessActivity("Copying file: " & IO.Path.Combine(storageLocation, appNo) & "\" & node("DocNo").InnerText & "_" & node("SheetNo").InnerText & "_" & node("RevNo").InnerText & "_" & node("FileName").InnerText)
                    Me.UnpackProcessActivity("Copying file: " & IO.Path.Combine(storageLocation, appNo) & "\" & node("DocNo").InnerText & "_" & node("SheetNo").InnerText & "_" & node("RevNo").InnerText & "_" & node("FileName").InnerText)
                    Try
                        ' Both source and target go through GetEntryTargetPath, so names from
                        ' dza.xml cannot leave either folder. With overwrite False, an existing
                        ' target throws and the exception is rethrown twice, up to the caller.
                        ' Files copied before that point stay in place.
                        System.IO.File.Copy(GetEntryTargetPath(unpackPath, node("FileName").InnerText), GetEntryTargetPath(IO.Path.Combine(storageLocation, appNo), node("DocNo").InnerText & "_" & node("SheetNo").InnerText & "_" & node("RevNo").InnerText & "_" & node("FileName").InnerText), False)
                    Catch ex As Exception
                        ProcessActivity("An error occured: " & ex.Message)
                        ProcessActivity("Stack trace for error: " & ex.StackTrace)
                        UnpackProcessActivity("An error occured: " & ex.Message)
                        UnpackProcessActivity("Stack trace for error: " & ex.StackTrace)
                        Throw
                    End Try
                Next

            Else
                If Not IO.Directory.Exists(IO.Path.Combine(storageLocation, appNo)) Then
                    ProcessActivity("Creating directory : " & IO.Path.Combine(storageLocation, appNo))
                    UnpackProcessActivity("Creating directory : " & IO.Path.Combine(storageLocation, appNo))
                    System.IO.Directory.CreateDirectory(IO.Path.Combine(storageLocation, appNo))
                End If
                For Each node As XmlNode In documents
                    ProcessActivity("Copying file: " & IO.Path.Combine(storageLocation, appNo) & "\" & node("FileName").InnerText)
                    UnpackProcessActivity("Copying file: " & IO.Path.Combine(storageLocation, appNo) & "\" & node("FileName").InnerText)
                    Try
                        System.IO.File.Copy(GetEntryTargetPath(unpackPath, node("FileName").InnerText), GetEntryTargetPath(IO.Path.Combine(storageLocation, appNo), node("FileName").InnerText), False)
                    Catch ex As Exception
                        ProcessActivity("An error occured: " & ex.Message)
                        ProcessActivity("Stack trace for error: " & ex.StackTrace)
                        UnpackProcessActivity("An error occured: " & ex.Message)
                        UnpackProcessActivity("Stack trace for error: " & ex.StackTrace)
                        Throw
                    End Try
                Next

            End If
            ' A failed dza.xml copy is only logged, not rethrown, so cleanup still runs.
            Try
                System.IO.File.Copy(unpackPath & "\dza.xml", IO.Path.Combine(storageLocation, appNo) & "\dza.xml")
            Catch ex As Exception
                ProcessActivity("An error occured: " & ex.Message)
                ProcessActivity("Stack trace for error: " & ex.StackTrace)
                UnpackProcessActivity("An error occured: " & ex.Message)
                UnpackProcessActivity("Stack trace for error: " & ex.StackTrace)
            End Try

            ' Cleanup runs only after every copy succeeded. Only the listed documents are deleted,
            ' and other extracted entries stay in the temp folder.
            For Each node As XmlNode In documents
                ProcessActivity("deleting file: " & unpackPath & "\" & node("FileName").InnerText)
                UnpackProcessActivity("deleting file: " & unpackPath & "\" & node("FileName").InnerText)
                IO.File.Delete(GetEntryTargetPath(unpackPath, node("FileName").InnerText))
            Next

            IO.File.Delete(Path.Combine(unpackPath, "dza.xml"))

            ' Errors while deleting the package are swallowed, so the unpack still counts as a
            ' success for the caller.
            If removeDZA = True Then
                Try
                    File.Delete(DZAPath)
                Catch ex As Exception
                End Try
            End If
        Catch ex As Exception
            ProcessActivity("An error occured: " & ex.Message)
            ProcessActivity("Stack trace for error: " & ex.StackTrace)
            UnpackProcessActivity("An error occured: " & ex.Message)
            UnpackProcessActivity("Stack trace for error: " & ex.StackTrace)
            Throw
        End Try

    End Sub

    Private Function GetEntryTargetPath(ByVal baseFolder As String, ByVal entryName As String) As String
        Dim root As String = Path.GetFullPath(baseFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim target As String = Path.GetFullPath(Path.Combine(root, entryName))
        ' The comparison ignores case, matching how Windows treats paths.
        If Not target.StartsWith(root, StringComparison.OrdinalIgnoreCase) Then
            Throw New InvalidDataException(entryName & " resolves outside " & baseFolder)
        End If
        Return target
    End Function

    ''' <summary>
    ''' Copies the unpack trace and the error trace into the OtherRequests folder with a timestamp
    ''' suffix, each only when its flag is set. Each copy has its own empty Catch, so a failure on
    ''' one does not stop the other.
    ''' </summary>
    Public Sub SendLogs()

        Try
            If UnzipEvent = True Then
                Dim logFile As String = Tracer.GetTraceDir("Unknown") & "\WW.Unpack.txt"
                ' Day, month, year, hour, minute and second are joined without padding or
                ' separators. If the resulting name already exists, File.Copy throws and the empty
                ' Catch drops that copy.
                File.Copy(logFile, ConfigurationManager.AppSettings("StorageFolder.OtherRequests").ToString() & "\WW.Unpack_" & Date.Now.Day & Date.Now.Month & Date.Now.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".txt")

            End If
        Catch Ex As Exception
            ' nothing to file by default - better to exclude logging file than to fall over no biggy
        End Try


        Try
            If AccessDB.ErrorEvent = True Then
                Dim logFile As String = Tracer.GetTraceDir("Unknown") & "\WW.ErrorLog.txt"
                File.Copy(logFile, ConfigurationManager.AppSettings("StorageFolder.OtherRequests").ToString() & "\WW.ErrorLog_" & Date.Now.Day & Date.Now.Month & Date.Now.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".txt")

            End If
        Catch Ex As Exception
            ' nothing to file by default - better to exclude logging file than to fall over no biggy
        End Try
        ' Both flags are cleared even when a copy failed, so that log is not offered again until a
        ' new unpack or error sets the flag.
        UnzipEvent = False
        AccessDB.ErrorEvent = False
    End Sub

End Class
