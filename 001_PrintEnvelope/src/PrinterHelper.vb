' Reads printer device measurements through GDI's GetDeviceCaps and turns them into inches, and
' looks up paper sizes in a printer's collection. Both ratio functions take the Graphics object's
' device context with GetHdc and release it before computing, since the Graphics object cannot
' draw while the handle is held. The two lookups return the first matching PaperSize, or Nothing
' when none matches.
Imports System.Drawing.Printing

Module PrinterHelper
    ''' <summary>
    ''' Members are GDI capability indexes passed as nIndex to GetDeviceCaps.
    ''' </summary>
    Public Enum DeviceCap
        TECHNOLOGY = 2
        HORZSIZE = 4    'Horizontal size in millimeters
        VERTSIZE = 6    'Vertical size in millimeters 
        HORZRES = 8     'Horizontal width in pixels 
        VERTRES = 10    'Vertical height in pixels 
        LOGPIXELSX = 88 'Logical pixels/inch in X 
        LOGPIXELSY = 90 'Logical pixels/inch in Y 
        PHYSICALWIDTH = 110
        PHYSICALHEIGHT = 111
        PHYSICALOFFSETX = 112
        PHYSICALOFFSETY = 113
    End Enum

    Public Declare Function GetDeviceCaps Lib "GDI32.DLL" (ByVal hDC As IntPtr, ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' Divides the unprintable offset in device pixels by dots per inch to get inches. For example,
    ''' an offset of 50 pixels at 600 dpi gives about 0.083 inch. VB's / operator yields a Double,
    ''' so the result is not truncated.
    ''' </summary>
    Public Function GetPhysicalOffsetRatio(ByVal g As Graphics) As PointF
        Dim hdc As IntPtr = g.GetHdc()
        Dim phX As Integer = GetDeviceCaps(hdc, DeviceCap.PHYSICALOFFSETX)
        Dim phY As Integer = GetDeviceCaps(hdc, DeviceCap.PHYSICALOFFSETY)
        Dim lpgX As Integer = GetDeviceCaps(hdc, DeviceCap.LOGPIXELSX)
        Dim lpgY As Integer = GetDeviceCaps(hdc, DeviceCap.LOGPIXELSY)
        g.ReleaseHdc(hdc)

        Return (New PointF(phX / lpgX, phY / lpgY))
    End Function

    ''' <summary>
    ''' X and Y hold the unprintable margin in inches, while width and height hold the printable
    ''' area. For example, HORZRES 4800 at 600 dpi gives 8 inches.
    ''' </summary>
    Public Function GetPrintableAreaRatio(ByVal g As Graphics) As RectangleF
        Dim hdc As IntPtr = g.GetHdc()
        Dim phX As Integer = GetDeviceCaps(hdc, DeviceCap.PHYSICALOFFSETX)
        Dim phY As Integer = GetDeviceCaps(hdc, DeviceCap.PHYSICALOFFSETY)
        Dim lpgX As Integer = GetDeviceCaps(hdc, DeviceCap.LOGPIXELSX)
        Dim lpgY As Integer = GetDeviceCaps(hdc, DeviceCap.LOGPIXELSY)

        Dim hres As Integer = GetDeviceCaps(hdc, DeviceCap.HORZRES)
        Dim vres As Integer = GetDeviceCaps(hdc, DeviceCap.VERTRES)
        g.ReleaseHdc(hdc)

        Return (New RectangleF(phX / lpgX, phY / lpgY, hres / lpgX, vres / lpgY))
    End Function

    ''' <summary>
    ''' Matches on Width and Height alone, so a size with a different name or Kind but the same
    ''' dimensions is accepted.
    ''' </summary>
    Public Function FindMatchingPaperSize(ByVal paperSizeToSearch As PaperSize, ByVal col As PrinterSettings.PaperSizeCollection) As PaperSize
        Dim ps As PaperSize
        For Each ps In col
            If ps.Width = paperSizeToSearch.Width AndAlso ps.Height = paperSizeToSearch.Height Then
                Return (ps)
            End If
        Next
        Return (Nothing)
    End Function

    ''' <summary>
    ''' Returns the first entry whose Kind equals the requested one, or Nothing if there is none.
    ''' </summary>
    Public Function FindPaperSizeByKind(ByVal kind As Printing.PaperKind, ByVal col As PrinterSettings.PaperSizeCollection) As PaperSize
        Dim ps As PaperSize
        For Each ps In col
            If ps.Kind = kind Then
                Return (ps)
            End If
        Next
        Return (Nothing)
    End Function
End Module
