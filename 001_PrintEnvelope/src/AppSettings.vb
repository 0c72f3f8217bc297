' Keeps the program's window placement, drawing options, envelope size, line-up mode and sender
' and recipient text in one lazily created shared instance, stored under a per-user registry key.
' The constructor builds the key path from the application's company and product names and calls
' Load at once, so the fields are filled before GetInstance hands out the instance. Load reads
' each value with a fallback, or calls ResetToDefaults when the key is absent. Save opens or
' creates the same key and writes each setting field back under the name Load reads.
Imports Microsoft.Win32
Imports System.Drawing.Printing
Imports System.Text

Friend Class AppSettings
    Protected _registryPath As String
    Protected _usedDefaults As Boolean

    Private Shared _instance As AppSettings = Nothing
    ''' <summary>
    ''' Creates the instance on the first call and returns that same object on every later call.
    ''' </summary>
    Friend Shared Function GetInstance() As AppSettings
        If IsNothing(_instance) Then
            _instance = New AppSettings
        End If
        GetInstance = _instance
    End Function

    ''' <summary>
    ''' The path has the form SOFTWARE\company\product\1.0\PrintEnvelope\ and is used under
    ''' HKEY_CURRENT_USER by both Load and Save.
    ''' </summary>
    Friend Sub New()
        Dim keyPath As New StringBuilder
        keyPath.Append("SOFTWARE\").Append(Application.CompanyName)
        keyPath.Append("\").Append(Application.ProductName).Append("\1.0\").Append("PrintEnvelope").Append("\")
        _registryPath = keyPath.ToString
        Load()
    End Sub

    ''' <summary>
    ''' Setting this after construction does not reload anything; only later Load or Save calls use
    ''' the new path.
    ''' </summary>
    Friend Property AppRegistryKey() As String
        Get
            Return _registryPath
        End Get
        Set(ByVal Value As String)
            _registryPath = Value
        End Set
    End Property

    ' Saves the current form properties/settings to the registry
    ' Windows operating system is required to save this info
    Friend Sub Save()
        Dim regKey As RegistryKey
        ' Opened writable; when the key is missing, CreateSubKey builds it along with any missing
        ' parent keys.
        regKey = Registry.CurrentUser.OpenSubKey(_registryPath, True)

        If regKey Is Nothing Then
            regKey = Registry.CurrentUser.CreateSubKey(_registryPath)
        End If

        Try
            regKey.SetValue("WindowWidth", WindowWidth)
            regKey.SetValue("WindowHeight", WindowHeight)
            regKey.SetValue("WindowLeft", WindowLeft)
            regKey.SetValue("WindowTop", WindowTop)
            regKey.SetValue("WindowMaximized", WindowMaximized)
            regKey.SetValue("DrawFrames", DrawFrames)
            regKey.SetValue("DrawBigDigits", DrawBigDigits)
            ' The enum is stored as its integer value, which Load casts back to EnvelopeSize.
            regKey.SetValue("EnvelopeSize", CInt(SelectedEnvelopeSize))
            regKey.SetValue("ToName", ToName)
            regKey.SetValue("ToAddr", ToAddr)
            regKey.SetValue("ToIndex", ToIndex)
            regKey.SetValue("FromName", FromName)
            regKey.SetValue("FromAddr", FromAddr)
            regKey.SetValue("FromIndex", FromIndex)
            regKey.SetValue("LineUpMode", CInt(LineUp))
        Finally
            ' Runs even when a SetValue call throws, so the key handle is released either way.
            regKey.Close()
        End Try
    End Sub

    Friend Sub Load()
        Dim regKey As RegistryKey
        regKey = Registry.CurrentUser.OpenSubKey(_registryPath, False)

        ' A missing key means nothing was ever saved, so every field takes its default and
        ' _usedDefaults is set.
        If regKey Is Nothing Then
            ResetToDefaults()
            Exit Sub
        End If

        Try
            ' Each fallback matches ResetToDefaults, so a key that lacks some values still yields
            ' a complete set of settings.
            WindowWidth = CInt(regKey.GetValue("WindowWidth", 800))
            WindowHeight = CInt(regKey.GetValue("WindowHeight", 600))
            WindowLeft = CInt(regKey.GetValue("WindowLeft", 0))
            WindowTop = CInt(regKey.GetValue("WindowTop", 0))
            WindowMaximized = CBool(regKey.GetValue("WindowMaximized", False))
            DrawFrames = CBool(regKey.GetValue("DrawFrames", True))
            DrawBigDigits = CBool(regKey.GetValue("DrawBigDigits", True))
            SelectedEnvelopeSize = CType(CInt(regKey.GetValue("EnvelopeSize", EnvelopeSize.EnvelopeE65)), EnvelopeSize)
            ToName = CStr(regKey.GetValue("ToName", ""))
            ToAddr = CStr(regKey.GetValue("ToAddr", ""))
            ToIndex = CStr(regKey.GetValue("ToIndex", ""))
            FromName = CStr(regKey.GetValue("FromName", ""))
            FromAddr = CStr(regKey.GetValue("FromAddr", ""))
            FromIndex = CStr(regKey.GetValue("FromIndex", ""))
            LineUp = CType(CInt(regKey.GetValue("LineUpMode", LineUpMode.ModeUpLeft)), LineUpMode)
        Finally
            regKey.Close()
        End Try
    End Sub

    Protected Sub ResetToDefaults()
        ' This is the only place the flag is set, so it is true only when the key was absent at
        ' load time.
        _usedDefaults = True

        WindowWidth = 800
        WindowHeight = 600
        WindowLeft = 0
        WindowTop = 0
        WindowMaximized = False
        DrawFrames = True
        DrawBigDigits = True
        SelectedEnvelopeSize = EnvelopeSize.EnvelopeE65
        ToName = ""
        ToAddr = ""
        ToIndex = ""
        FromName = ""
        FromAddr = ""
        FromIndex = ""
        LineUp = LineUpMode.ModeUpLeft
    End Sub

    Friend WindowWidth As Integer
    Friend WindowHeight As Integer
    Friend WindowLeft As Integer
    Friend WindowTop As Integer
    Friend WindowMaximized As Boolean

    Friend DrawFrames As Boolean
    Friend DrawBigDigits As Boolean
    Friend SelectedEnvelopeSize As EnvelopeSize
    Friend ToName As String
    Friend ToAddr As String
    Friend ToIndex As String
    Friend FromName As String
    Friend FromAddr As String
    Friend FromIndex As String
    Friend LineUp As LineUpMode

    ''' <summary>
    ''' Saved under "LineUpMode" as the integers 0 to 2.
    ''' </summary>
    Friend Enum LineUpMode
        ModeUpLeft = 0
        ModeUpCenter = 1
        ModeUpRight = 2
    End Enum
End Class
