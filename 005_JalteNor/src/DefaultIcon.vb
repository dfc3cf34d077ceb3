Imports Microsoft.Win32
Imports System.Drawing

Public Class DefaultIcon
    Private Declare Auto Function ExtractIcon Lib "shell32" (ByVal hInst As IntPtr, ByVal lpszExeFileName As String, ByVal nIconIndex As Integer) As IntPtr
    Private Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean
    Private _DefaultIcon As String

    ''' <summary>
    ''' Path of the fallback icon file. Nothing means no icon is returned.
    ''' </summary>
    Public Property DefaultIconPath() As String
        Get
            Return _DefaultIcon
        End Get
        Set(ByVal Value As String)
            _DefaultIcon = Value
        End Set

    End Property

    ''' <summary>
    ''' Expects the extension without its dot, so "pdf" opens HKEY_CLASSES_ROOT\.pdf. Returns the
    ''' registered icon, else the fallback file, else Nothing.
    ''' </summary>
    Public Function GetIcon(ByVal type As String) As Icon
        ' Any failure, including a missing extension key, ends in the Catch and gets the same
        ' fallback as a type with no DefaultIcon key.
        Try
            'First level: HKEY_CLASSES_ROOT\.xxx
            Dim RegKey As RegistryKey
            'Start With Extension key (eg. .doc)
            RegKey = Registry.ClassesRoot.OpenSubKey("." & type, False)
            'Next we should try a subkey of Progid under .doc that will actually
            'have the icon in it...
            Using ExtKey As RegistryKey = RegKey, ProgKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(RegKey.GetValue(""), False)
                RegKey = ProgKey.OpenSubKey("DefaultIcon")
            End Using


            If RegKey IsNot Nothing Then
                Using RegKey
                ' We Found An Icon Load It.
                Dim IconLocation As String = RegKey.GetValue("").ToString
                Dim IconResource As String = IconLocation
                Dim IconNumber As Integer = 0
                ' The value reads "file,index", so "C:\x.dll,3" gives file "C:\x.dll" and index 3.
                ' Without a comma, index 0 takes the first icon.
                If IconLocation.Contains(",") Then
                    IconResource = Mid(RegKey.GetValue("").ToString, 1, InStr(RegKey.GetValue("").ToString, ",") - 1)
                    IconNumber = Mid(RegKey.GetValue("").ToString, InStr(RegKey.GetValue("").ToString, ",") + 1)
                End If
                Dim i As IntPtr = ExtractIcon(Diagnostics.Process.GetCurrentProcess.Handle, IconResource, IconNumber)
                Dim ic As Icon = DirectCast(System.Drawing.Icon.FromHandle(i).Clone(), Icon)
                DestroyIcon(i)
                Return ic
                End Using
            Else ' No Icon found....
                ' Check for Default Icon Specified (user specified IF set)
                If _DefaultIcon IsNot Nothing Then
                    ' Load Default Icon Specified By User.
                    Return New Icon(_DefaultIcon)
                Else
                    ' Return No Icon.
                    Return Nothing
                End If
            End If
        Catch ex As Exception
            ' Check for Default Icon Specified (user specified IF set)
            If _DefaultIcon IsNot Nothing Then
                ' Load Default Icon Specified By User.
                Return New Icon(_DefaultIcon)
            Else
                ' Return No Icon.
                Return Nothing
            End If
        End Try
    End Function

End Class
