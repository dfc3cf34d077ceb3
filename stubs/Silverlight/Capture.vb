' Stand-in for Silverlight's webcam capture (System.Windows.Media): no capture device is found on this machine,
' so the device list is empty, access is refused and a source cannot start.

Imports System.Collections.ObjectModel
Imports System.Windows.Media.Imaging

Namespace System.Windows.Media

    Public Enum CaptureState
        Stopped
        Started
        Failed
    End Enum

    Public Class VideoCaptureDevice
        Private _friendlyName As String
        Private _isDefaultDevice As Boolean

        Public Sub New(ByVal friendlyName As String, ByVal isDefaultDevice As Boolean)
            _friendlyName = friendlyName
            _isDefaultDevice = isDefaultDevice
        End Sub

        Public ReadOnly Property FriendlyName() As String
            Get
                Return _friendlyName
            End Get
        End Property

        Public ReadOnly Property IsDefaultDevice() As Boolean
            Get
                Return _isDefaultDevice
            End Get
        End Property
    End Class

    Public NotInheritable Class CaptureDeviceConfiguration
        Private Sub New()
        End Sub

        Public Shared Function GetAvailableVideoCaptureDevices() As ReadOnlyCollection(Of VideoCaptureDevice)
            Return New ReadOnlyCollection(Of VideoCaptureDevice)(New List(Of VideoCaptureDevice))
        End Function

        Public Shared Function RequestDeviceAccess() As Boolean
            Return GetAvailableVideoCaptureDevices().Count > 0
        End Function
    End Class

    Public Class CaptureImageCompletedEventArgs
        Inherits EventArgs

        Private _result As WriteableBitmap

        Public Sub New(ByVal result As WriteableBitmap)
            _result = result
        End Sub

        Public ReadOnly Property Result() As WriteableBitmap
            Get
                Return _result
            End Get
        End Property
    End Class

    Public Class CaptureSource
        Private _state As CaptureState = CaptureState.Stopped

        Public Property VideoCaptureDevice() As VideoCaptureDevice

        Public Event CaptureFailed As EventHandler(Of ExceptionRoutedEventArgs)
        Public Event CaptureImageCompleted As EventHandler(Of CaptureImageCompletedEventArgs)

        Public ReadOnly Property State() As CaptureState
            Get
                Return _state
            End Get
        End Property

        Public Sub Start()
            If VideoCaptureDevice Is Nothing OrElse Not CaptureDeviceConfiguration.GetAvailableVideoCaptureDevices().Contains(VideoCaptureDevice) Then
                Throw New InvalidOperationException("No video capture device is available.")
            End If
            _state = CaptureState.Started
        End Sub

        Public Sub [Stop]()
            _state = CaptureState.Stopped
        End Sub

        ''' <summary>
        ''' A started source returns without raising CaptureImageCompleted, where Silverlight raises
        ''' it with the captured frame.
        ''' </summary>
        Public Sub CaptureImageAsync()
            If _state <> CaptureState.Started Then
                Throw New InvalidOperationException("The capture source is not started.")
            End If
        End Sub
    End Class

    ' Shows what its capture source delivers: with no frames, black.
    Public Class VideoBrush
        Private _source As CaptureSource

        Public Sub SetSource(ByVal source As CaptureSource)
            _source = source
        End Sub

        ''' <summary>
        ''' Silverlight's VideoBrush is itself a Brush that paints the capture frames, but here this
        ''' conversion always gives a new black SolidColorBrush, whatever source was set.
        ''' </summary>
        Public Shared Widening Operator CType(ByVal brush As VideoBrush) As Brush
            Return New SolidColorBrush(Colors.Black)
        End Operator
    End Class

End Namespace
