''' <summary>
''' Switches a window's title bar between dark and light mode through the DWM window attribute,
''' after checking the Windows build to choose which attribute number applies.
''' </summary>
Module modDark

    Const DWMWA_USE_IMMERSIVE_DARK_MODE_BEFORE_20H1 As Integer = 19
    Const DWMWA_USE_IMMERSIVE_DARK_MODE As Integer = 20
    <Runtime.InteropServices.DllImport("DwmApi")>
    Private Function DwmSetWindowAttribute(ByVal hwnd As IntPtr, ByVal attr As Integer, ByVal attrValue() As Integer, ByVal attrSize As Integer) As Integer
    End Function

    Public Function UseImmersiveDarkMode(handle As IntPtr, enabled As Boolean) As Boolean
        ' Below build 17763 nothing is sent and False is returned. From build 18985 the attribute
        ' changes from 19 to 20.
        If IsWindows10OrGreater(17763) Then
            Dim attribute = DWMWA_USE_IMMERSIVE_DARK_MODE_BEFORE_20H1
            If IsWindows10OrGreater(18985) Then
                attribute = DWMWA_USE_IMMERSIVE_DARK_MODE
            End If

            If enabled Then
                ' The attribute value is a one-element Integer array, so 4 is its size in bytes.
                Return DwmSetWindowAttribute(handle, attribute, {1}, 4) <> 0
            Else
                Return DwmSetWindowAttribute(handle, attribute, {0}, 4) <> 0
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' With the default build of -1, any build passes and only the major version is checked.
    ''' </summary>
    Private Function IsWindows10OrGreater(Optional build As Integer = -1) As Boolean
        Return Environment.OSVersion.Version.Major >= 10 AndAlso Environment.OSVersion.Version.Build >= build
    End Function

End Module
