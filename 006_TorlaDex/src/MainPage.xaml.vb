Imports System.IO.IsolatedStorage
Imports System.Net
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Imaging
Imports ImageTools
Imports ImageTools.IO.Jpeg
Imports ImageTools.Utils
Imports System.Windows.Browser
Imports System.Windows.Media

<ScriptableType()> _
Partial Public Class MainPage
    Inherits UserControl

    ''' <summary>
    ''' Created once in InitWebcam and shared by the Start, Stop and Capture handlers. Its
    ''' CaptureImageCompleted event is what drives both the preview of a snapshot and the
    ''' script-driven upload.
    ''' </summary>
    Private captureSource As CaptureSource
    Private webcamBrush As VideoBrush
    ''' <summary>
    ''' Replaced by a new ImageBrush on every successful pass through StartButton_Click. The
    ''' snapshot bitmap is set as its source, and InvokeSubmitPost later reads that source back to
    ''' build the JPEG it posts.
    ''' </summary>
    Private capturedImage As ImageBrush
    ''' <summary>
    ''' Target of the manual Upload button, set once in the constructor. Script-driven uploads use
    ''' TrafficStopUrlForUpload instead.
    ''' </summary>
    Private UrlForUpload As String
    ''' <summary>
    ''' These three fields hold the values passed to CaptureAndUpload. The first two are handed back
    ''' to page script through FileUploadComplete once the server replies, including after a manual
    ''' upload.
    ''' </summary>
    Private TrafficStopHiddenImageID
    Private TrafficStopisTimer
    Private TrafficStopUrlForUpload
    ''' <summary>
    ''' Set while the dropdown is filled and again whenever the selection changes. StartButton_Click
    ''' looks up the default device only when this is still Nothing.
    ''' </summary>
    Private SelectedCaptureDevice As VideoCaptureDevice
    ''' <summary>
    ''' When True, a completed capture posts straight to TrafficStopUrlForUpload. It is reset only
    ''' after a response has been parsed, so a failed upload leaves it True and the next capture
    ''' uploads again.
    ''' </summary>
    Private CaptureThenUpload As Boolean = False

    ''' <summary>
    ''' Network callbacks arrive off the UI thread. These delegates let them be queued on the
    ''' Dispatcher, because the Invoke methods read brushes, show message boxes and call page
    ''' script.
    ''' </summary>
    Delegate Sub DelegateSubmitPost(ByVal asyncResult As IAsyncResult)
    Delegate Sub SetGetResponseInvoke(ByVal asyncResult As IAsyncResult)

     Sub New(ByVal _UrlForUpload As String)

        ' Required to initialize variables
        InitializeComponent()

        Me.UrlForUpload = _UrlForUpload

        ' Exposes the ScriptableMember methods to page JavaScript under the name TorlaDex. This
        ' works together with the ScriptableType attribute on the class.
        HtmlPage.RegisterScriptableObject("TorlaDex", Me)
    End Sub


    Private Sub LayoutRoot_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        InitWebcam()
    End Sub

    ''' <summary>
    ''' With no devices listed, all three camera buttons are disabled. Otherwise only Start is
    ''' enabled; Capture and Stop wait until a start succeeds.
    ''' </summary>
    Private Sub InitWebcam( )
        captureSource = New CaptureSource()
        DropDownPopulateVideoCaptureDevices()
        If ddCaptureDevice.Items.Count = 0 Then
            StartButton.IsEnabled = False
            CaptureButton.IsEnabled = False
            StopButton.IsEnabled = False
        Else
            StartButton.IsEnabled = True
        End If
        AddHandler captureSource.CaptureFailed, AddressOf CaptureSource_CaptureFailed
        AddHandler captureSource.CaptureImageCompleted, AddressOf CaptureSource_CaptureImageCompleted
    End Sub

    ''' <summary>
    ''' Does nothing if the source is already running, which also ensures the device below is
    ''' assigned only while the source is stopped. RequestDeviceAccess asks the user for permission.
    ''' If permission is refused or no device is set, the brushes are still replaced but capture
    ''' never starts.
    ''' </summary>
    Private Sub StartButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If captureSource.State <> CaptureState.Started Then
            If SelectedCaptureDevice Is Nothing Then
                SelectedCaptureDevice = FindDefaultCaptureDevice()
            End If



            captureSource.VideoCaptureDevice = SelectedCaptureDevice

            webcamBrush = New VideoBrush()
            webcamBrush.SetSource(captureSource)
            webcamDisplay.Fill = webcamBrush

            capturedImage = New ImageBrush()
            capturedDisplay.Fill = capturedImage

            If CaptureDeviceConfiguration.RequestDeviceAccess() AndAlso Not captureSource.VideoCaptureDevice Is Nothing Then
                Try
                    CaptureButton.IsEnabled = True
                    StopButton.IsEnabled = True
                    captureSource.Start()
                Catch ex As InvalidOperationException
                    ' Only InvalidOperationException from Start is caught here. Capture and Stop
                    ' have already been enabled at this point.
                    MessageBox.Show("There was a problem starting the webcam If using a Mac, verify default device settings." & _
                        "Right click the web camera to access the configuration settings.")
                End Try
            End If
        End If
    End Sub

    Private Sub StopButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If captureSource.VideoCaptureDevice IsNot Nothing Then
            captureSource.Stop()
        End If
    End Sub

    ''' <summary>
    ''' The snapshot arrives later through CaptureImageCompleted. A click while the source is not
    ''' started is ignored.
    ''' </summary>
    Private Sub CaptureButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If captureSource.VideoCaptureDevice IsNot Nothing AndAlso captureSource.State = CaptureState.Started Then
            captureSource.CaptureImageAsync()
        End If

    End Sub

    ''' <summary>
    ''' Shows the snapshot and enables manual upload. In script-driven mode it opens the POST
    ''' itself, and the work continues through SubmitPost, InvokeSubmitPost, GetResponse and
    ''' InvokeGetResponse.
    ''' </summary>
    Private Sub CaptureSource_CaptureImageCompleted(ByVal sender As Object, ByVal e As CaptureImageCompletedEventArgs)
        capturedImage.ImageSource = e.Result

        UploadButton.IsEnabled = True

        If CaptureThenUpload = True Then

            Try
                TrafficStopHiddenImageID = TrafficStopHiddenImageID
                TrafficStopisTimer = TrafficStopisTimer

                Dim request As HttpWebRequest = WebRequest.Create(TrafficStopUrlForUpload)

                request.Method = "POST"
                request.ContentType = "application/x-www-form-urlencoded"
                request.UseDefaultCredentials = True
                ' Turn on buffering when we write the post: PERFORMANCE pain point fix
                request.AllowWriteStreamBuffering = True

                ' The request travels as the async state so that each later callback can finish
                ' it.
                request.BeginGetRequestStream(AddressOf SubmitPost, request)
            Catch ex As Exception
                MessageBox.Show(ex.GetBaseException.ToString, "Web Camera", MessageBoxButton.OK)
            End Try
        End If
    End Sub

    Private Sub CaptureSource_CaptureFailed(ByVal sender As Object, ByVal e As ExceptionRoutedEventArgs)

    End Sub

    Private Sub UploadButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        UploadWebCamPictureByPosting()
    End Sub

    ''' <summary>
    ''' Manual upload path, with the same request setup as the script-driven path except for the
    ''' URL. The body is written later as JPEG bytes of the current snapshot.
    ''' </summary>
    Private Sub UploadWebCamPictureByPosting()
        Try
            ' NOTE: DO NOT ADD A PREFIX TO THIS URL
            Dim request As HttpWebRequest = WebRequest.Create(UrlForUpload)
            request.Method = "POST"
            request.ContentType = "application/x-www-form-urlencoded"
            request.UseDefaultCredentials = True
            ' Turn on buffering when we write the post: PERFORMANCE pain point fix
            request.AllowWriteStreamBuffering = True

            request.BeginGetRequestStream(AddressOf SubmitPost, request)
        Catch ex As Exception
            MessageBox.Show(ex.GetBaseException.ToString, "Web Camera", MessageBoxButton.OK)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread, queued by SubmitPost. It converts the displayed snapshot into a
    ''' WriteableBitmap, then into an ImageTools ExtendedImage, and encodes it as JPEG at quality 90
    ''' straight into the request stream. The Using block closes that stream before BeginGetResponse
    ''' is called, so the body is complete when the response is requested.
    ''' </summary>
    Private Sub InvokeSubmitPost(ByVal asyncResult As IAsyncResult)
        Try
            Dim request As HttpWebRequest = CType(asyncResult.AsyncState, HttpWebRequest)
            Dim postStream As System.IO.Stream = request.EndGetRequestStream(asyncResult)

            Dim bm As New WriteableBitmap(capturedImage.ImageSource)

            Dim exImage As New ExtendedImage()
            exImage = bm.ToImage

            Dim myJpegEncoder As New JpegEncoder()
            Using stream = postStream
                myJpegEncoder.Quality = 90
                myJpegEncoder.Encode(exImage, stream)
            End Using

            request.BeginGetResponse(AddressOf GetResponse, request)
        Catch ex As Exception
            MessageBox.Show(ex.GetBaseException.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Called on a background thread once the request stream is ready. It only forwards the result
    ''' to the UI thread.
    ''' </summary>
    Private Sub SubmitPost(ByVal asyncResult As IAsyncResult)
        Try
            ' Set up delegate for asynchronous invocation of method
            Dim asycMethod As New DelegateSubmitPost(AddressOf InvokeSubmitPost)
            Me.Dispatcher.BeginInvoke(asycMethod, asyncResult)
        Catch ex As Exception
            MessageBox.Show(ex.GetBaseException.ToString, "Web Camera", MessageBoxButton.OK)
        End Try
    End Sub

    Private Sub GetResponse(ByVal asyncResult As IAsyncResult)
        Try
            ' Set up delegate for asynchronous invocation of method
            Dim asycMethod As New SetGetResponseInvoke(AddressOf InvokeGetResponse)
            Me.Dispatcher.BeginInvoke(asycMethod, asyncResult)
        Catch ex As Exception
            MessageBox.Show(ex.GetBaseException.ToString, "Web Camera", MessageBoxButton.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the whole reply as text and parses it as XML. The text of the first element named
    ''' Result is taken as the stored file name and passed, together with the two stored TrafficStop
    ''' values, to the page function FileUploadComplete.
    ''' </summary>
    Private Sub InvokeGetResponse(ByVal asyncResult As IAsyncResult)

        Try
            Dim request As HttpWebRequest = TryCast(asyncResult.AsyncState, HttpWebRequest)
            Dim response As HttpWebResponse = CType(request.EndGetResponse(asyncResult), HttpWebResponse)
            Dim responseStream = response.GetResponseStream()
            Dim readStream = New System.IO.StreamReader(responseStream)

            Dim responseXML As String = readStream.ReadToEnd()

            Using reader = Xml.XmlReader.Create(New System.IO.StringReader(responseXML))
                ' If no Result element exists, the reader ends up at the end of the document, the
                ' next read throws, and the catch below shows the error.
                reader.ReadToFollowing("Result")
                Dim newFileName = reader.ReadElementContentAsString()
                HtmlPage.Window.Invoke("FileUploadComplete", newFileName, TrafficStopHiddenImageID, TrafficStopisTimer)
                CaptureThenUpload = False
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.GetBaseException.ToString, "Web Camera", MessageBoxButton.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the bytes to a fixed file in the application's isolated store, creating the folder
    ''' first. FileMode.Create replaces any earlier picture.
    ''' </summary>
    Private Sub IsolatedStorageFileSaveWebCamPic(ByVal FileContents As [Byte]())
        ' All writes to IsolatedStorage are always redirected to a location known as the Isolated Storage scope. This scope is determined by the application's identity so writes by one application cannot interfere with those of another. Write access to Isolated Storage are always allowed to the application (inheriently so for Silverlight).
        Dim isoStore As IsolatedStorageFile = System.IO.IsolatedStorage.IsolatedStorageFile.GetUserStoreForApplication()

        If Not isoStore.DirectoryExists("ZENMERELImages") Then
            isoStore.CreateDirectory("ZENMERELImages")
        End If

        Dim isoStream As New IsolatedStorageFileStream("ZENMERELImages\ZENMERELWebCam.jpg", System.IO.FileMode.Create, isoStore)

        Try
            isoStream.Write(FileContents, 0, FileContents.Length)
        Finally
            If isoStream IsNot Nothing Then
                isoStream.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the fixed file back into an array sized to the stream length. FileMode.Open throws if
    ''' no picture has been saved yet.
    ''' </summary>
    Private Function IsolatedStorageFileGetWebCamPic() As [Byte]()
        ' All writes to IsolatedStorage are always redirected to a location known as the Isolated Storage scope. This scope is determined by the application's identity so writes by one application cannot interfere with those of another. Write access to Isolated Storage are always allowed to the application (inheriently so for Silverlight).
        Dim isoStore As IsolatedStorageFile = System.IO.IsolatedStorage.IsolatedStorageFile.GetUserStoreForApplication()

        Using isoStream As New IsolatedStorageFileStream("ZENMERELImages\ZENMERELWebCam.jpg", System.IO.FileMode.Open, isoStore)
            Dim result As Byte() = New Byte(isoStream.Length - 1) {}
            isoStream.Read(result, 0, isoStream.Length)
            Return result
        End Using
    End Function

    Private Sub CloseButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        HtmlPage.Window.Invoke("CamCancelClick")
    End Sub

    ''' <summary>
    ''' Entry point for page script. The flag is set before CaptureButton_Click so the completion
    ''' handler sees it. If the start fails because access is refused or there is no device, the
    ''' capture call does nothing and the flag stays True.
    ''' </summary>
    <ScriptableMemberAttribute(ScriptAlias:=("CaptureAndUpload"))> _
    Public Sub CaptureAndUpload(ByVal _URLForUpload As String, ByVal HiddenImageID As Object, ByVal isTimer As Object)

        TrafficStopHiddenImageID = HiddenImageID
        TrafficStopisTimer = isTimer
        TrafficStopUrlForUpload = _URLForUpload

        StartButton_Click(Nothing, Nothing)
        CaptureThenUpload = True
        CaptureButton_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Hides the manual controls for script-driven use. Start, Stop and the device dropdown stay
    ''' visible.
    ''' </summary>
    <ScriptableMemberAttribute(ScriptAlias:=("HideUploadCloseCapture"))> _
    Public Sub HideUploadCloseCapture()
        CloseButton.Visibility = Windows.Visibility.Collapsed
        UploadButton.Visibility = Windows.Visibility.Collapsed
        CaptureButton.Visibility = Windows.Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' Dropdown positions match the indexes of GetAvailableVideoCaptureDevices, and the default
    ''' device's entry gets a " (Default)" suffix. Both Find functions rely on these two points.
    ''' Setting SelectedIndex raises SelectionChanged, whose handler tries to restart the camera.
    ''' </summary>
    Private Sub DropDownPopulateVideoCaptureDevices()

        ddCaptureDevice.Items.Clear()

        For i As Integer = 0 To CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices.Count - 1

            If CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(i).IsDefaultDevice Then
                ddCaptureDevice.Items.Add(CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(i).FriendlyName & " (Default)")
                SelectedCaptureDevice = CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(i)
                ddCaptureDevice.SelectedIndex = i
            Else
                ddCaptureDevice.Items.Add(CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(i).FriendlyName)
            End If

        Next

        ' If no device reports itself as the default, the first device is chosen, unless an
        ' earlier selection is still held.
        If SelectedCaptureDevice Is Nothing Then
            If ddCaptureDevice.Items.Count > 0 Then
                SelectedCaptureDevice = CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(0)
                ddCaptureDevice.SelectedIndex = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Matches the selected text against each device name, with and without the suffix. The first
    ''' match wins, so two devices with the same name resolve to the lower index. Returns Nothing
    ''' when the list is empty or nothing matches.
    ''' </summary>
    Private Function FindSelectedCaptureDevice() As VideoCaptureDevice

        If ddCaptureDevice.Items.Count > 0 Then
            For i As Integer = 0 To ddCaptureDevice.Items.Count - 1
                If ddCaptureDevice.SelectedItem = CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(i).FriendlyName Or ddCaptureDevice.SelectedItem = CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(i).FriendlyName & " (Default)" Then
                    Return CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(i)
                End If
            Next
        Else
            Return Nothing
        End If

        Return Nothing

    End Function

    ''' <summary>
    ''' Compares each item with the suffixed name of the device at the same index. For example, with
    ''' the items "Cam A" and "Cam B (Default)", it returns device 1. With no suffixed item it falls
    ''' back to device 0.
    ''' </summary>
    Private Function FindDefaultCaptureDevice() As VideoCaptureDevice

        Dim tmpCaptureDevice As VideoCaptureDevice = Nothing

        If ddCaptureDevice.Items.Count > 0 Then
            For i As Integer = 0 To ddCaptureDevice.Items.Count - 1
                If ddCaptureDevice.Items(i) = CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(i).FriendlyName & " (Default)" Then
                    tmpCaptureDevice = CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(i)
                End If
            Next
            If tmpCaptureDevice Is Nothing Then
                If ddCaptureDevice.Items.Count > 0 Then
                    tmpCaptureDevice = CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices(0)
                End If
            End If
        Else
            Return Nothing
        End If

        Return tmpCaptureDevice

    End Function

    ''' <summary>
    ''' Stop runs before Start so the new device is assigned while the source is not running.
    ''' Without access, only Capture and Stop are disabled; Start keeps its state.
    ''' </summary>
    Private Sub ddCaptureDevice_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles ddCaptureDevice.SelectionChanged

        SelectedCaptureDevice = FindSelectedCaptureDevice()

        If CaptureDeviceConfiguration.RequestDeviceAccess() Then
            StopButton_Click(Nothing, Nothing)
            StartButton_Click(Nothing, Nothing)
        Else
            CaptureButton.IsEnabled = False
            StopButton.IsEnabled = False
        End If


    End Sub

End Class
