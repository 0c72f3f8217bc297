' Prints a list of envelopes, or a two-sided delivery-notice form for each of them, by handling
' the events of a PrintDocument. BeginPrint creates the pens and brush used by every page and
' resets the page counter. Each PrintPage call picks the envelope for the counter and finds the
' layout row from the paper size, builds that page's fonts and, on devices with hard margins,
' shifts the origin. It then draws frames, labels, wrapped address lines and index digits. All
' coordinates are millimetres, taken from three tables indexed by the detected size. EndPrint
' releases the pens and brush.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

''' <summary>
''' Keeps state across the event calls of one print job: the page counter, the current envelope and
''' the drawing tools.
''' </summary>
Friend Class EnvelopePrinter

    ''' <summary>
    ''' Document whose BeginPrint, PrintPage and EndPrint events drive all drawing in this class.
    ''' </summary>
    Private printDoc As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Envelopes to print, in page order; PrintPage indexes it directly, so it must hold at least
    ''' one element.
    ''' </summary>
    Private envelopeList() As PrintEnvelope.PrintEnvelopeData

    ''' <summary>
    ''' Envelope chosen for the page being drawn, set at the start of every PrintPage call.
    ''' </summary>
    Private currentEnvelope As PrintEnvelope.PrintEnvelopeData
    ''' <summary>
    ''' Set on each page when the page bounds are wider than the visible clip; it gates the origin
    ''' shift and whether frames are drawn when DrawFrames is off.
    ''' </summary>
    Private hasHardMargins As Boolean
    ''' <summary>
    ''' True while the paper matches the notice-form size; then every envelope takes two pages,
    ''' front on odd pages and back on even pages.
    ''' </summary>
    Private isForm119 As Boolean
    ''' <summary>
    ''' Millimetre shift passed to AlignPage; it stays zero on devices without hard margins.
    ''' </summary>
    Private pageOffset As PointF

    ''' <summary>
    ''' Pens and brush live for the whole job: OnBeginPrint creates them and OnEndPrint disposes
    ''' them.
    ''' </summary>
    Private stampPen As Pen
    Private lineBrush As Brush
    Private thinPen As Pen
    Private framePen As Pen
    Private digitPen As Pen
    Private cutPen As Pen

    ''' <summary>
    ''' Fonts are rebuilt at the start of each page from the size row and disposed at its end.
    ''' </summary>
    Private addressFont As Font = Nothing
    Private addressBoldFont As Font
    Private indexFont As Font
    Private labelFont As Font
    Private smallLabelFont As Font

    ''' <summary>
    ''' One-based number of the page being drawn after the increment in OnPrintPage; it selects the
    ''' envelope and, in form mode, the side.
    ''' </summary>
    Private pageNumber As Integer
    Private Const LabelFontName As String = "Times"

    ' envelope height and vertical layout, mm
    Private envelopeHeights(,) As Single = {
        {114.0F, 75.0F, 58.5F, 52.0F, 8.0F, 6.5F, 3.0F, 19.5F, 32.5F, 1.5F},
        {110.0F, 75.0F, 60.5F, 54.0F, 8.0F, 6.5F, 2.0F, 13.0F, 26.0F, 1.5F},
        {162.0F, 120.0F, 90.0F, 82.0F, 8.0F, 8.0F, 3.0F, 19.5F, 34.0F, 1.5F},
        {229.0F, 180.0F, 145.0F, 135.0F, 10.0F, 10.0F, 3.0F, 19.5F, 36.0F, 2.0F},
        {250.0F, 200.0F, 165.0F, 155.0F, 10.0F, 10.0F, 3.0F, 19.5F, 36.0F, 2.0F},
        {104.0F, 75.0F, 58.5F, 52.0F, 6.5F, 6.5F, 3.0F, 19.5F, 32.5F, 1.5F}
        }

    ' envelope length and horizontal layout, mm
    Private envelopeWidths(,) As Single = {
        {162.0F, 147.0F, 5.0F, 66.0F, 70.0F, 66.0F, 5.0F, 35.0F, 30.0F, 1.5F},
        {220.0F, 205.0F, 5.0F, 95.0F, 95.0F, 80.0F, 20.0F, 35.0F, 30.0F, 2.0F},
        {229.0F, 204.0F, 0.0F, 100.0F, 100.0F, 85.0F, 15.0F, 40.0F, 35.0F, 2.0F},
        {324.0F, 290.0F, 0.0F, 170.0F, 120.0F, 120.0F, 15.0F, 50.0F, 50.0F, 2.0F},
        {353.0F, 320.0F, 0.0F, 190.0F, 120.0F, 120.0F, 15.0F, 50.0F, 50.0F, 2.0F},
        {148.0F, 134.0F, 6.0F, 65.0F, 66.0F, 66.0F, 4.0F, 28.5F, 30.0F, 1.5F}
        }

    ' (label font, small label font, address font) pt
    Private fontSizes(,) As Single = {
    {8.25F, 6.0F, 11.0F},
    {8.25F, 6.0F, 11.0F},
    {11.0F, 7.5F, 13.0F},
    {11.0F, 7.5F, 13.0F},
    {11.0F, 7.5F, 13.0F},
    {8.25F, 6.0F, 10.0F}
    }


    ' (x, y) stroke points of each index digit, -1 ends
    Private digitStrokes(,) As Short =
    {
        {0, 0, 0, 2, 1, 2, 1, 0, 0, 0, -1, -1, -1, -1},
        {0, 1, 1, 0, 1, 2, 1, 2, -1, -1, -1, -1, -1, -1},
        {0, 0, 1, 0, 1, 1, 0, 2, 1, 2, -1, -1, -1, -1},
        {0, 0, 1, 0, 0, 1, 1, 1, 0, 2, -1, -1, -1, -1},
        {0, 0, 0, 1, 1, 1, 1, 0, 1, 2, -1, -1, -1, -1},
        {1, 0, 0, 0, 0, 1, 1, 1, 1, 2, 0, 2, -1, -1},
        {1, 0, 0, 1, 0, 2, 1, 2, 1, 1, 0, 1, -1, -1},
        {0, 0, 1, 0, 0, 1, 0, 2, -1, -1, -1, -1, -1, -1},
        {0, 0, 0, 2, 1, 2, 1, 0, 0, 0, 0, 1, 1, 1},
        {0, 2, 1, 1, 1, 0, 0, 0, 0, 1, 1, 1, -1, -1}
    }

    ''' <summary>
    ''' Only stores the document and envelopes and attaches the handlers; nothing is drawn until the
    ''' document prints.
    ''' </summary>
    Public Sub New(ByVal document As PrintDocument, ByVal envelopes() As PrintEnvelope.PrintEnvelopeData)

        printDoc = document
        envelopeList = envelopes

        ' Specify the method to handle the BeginPrint and PrintPage event.
        ' This subroutine will be called every time Print events occur
        ' in the print document.

        AddHandler printDoc.BeginPrint, AddressOf OnBeginPrint
        ' PrintPage runs once per page for as long as the handler sets HasMorePages.
        AddHandler printDoc.PrintPage, AddressOf OnPrintPage
        AddHandler printDoc.EndPrint, AddressOf OnEndPrint

    End Sub

    ' всяческие подготовки
    Private Sub OnBeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        ' The pen colour depends on the DrawFrames setting: frames are dark blue when it is on and
        ' gray when it is off.
        Dim pc As Color = Color.DarkBlue
        If Not (AppSettings.GetInstance().DrawFrames) Then pc = Color.Gray

        ' Pen widths are in world units, and since each page sets PageUnit to millimetres, 0.1F
        ' draws a 0.1 mm line.
        stampPen = New Pen(pc, 0.1F) ' линия обводки штемпеля
        thinPen = New Pen(pc, 0.15F) ' линия обводки адресных нефинированных
        ' Round caps keep the short joined rule segments free of square notches.
        thinPen.StartCap = LineCap.Round
        thinPen.EndCap = LineCap.Round
        framePen = New Pen(pc, 0.3F) ' линия обводки финированных
        lineBrush = New SolidBrush(pc)

        ' Index digits are always black and 1 mm wide, whatever the frame colour.
        digitPen = New Pen(Color.Black, 1) ' линия цифр индекса
        digitPen.StartCap = LineCap.Round
        digitPen.EndCap = LineCap.Round
        cutPen = New Pen(pc, 0.8F)  ' линия отрыва

        ' Reset here so a second print run with the same printer starts again at the first
        ' envelope.
        pageNumber = 0
    End Sub

    ''' <summary>
    ''' Places the envelope on the sheet when the printer offers no paper size matching the
    ''' envelope. It then assumes a landscape A3 sheet (420 × 297) for C4 and B4, otherwise landscape A4
    ''' (297 × 210). The envelope is pushed against the right edge, and LineUp picks top, middle or
    ''' bottom. For a 229 × 162 envelope on A4 the middle setting shifts it by (297 − 229, 0.5 ×
    ''' (210 − 162)) = (68, 24) mm plus pageOffset. A LineUp value outside the three cases leaves
    ''' the origin unmoved.
    ''' </summary>
    Private Sub AlignPage(ByVal envelopeKind As PrintEnvelope.EnvelopeSize, ByVal e As PrintPageEventArgs)
        ' Get the Graphics object.
        Dim gr As Graphics = e.Graphics

        Dim envelopePaper As PaperSize
        ' Column 0 of each size table holds the envelope's overall height or length in
        ' millimetres.
        Dim envelopeHeight As Single = envelopeHeights(envelopeKind, 0)
        Dim pageWidth As Single

        Dim pageHeight As Single
        Dim envelopeLength As Single = envelopeWidths(envelopeKind, 0)

        ' Get paper size printing
        pageHeight = e.PageSettings.PaperSize.Height
        pageWidth = e.PageSettings.PaperSize.Width

        ' Get envelope size
        envelopePaper = PrintEnvelope.EnvelopePaperSizes(envelopeKind)
        ' When the printer offers a paper size matching the envelope, the envelope is the sheet,
        ' and only pageOffset is applied.
        Dim matchingSize As PaperSize = PrinterHelper.FindMatchingPaperSize(envelopePaper, printDoc.PrinterSettings.PaperSizes)

        ' not envelope custom
        If IsNothing(matchingSize) Then

            ' The fallback sheet sizes below are in millimetres and replace the paper size read
            ' above.
            If (envelopeKind = PrintEnvelope.EnvelopeSize.EnvelopeC4 Or envelopeKind = PrintEnvelope.EnvelopeSize.EnvelopeB4) Then
                pageHeight = 297 : pageWidth = 420
            Else
                pageHeight = 210 : pageWidth = 297
            End If

            ' Set Page position
            Select Case AppSettings.GetInstance().LineUp
                Case AppSettings.LineUpMode.ModeUpLeft
                    ' Top: only the horizontal push to the right edge plus the offset.
                    gr.TranslateTransform(pageWidth - envelopeLength + pageOffset.X, pageOffset.Y)
                Case AppSettings.LineUpMode.ModeUpCenter
                    gr.TranslateTransform(pageWidth - envelopeLength + pageOffset.X, 0.5 * (pageHeight - envelopeHeight) + pageOffset.Y)
                Case AppSettings.LineUpMode.ModeUpRight
                    ' Bottom: for a 229 × 162 envelope on A4 the y shift is 210 − 162 = 48 mm plus
                    ' pageOffset.Y.
                    gr.TranslateTransform(pageWidth - envelopeLength + pageOffset.X, pageHeight - envelopeHeight + pageOffset.Y)
            End Select

        Else
            ' envelope custom
            ' Set Page position
            gr.TranslateTransform(pageOffset.X, pageOffset.Y)
        End If
    End Sub

    ' Construct data to print per page.
    Private Sub OnPrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' Get Graphics
        Dim gr As Graphics = e.Graphics

        ' Millimeter
        gr.PageUnit = GraphicsUnit.Millimeter

        ' Get format envelope
        Dim pageSize As PaperSize = e.PageSettings.PaperSize

        ' Stays the size in the settings when the page size matches neither the notice form nor
        ' any envelope size: a plain sheet, on which AlignPage places that envelope.
        Dim detectedSize As PrintEnvelope.EnvelopeSize = AppSettings.GetInstance().SelectedEnvelopeSize

        Dim i, j As Integer

        ' The notice form is checked first, so a form page never writes a size back to the
        ' settings.
        If pageSize.Width = PrintEnvelope.F119PaperSize.Width AndAlso pageSize.Height = PrintEnvelope.F119PaperSize.Height Then
            detectedSize = PrintEnvelope.EnvelopeSize.Form119
            isForm119 = True
        Else
            ' The first envelope size with the same width and height wins; its array index becomes
            ' the enum value.
            For i = 0 To PrintEnvelope.EnvelopePaperSizes.GetUpperBound(0)
                If pageSize.Width = PrintEnvelope.EnvelopePaperSizes(i).Width AndAlso pageSize.Height = PrintEnvelope.EnvelopePaperSizes(i).Height Then
                    ' Requires the EnvelopeSize values to follow the order of EnvelopePaperSizes.
                    detectedSize = CType(i, PrintEnvelope.EnvelopeSize)
                    Exit For
                End If
            Next

            ' Stores the detected size so the settings show the size actually printed.
            AppSettings.GetInstance().SelectedEnvelopeSize = detectedSize
            isForm119 = False
        End If

        Dim envelopeHeight, stampTop, fromTop, toIndexHeight, fromIndexHeight As Single

        Dim labelFontSize, smallFontSize As Single

        Dim envelopeLength, stampRight, fromLeft, toLeft, toLineLength As Single

        Dim fromWidth, extraOffset, toIndexWidth, fromIndexWidth As Single

        Dim fromLineCount As Integer

        Dim str As String
        Dim name, address, index As String

        Dim fitLength As Integer

        Dim fromLineWidth, toLineWidth As Single
        Dim baseY, baseX As Single

        ' Next page of the print job.
        pageNumber += 1

        ' Form mode maps two pages to one envelope: pages 1 and 2 give envelope 0, pages 3 and 4
        ' give envelope 1; three envelopes need six pages.
        If isForm119 Then
            currentEnvelope = envelopeList((pageNumber - 1) \ 2)
            ' Continues while the pages drawn are fewer than twice the number of envelopes.
            e.HasMorePages = envelopeList.GetLength(0) * 2 > pageNumber
        Else
            currentEnvelope = envelopeList(pageNumber - 1)
            e.HasMorePages = envelopeList.GetLength(0) > pageNumber
        End If

        ' Checked before the origin shift and the frame drawing that depend on it.
        hasHardMargins = e.PageBounds.Width > e.Graphics.VisibleClipBounds.Width

        ' String formats
        Dim stringFormat_To As New StringFormat(StringFormatFlags.NoWrap)
        ' Bottom-left at the point, so a label or field text sits on the rule line drawn at the
        ' same y.
        stringFormat_To.LineAlignment = StringAlignment.Far
        ' Bottom-centred at the point, used for text placed above a box edge or line.
        Dim stringFormat_Far As New StringFormat(StringFormatFlags.NoWrap)
        stringFormat_Far.LineAlignment = StringAlignment.Far
        stringFormat_Far.Alignment = StringAlignment.Center

        ' Centred both ways inside a rectangle; used for the stamp caption and the destination
        ' index.
        Dim stringFormat_Center As New StringFormat()
        stringFormat_Center.LineAlignment = StringAlignment.Center
        stringFormat_Center.Alignment = StringAlignment.Center
        ' Top-centred at the point, so the text hangs below it.
        Dim stringFormat_Lower As New StringFormat(StringFormatFlags.NoWrap)
        stringFormat_Lower.LineAlignment = StringAlignment.Near
        stringFormat_Lower.Alignment = StringAlignment.Center

        ' Parameter init...
        ' Every table below is indexed by the detected size, so row order in the tables must
        ' follow the EnvelopeSize values.
        labelFontSize = fontSizes(detectedSize, 0) : smallFontSize = fontSizes(detectedSize, 1)

        envelopeHeight = envelopeHeights(detectedSize, 0)

        ' Horizontal layout: stamp right edge, sender block left shift, recipient block start,
        ' rule length, sender block width and index box widths.
        envelopeLength = envelopeWidths(detectedSize, 0) : stampRight = envelopeWidths(detectedSize, 1) : fromLeft = envelopeWidths(detectedSize, 2)
        toLeft = envelopeWidths(detectedSize, 3) : toLineLength = envelopeWidths(detectedSize, 4)
        fromWidth = envelopeWidths(detectedSize, 5) : extraOffset = envelopeWidths(detectedSize, 6) : toIndexWidth = envelopeWidths(detectedSize, 7) : fromIndexWidth = envelopeWidths(detectedSize, 8)

        ' Vertical layout: the stamp and sender blocks are measured upward from baseY, and the
        ' index boxes downward.
        stampTop = envelopeHeights(detectedSize, 1) : fromTop = envelopeHeights(detectedSize, 2) : toIndexHeight = envelopeHeights(detectedSize, 4) : fromIndexHeight = envelopeHeights(detectedSize, 5)
        ' Number of sender address rule lines; row 0 gives 3.
        fromLineCount = CInt(envelopeHeights(detectedSize, 6))

        ' default
        baseY = envelopeHeight - 25
        ' baseY is 25 mm above the bottom edge, and everything is placed relative to (baseX,
        ' baseY); for a 114 mm envelope baseY is 89.
        baseX = 10

        ' position adjust
        If hasHardMargins Then
            Dim offset As PointF = PrinterHelper.GetPhysicalOffsetRatio(gr)
            ' Scaled by 25.4, the millimetres per inch, and negated, so a later translation moves
            ' drawing back by the device offset.
            offset.X *= -25.4F : offset.Y *= -25.4F
            pageOffset = offset
        Else
            pageOffset = New System.Drawing.PointF(0, 0)
        End If

        If hasHardMargins Then
            ' Must come after pageOffset is set, since AlignPage reads it, and before any drawing,
            ' since the transform affects only later calls.
            AlignPage(detectedSize, e)
        End If

        ' Init font
        addressFont = New Font("Verdana", fontSizes(detectedSize, 2), FontStyle.Regular, GraphicsUnit.Point)

        addressBoldFont = New Font("Verdana", fontSizes(detectedSize, 2), FontStyle.Bold, GraphicsUnit.Point)

        ' Index text height is 70% of the index box height, in millimetres: an 8 mm box gives 5.6
        ' mm.
        indexFont = New Font("Verdana", toIndexHeight * 0.7F, FontStyle.Regular, GraphicsUnit.Millimeter)

        labelFont = New Font(LabelFontName, fontSizes(detectedSize, 0), FontStyle.Italic, GraphicsUnit.Point)
        smallLabelFont = New Font(LabelFontName, fontSizes(detectedSize, 1), FontStyle.Italic, GraphicsUnit.Point)

        ' width of "Кому "
        Dim widthTo As Single
        ' Label widths let field text and rule lines start right after each label.
        widthTo = (gr.MeasureString("Кому ", labelFont).Width)

        ' width of "Куда "
        Dim widthWhere As Single
        widthWhere = (gr.MeasureString("Куда ", labelFont).Width)

        ' width of "От кого "
        Dim widthFromWho As Single
        widthFromWho = (gr.MeasureString("От кого ", labelFont).Width)

        ' width of "Откуда "
        Dim widthFromWhere As Single
        widthFromWhere = (gr.MeasureString("Откуда ", labelFont).Width)

        ' print frames on envelope

        If Not (isForm119) OrElse pageNumber Mod 2 = 1 Then
            ' Frames are skipped only when the device has hard margins and DrawFrames is off.
            If Not (hasHardMargins) OrElse AppSettings.GetInstance().DrawFrames Then
                Dim markBrush As Brush = Brushes.Black
                If Not (AppSettings.GetInstance().DrawFrames) Then markBrush = Brushes.Gray

                ' index stencil
                gr.FillRectangle(markBrush, baseX, baseY + 3, 7, 1)

                ' Seven bars 7 mm wide on a 9 mm pitch sit above the digit cells.
                For i = 0 To 6
                    gr.FillRectangle(markBrush, baseX + i * 9, baseY + 0, 7, 2)
                Next

                Dim dotSize As Single = 0.3F

                ' Cells 1 to 6 each form a dotted 5 × 10 mm grid starting at x + 1 and y + 4; the
                ' dots are 1 mm apart and trace the rows, the diagonals and the two side columns.
                For i = 1 To 6

                    ' rows of dots
                    For j = 0 To 5
                        ' upper row
                        gr.FillEllipse(markBrush, baseX + i * 9 + 1 + j * 1 - 0.25F * 0.5F, baseY + 4 - dotSize / 2, 0.25F, dotSize)

                        ' middle row
                        gr.FillEllipse(markBrush, baseX + i * 9 + 1 + j * 1 - 0.25F * 0.5F, baseY + 9 - dotSize / 2, 0.25F, dotSize)

                        ' lower row
                        gr.FillEllipse(markBrush, baseX + i * 9 + 1 + j * 1 - 0.25F * 0.5F, baseY + 14 - dotSize / 2, 0.25F, dotSize)

                        ' upper diagonal
                        gr.FillEllipse(markBrush, baseX + i * 9 + 6 - j * 1 - 0.25F * 0.5F, baseY + 4 + j * 1 - dotSize / 2, 0.25F, dotSize)

                        ' lower diagonal
                        gr.FillEllipse(markBrush, baseX + i * 9 + 6 - j * 1 - 0.25F * 0.5F, baseY + 9 + j * 1 - dotSize / 2, 0.25F, dotSize)
                    Next

                    ' columns of dots
                    For j = 0 To 10
                        ' first col
                        gr.FillEllipse(markBrush, baseX + i * 9 + 1 - 0.25F * 0.5F, baseY + 4 + j * 1 - 0.25F * 0.5F, 0.25F, 0.25F)

                        ' last col
                        gr.FillEllipse(markBrush, baseX + i * 9 + 6 - 0.25F * 0.5F, baseY + 4 + j * 1 - 0.25F * 0.5F, 0.25F, 0.25F)
                    Next

                Next

                ' stamp place
                gr.DrawLine(framePen, baseX - fromLeft + stampRight, baseY - stampTop, baseX - fromLeft + stampRight - 15, baseY - stampTop)
                ' The two lines form the top and right edges of a 15 mm stamp square; with row 0
                ' the corner is at (10 − 5 + 147, 89 − 75) = (152, 14).
                gr.DrawLine(framePen, baseX - fromLeft + stampRight, baseY - stampTop, baseX - fromLeft + stampRight, baseY - stampTop + 15)
                Dim stampRect As RectangleF = New RectangleF(baseX - fromLeft + stampRight - 15, baseY - stampTop, 15, 15)
                ' The form front omits the stamp caption.
                If Not (isForm119) Then
                    gr.DrawString("Место марки", labelFont, lineBrush, stampRect, stringFormat_Center)
                End If

                ' destination index box
                gr.DrawRectangle(framePen, baseX + toLeft, baseY, toIndexWidth, toIndexHeight)

                ' departure index box
                If Not (isForm119) Then
                    ' Sender index box at the right end of the sender block, with its top at the
                    ' lowest sender rule.
                    gr.DrawRectangle(framePen, baseX - fromLeft + fromWidth - fromIndexWidth, baseY - fromTop, fromIndexWidth, fromIndexHeight)
                End If

                '  destination addr
                gr.DrawString("Кому ", labelFont, lineBrush, baseX + toLeft, baseY - 32.5F, stringFormat_To)
                ' The first rule starts after the label, the following rules span the full length,
                ' and the rows are 6.5 mm apart, ending at baseY.
                gr.DrawLine(thinPen, baseX + toLeft + widthTo, baseY - 32.5F, baseX + toLeft + toLineLength, baseY - 32.5F)
                gr.DrawLine(thinPen, baseX + toLeft, baseY - 26, baseX + toLeft + toLineLength, baseY - 26)

                gr.DrawString("Куда ", labelFont, lineBrush, baseX + toLeft, baseY - 19.5F, stringFormat_To)
                gr.DrawLine(thinPen, baseX + toLeft + widthWhere, baseY - 19.5F, baseX + toLeft + toLineLength, baseY - 19.5F)
                gr.DrawLine(thinPen, baseX + toLeft, baseY - 13, baseX + toLeft + toLineLength, baseY - 13)
                gr.DrawLine(thinPen, baseX + toLeft, baseY - 6.5F, baseX + toLeft + toLineLength, baseY - 6.5F)
                gr.DrawLine(thinPen, baseX + toLeft, baseY, baseX + toLeft + toLineLength, baseY)

                ' departure addr

                If Not (isForm119) Then

                    ' sender name
                    gr.DrawString("От кого ", labelFont, lineBrush, baseX - fromLeft, baseY - fromTop - fromLineCount * 6.5F, stringFormat_To)
                    ' With row 0 the name row is at 89 − 58.5 − 3 × 6.5 = 11 mm, and the address
                    ' rows follow at 17.5, 24 and 30.5.
                    gr.DrawLine(thinPen, baseX - fromLeft + widthFromWho, baseY - fromTop - fromLineCount * 6.5F, baseX - fromLeft + fromWidth, baseY - fromTop - fromLineCount * 6.5F)

                    ' sender address
                    gr.DrawString("Откуда ", labelFont, lineBrush, baseX - fromLeft, baseY - fromTop - fromLineCount * 6.5F + 6.5F, stringFormat_To)
                    gr.DrawLine(thinPen, baseX - fromLeft + widthFromWhere, baseY - fromTop - fromLineCount * 6.5F + 6.5F, baseX - fromLeft + fromWidth, baseY - fromTop - fromLineCount * 6.5F + 6.5F)

                    ' Draws the remaining rules upward from baseY − fromTop, so the first sender
                    ' row lands exactly fromLineCount × 6.5 mm higher.
                    For i = 0 To fromLineCount - 2
                        gr.DrawLine(thinPen, baseX - fromLeft, baseY - fromTop - i * 6.5F, baseX - fromLeft + fromWidth, baseY - fromTop - i * 6.5F)
                    Next

                End If


                ' index box labels

                gr.DrawString("Индекс места назначения", smallLabelFont, lineBrush, baseX + toLeft + toIndexWidth / 2, baseY, stringFormat_Far)

                If Not (isForm119) Then
                    ' Hangs below the sender box's top edge, centred over it.
                    gr.DrawString("Индекс места отправления", smallLabelFont, lineBrush, baseX - fromLeft + fromWidth - fromIndexWidth / 2, baseY - fromTop, stringFormat_Lower)
                End If

            End If
        End If

        ' Sender or recipient name
        name = If(isForm119, currentEnvelope.FromName, currentEnvelope.ToName)

        ' Sender or recipient address
        address = If(isForm119, currentEnvelope.FromAddr, currentEnvelope.ToAddr)

        ' Envelope index
        index = If(isForm119, currentEnvelope.FromIndex, currentEnvelope.ToIndex)

        ' print envelope index digits
        If Not (isForm119) OrElse pageNumber Mod 2 = 1 Then
            ' Large digits are drawn only when enabled and the index is not empty; in form mode
            ' this is the sender's index.
            If AppSettings.GetInstance().DrawBigDigits AndAlso index <> String.Empty Then
                ' Starting at baseX + 10 and baseY + 4 places the first digit on the dot grid of
                ' stencil cell 1.
                DrawIndexDigits(gr, baseX + 10, baseY + 4, index)
            End If
        End If

        If Not (isForm119) Then

            ' sender name
            gr.DrawString(currentEnvelope.FromName, addressFont, Brushes.Black, baseX - fromLeft + widthFromWho, baseY - fromTop - fromLineCount * 6.5F, stringFormat_To)

            ' width of the sender address lines
            fromLineWidth = 0.5 * (fromWidth + toLeft + fromLeft)

            ' Trimmed text is split line by line: each call returns how much fits, and the rest is
            ' trimmed and carried to the next row.
            str = currentEnvelope.FromAddr.Trim()
            ' The first sender address row is shorter by the label width; with row 0 the full
            ' width is 0.5 × (66 + 66 + 5) = 68.5 mm.
            fitLength = GetFittingLength(gr, addressFont, fromLineWidth - widthFromWhere, str)

            ' Address 0
            gr.DrawString(Left(str, fitLength), addressFont, Brushes.Black, baseX - fromLeft + widthFromWhere, baseY - fromTop - fromLineCount * 6.5F + 6.5F, stringFormat_To)
            str = str.Substring(fitLength).Trim()

            For j = 2 To fromLineCount

                ' Address 1..n
                fitLength = GetFittingLength(gr, addressFont, fromLineWidth, str)
                ' Rows 2 to fromLineCount start at the block's left edge, below the label row.
                gr.DrawString(Left(str, fitLength), addressFont, Brushes.Black, baseX - fromLeft, baseY - fromTop - fromLineCount * 6.5F + 6.5F * j, stringFormat_To)
                str = str.Substring(fitLength).Trim()
            Next

            ' last line beside the index box
            fitLength = GetFittingLength(gr, addressFont, fromWidth - fromIndexWidth, str)
            ' The last piece shares the row with the index box, so it gets the block width minus
            ' the box width; any text left after it is not drawn.
            gr.DrawString(Left(str, fitLength), addressFont, Brushes.Black, baseX - fromLeft, baseY - fromTop + 6.5F, stringFormat_To)

            str = str.Substring(fitLength).Trim()

        End If

        ' sender index
        If Not (isForm119) Then
            Dim fromIndexRect As RectangleF = New RectangleF(baseX - fromLeft + fromWidth - fromIndexWidth, baseY - fromTop, fromIndexWidth, fromIndexHeight)
            ' The sender index is drawn bottom-centred inside its box.
            gr.DrawString(currentEnvelope.FromIndex, addressFont, Brushes.Black, fromIndexRect, stringFormat_Far)
        End If

        ' Destination addr
        If Not (isForm119) OrElse pageNumber Mod 2 = 1 Then

            ' width of the destination lines
            toLineWidth = If(toLineLength > stampRight - fromLeft - toLeft, toLineLength, stampRight - fromLeft - toLeft)

            ' destination name
            str = name.Trim()

            ' Fields can run to the larger of the rule length and the space up to the stamp; row 0
            ' gives max(70, 147 − 5 − 66) = 76 mm.
            fitLength = GetFittingLength(gr, addressBoldFont, toLineWidth - widthTo, str)
            gr.DrawString(Left(str, fitLength), addressBoldFont, Brushes.Black, baseX + toLeft + widthTo, baseY - 32.5F, stringFormat_To)
            str = str.Substring(fitLength).Trim()

            ' The name takes at most two bold rows, and any text beyond them is not drawn.
            fitLength = GetFittingLength(gr, addressBoldFont, toLineWidth, str)
            gr.DrawString(Left(str, fitLength), addressBoldFont, Brushes.Black, baseX + toLeft, baseY - 32.5F + 6.5F, stringFormat_To)

            str = address.Trim()

            ' destination address1
            fitLength = GetFittingLength(gr, addressFont, toLineWidth - widthWhere, str)
            ' The address fills up to four rows at baseY − 19.5, −13, −6.5 and 0; anything left
            ' after the fourth is dropped.
            gr.DrawString(Left(str, fitLength), addressFont, Brushes.Black, baseX + toLeft + widthWhere, baseY - 19.5F, stringFormat_To)
            str = str.Substring(fitLength).Trim()

            ' destination address2
            fitLength = GetFittingLength(gr, addressFont, toLineWidth, str)
            gr.DrawString(Left(str, fitLength), addressFont, Brushes.Black, baseX + toLeft, baseY - 13, stringFormat_To)
            str = str.Substring(fitLength).Trim()

            ' destination address3
            fitLength = GetFittingLength(gr, addressFont, toLineWidth, str)
            gr.DrawString(Left(str, fitLength), addressFont, Brushes.Black, baseX + toLeft, baseY - 6.5F, stringFormat_To)
            str = str.Substring(fitLength).Trim()

            ' destination address4
            fitLength = GetFittingLength(gr, addressFont, toLineWidth, str)
            gr.DrawString(Left(str, fitLength), addressFont, Brushes.Black, baseX + toLeft, baseY - 0, stringFormat_To)
            str = str.Substring(fitLength).Trim()

        End If

        ' destination index
        If Not (isForm119) OrElse pageNumber Mod 2 = 1 Then
            Dim toIndexRect As RectangleF = New RectangleF(baseX + toLeft, baseY, toIndexWidth, toIndexHeight)
            ' The destination index is centred in its box, in the millimetre-sized index font.
            gr.DrawString(index, indexFont, Brushes.Black, toIndexRect, stringFormat_Center)
        End If


        ' notice form, front side

        If isForm119 AndAlso pageNumber Mod 2 = 1 Then
            ' The front of the form: a postmark frame, the cut line, the title block and the
            ' mail-type check boxes.
            If Not (hasHardMargins) OrElse AppSettings.GetInstance().DrawFrames Then
                ' DrawStampFrame takes the centre of its square, so the frame is centred on the
                ' sender block and its bottom edge ends 12 mm above baseY.
                DrawStampFrame(gr, baseX - fromLeft + fromWidth / 2, baseY - 12 - 12.5F)
                gr.DrawString("(оттиск КПШ ОПС места", smallLabelFont, lineBrush, baseX - fromLeft + fromWidth / 2, baseY - 12 + 0.5F, stringFormat_Lower)
                gr.DrawString("и дня вручения уведомления)", smallLabelFont, lineBrush, baseX - fromLeft + fromWidth / 2, baseY - 12 + 0.5F + smallLabelFont.GetHeight(gr), stringFormat_Lower)

                ' cut line
                gr.DrawLine(cutPen, baseX + toLeft + toLineLength + 1.5F, baseY + 15, baseX + toLeft + toLineLength + 1.5F, baseY - fromTop - 15)

                ' notice title box
                gr.DrawRectangle(thinPen, baseX - fromLeft, baseY - fromTop - 3 - 15, 50, 15)

                ' These fonts are used only in this block and are disposed before it ends.
                Dim noticeInfo As Font = New Font(LabelFontName, 14, FontStyle.Regular, GraphicsUnit.Point)
                Dim noticeInfoSmallFont As Font = New Font(LabelFontName, 12, FontStyle.Regular, GraphicsUnit.Point)

                gr.DrawString("УВЕДОМЛЕНИЕ", noticeInfo, lineBrush, baseX + toLeft + 10, baseY - fromTop - 16, stringFormat_Lower)
                gr.DrawString("о вручении:", noticeInfoSmallFont, lineBrush, baseX + toLeft + 10, baseY - fromTop - 11, stringFormat_Lower)

                gr.DrawString("Простое   Заказное   Ускоренное", labelFont, lineBrush, baseX + toLeft + 10, baseY - fromTop - 5.5F, stringFormat_Lower)

                noticeInfoSmallFont.Dispose()
                noticeInfo.Dispose()

                ' Check boxes are stacked about 4.5 mm apart in two columns 32 mm apart.
                DrawCheckBox(gr, baseX, baseY - fromTop + 2, "Письмо")
                DrawCheckBox(gr, baseX, baseY - fromTop + 6.5F, "Бандероль")
                DrawCheckBox(gr, baseX, baseY - fromTop + 11, "Посылка")
                DrawCheckBox(gr, baseX, baseY - fromTop + 15.5F, "Почтовый перевод")

                DrawCheckBox(gr, baseX + 32, baseY - fromTop + 2, "Заказное(ая)")
                DrawCheckBox(gr, baseX + 32, baseY - fromTop + 6.5F, "С объявленной")
                gr.DrawString("ценностью", labelFont, lineBrush, baseX + 32 + 4, baseY - fromTop + 9, stringFormat_To)

                DrawCheckBox(gr, baseX + 32, baseY - fromTop + 11, "Обыкновенная")
                DrawCheckBox(gr, baseX + 32, baseY - fromTop + 15.5F, "Простой")
                DrawCheckBox(gr, baseX + 32, baseY - fromTop + 20, "Ускоренный")
            End If
        End If


        ' notice form, back side
        If isForm119 AndAlso pageNumber Mod 2 = 0 Then
            ' The back of the form: the notice box with its form fields, the signature line and
            ' two postmark frames, followed by the recipient's data.
            If Not (hasHardMargins) OrElse AppSettings.GetInstance().DrawFrames Then

                ' cut line
                gr.DrawLine(cutPen, baseX - 2.5F, baseY - stampTop, baseX - 2.5F, baseY + 20)

                ' notice box
                gr.DrawRectangle(cutPen, baseX + 3, baseY - 68.5F, -3 + toLeft + toLineLength, 45)

                ' Notice rows are 7 mm apart, measured down from the box top at baseY − 68.5.
                gr.DrawLine(thinPen, baseX + 6, baseY - 68.5F + 7, baseX + 50, baseY - 68.5F + 7)

                gr.DrawString("(вид и категория отправления)", smallLabelFont, lineBrush, baseX + 28, baseY - 68.5F + 7, stringFormat_Lower)

                gr.DrawString("за №", labelFont, lineBrush, baseX + 52.5F, baseY - 68.5F + 7, stringFormat_To)
                gr.DrawLine(thinPen, baseX + toLeft + toLineLength - 70, baseY - 68.5F + 7.5F, baseX + toLeft + toLineLength, baseY - 68.5F + 7.5F)
                ' Fourteen 5 mm cells to the left of the right end form the number field.
                For i = 1 To 14
                    gr.DrawLine(thinPen, baseX + toLeft + toLineLength - 5 * i, baseY - 68.5F + 7.5F, baseX + toLeft + toLineLength - 5 * i, baseY - 68.5F)
                Next

                ' date
                gr.DrawString("Дата приема: ", labelFont, lineBrush, baseX + 6, baseY - 68.5F + 14, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 26, baseY - 68.5F + 14, baseX + 64, baseY - 68.5F + 14)

                ' money
                gr.DrawString("Сумма", labelFont, lineBrush, baseX + 65, baseY - 68.5F + 14, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 75, baseY - 68.5F + 14, baseX + 108, baseY - 68.5F + 14)
                gr.DrawString("руб.", labelFont, lineBrush, baseX + 108.5F, baseY - 68.5F + 14, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 114, baseY - 68.5F + 14, baseX + 124, baseY - 68.5F + 14)
                gr.DrawString("коп.", labelFont, lineBrush, baseX + 124, baseY - 68.5F + 14, stringFormat_To)

                gr.DrawString("объявленная ценность на", labelFont, lineBrush, baseX + 6, baseY - 68.5F + 21, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 39, baseY - 68.5F + 21, baseX + 53, baseY - 68.5F + 21)
                gr.DrawString("руб.     наложенный платеж на", labelFont, lineBrush, baseX + 53.5F, baseY - 68.5F + 21, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 94.5F, baseY - 68.5F + 21, baseX + 108.5F, baseY - 68.5F + 21)
                gr.DrawString("руб.", labelFont, lineBrush, baseX + 108.5F, baseY - 68.5F + 21, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 114, baseY - 68.5F + 21, baseX + 124, baseY - 68.5F + 21)
                gr.DrawString("коп.", labelFont, lineBrush, baseX + 124, baseY - 68.5F + 21, stringFormat_To)

                ' destination name
                gr.DrawString("наименование адресата", labelFont, lineBrush, baseX + 6, baseY - 68.5F + 28, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 44, baseY - 68.5F + 28, baseX + toLeft + toLineLength - 3, baseY - 68.5F + 28)

                ' destination addr
                gr.DrawString("адрес", labelFont, lineBrush, baseX + 6, baseY - 68.5F + 35, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 44, baseY - 68.5F + 35, baseX + toLeft + toLineLength - 3, baseY - 68.5F + 35)

                ' destination index
                gr.DrawLine(thinPen, baseX + 14, baseY - 68.5F + 35, baseX + 44, baseY - 68.5F + 35)
                ' Seven uprights from x + 14 to x + 44 make six 5 mm cells for the recipient
                ' index.
                For i = 0 To 6
                    gr.DrawLine(thinPen, baseX + 14 + 5 * i, baseY - 68.5F + 35, baseX + 14 + 5 * i, baseY - 68.5F + 35 - 6.5F)
                Next
                gr.DrawLine(thinPen, baseX + 14, baseY - 68.5F + 35 - 6.5F, baseX + 44, baseY - 68.5F + 35 - 6.5F)

                gr.DrawLine(thinPen, baseX + 6, baseY - 68.5F + 42, baseX + toLeft + toLineLength - 3, baseY - 68.5F + 42)

                ' receiver
                gr.DrawString("Вручен, выплачен """, labelFont, lineBrush, baseX + 3, baseY - 16, stringFormat_To)

                gr.DrawLine(thinPen, baseX + 28, baseY - 16, baseX + 34, baseY - 16)
                gr.DrawString("""", labelFont, lineBrush, baseX + 34.5F, baseY - 16, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 36, baseY - 16, baseX + 58, baseY - 16)
                gr.DrawString("20", labelFont, lineBrush, baseX + 58.5F, baseY - 16, stringFormat_To)
                gr.DrawLine(thinPen, baseX + 62, baseY - 16, baseX + 66, baseY - 16)
                gr.DrawString("г.", labelFont, lineBrush, baseX + 66.5F, baseY - 16, stringFormat_To)

                ' One caption sits above the rule and the other below it, both centred at x + 86.
                gr.DrawString("лично", labelFont, lineBrush, baseX + 86, baseY - 18.5F, stringFormat_Far)
                gr.DrawLine(thinPen, baseX + 75, baseY - 18.5F, baseX + 97, baseY - 18.5F)
                gr.DrawString("по доверенности", labelFont, lineBrush, baseX + 86, baseY - 18.5F, stringFormat_Lower)

                gr.DrawLine(thinPen, baseX + 102, baseY - 16, baseX + toLeft + toLineLength, baseY - 16)

                gr.DrawString("(кому)", smallLabelFont, lineBrush, baseX + 118, baseY - 16, stringFormat_Lower)

                ' Postmark frames are 25 mm squares centred 12.5 mm inside each end, with captions
                ' hanging below them.
                DrawStampFrame(gr, baseX + 3 + 12.5F, baseY - 0.5F)
                gr.DrawString("(оттиск КПШ ОПС места", smallLabelFont, lineBrush, baseX + 3 + 12.5F, baseY + 12 + 0.5F, stringFormat_Lower)
                gr.DrawString("назначения и дня", smallLabelFont, lineBrush, baseX + 3 + 12.5F, baseY + 12 + 0.5F + smallLabelFont.GetHeight(gr), stringFormat_Lower)
                gr.DrawString("поступления отправления)", smallLabelFont, lineBrush, baseX + 3 + 12.5F, baseY + 12 + 0.5F + smallLabelFont.GetHeight(gr) * 2, stringFormat_Lower)

                DrawStampFrame(gr, baseX + toLeft + toLineLength - 12.5F, baseY - 0.5F)
                gr.DrawString("(оттиск КПШ ОПС места", smallLabelFont, lineBrush, baseX + toLeft + toLineLength - 12.5F, baseY + 12 + 0.5F, stringFormat_Lower)
                gr.DrawString("и дня оформления", smallLabelFont, lineBrush, baseX + toLeft + toLineLength - 12.5F, baseY + 12 + 0.5F + smallLabelFont.GetHeight(gr), stringFormat_Lower)
                gr.DrawString("уведомления)", smallLabelFont, lineBrush, baseX + toLeft + toLineLength - 12.5F, baseY + 12 + 0.5F + smallLabelFont.GetHeight(gr) * 2, stringFormat_Lower)

                gr.DrawLine(thinPen, baseX + 3 + 25 + 10, baseY + 15, baseX + toLeft + toLineLength - 25 - 10, baseY + 15)

                ' Centred on the middle of the notice box's width.
                gr.DrawString("(подпись руководителя объекта почтовой связи)", smallLabelFont, lineBrush, baseX + 3 + (toLeft + toLineLength) / 2, baseY + 15, stringFormat_Lower)

            End If

            ' recipient name
            str = currentEnvelope.ToName.Trim()
            ' Line breaks become spaces so the name prints on a single row.
            str = str.Replace(Chr(13) + Chr(10), " ")
            gr.DrawString(str, addressFont, Brushes.Black, baseX + 38.5F, baseY - 68.5F + 28, stringFormat_To)

            ' recipient address
            str = currentEnvelope.ToAddr.Trim

            str = str.Replace(Chr(13) + Chr(10), " ")
            ' The first address row starts at x + 44.5 and ends at the right end of the box.
            fitLength = GetFittingLength(gr, addressFont, toLeft + toLineLength - 44.5F, str)
            gr.DrawString(Left(str, fitLength), addressFont, Brushes.Black, baseX + 44.5F, baseY - 68.5F + 35, stringFormat_To)
            str = str.Substring(fitLength).Trim()

            ' rest of the address
            str = str.Replace(Chr(13) + Chr(10), " ")
            ' The rest of the address is drawn whole on the next row, without fitting.
            gr.DrawString(str, addressFont, Brushes.Black, baseX + 6, baseY - 68.5F + 42, stringFormat_To)

            ' recipient index
            str = currentEnvelope.ToIndex

            ' Each index character is centred in its 5 mm cell: cell i spans 14 + 5i to 19 + 5i,
            ' so its centre is at 16.5 + 5i.
            For i = 0 To str.Length - 1
                gr.DrawString(CStr(str.Chars(i)), addressFont, Brushes.Black, baseX + 16.5F + 5 * i, baseY - 68.5F + 35, stringFormat_Far)
            Next

        End If

        ' The fonts are made for this page alone.
        addressFont.Dispose() : addressBoldFont.Dispose() : indexFont.Dispose() : labelFont.Dispose() : smallLabelFont.Dispose()
    End Sub

    ' clean up
    Private Sub OnEndPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
        ' Releases what OnBeginPrint created; the fonts were already disposed at the end of each
        ' page.
        Try

            ' release fonts
            addressFont = Nothing
            addressBoldFont = Nothing
            indexFont = Nothing
            labelFont = Nothing

            ' release pens
            stampPen.Dispose()
            thinPen.Dispose()
            framePen.Dispose()
            digitPen.Dispose()
            cutPen.Dispose()

            ' release brush
            lineBrush.Dispose()
        Catch ex As System.Exception
        End Try
    End Sub

    ' draw index digits
    Private Sub DrawIndexDigits(ByVal gr As Graphics, ByVal left As Single, ByVal top As Single, ByVal str As String)

        ' Only the first six characters are drawn, and only when all are digits. Each character's
        ' code value selects a digitStrokes row, so row n must hold the strokes for digit n.
        If str Like "*[!0-9]*" Then Exit Sub

        ' Every character's code value selects a digitStrokes row, and each row lists (x, y)
        ' points joined in order.
        Dim digit As Integer
        Dim length As Integer

        Dim pt, prevPt As PointF

        length = 6
        ' Shorter indexes draw only as many digits as they have.
        If str.Length < length Then length = str.Length
        Dim x As Integer = 0
        Do While x <= length - 1

            digit = Asc(str.Chars(x)) - Asc("0"c)
            Dim d As Integer

            ' Pairs are read until an x of −1; a row without −1 uses all seven points.
            For d = 0 To digitStrokes.GetLength(1) - 1 Step 2
                If digitStrokes(digit, d) = -1 Then Exit For

                ' Grid units become 5 mm, so x is 0 or 5 and y is 0, 5 or 10; these match the
                ' dotted cell, whose dots run at +1 to +6 and +4 to +14 from the stencil origin.
                pt = New PointF(left + digitStrokes(digit, d) * 5.0F, top + digitStrokes(digit, d + 1) * 5.0F)

                ' The first point only starts the path, and each later point is joined to the one
                ' before it.
                If d > 0 Then gr.DrawLine(digitPen, prevPt, pt)
                prevPt = pt
            Next
            ' Advances 9 mm, the stencil cell pitch, so each digit lands on its own dotted cell.
            left = left + 1.5F * 6

            x = x + 1
        Loop

    End Sub

    ' frame for a postmark
    Private Sub DrawStampFrame(ByVal gr As Graphics, ByVal left As Single, ByVal top As Single)
        ' The arguments are the centre of a 25 × 25 mm square whose sides are drawn one by one.
        gr.DrawLine(thinPen, left - 12.5F, top - 12.5F, left + 12.5F, top - 12.5F)
        gr.DrawLine(thinPen, left - 12.5F, top + 12.5F, left + 12.5F, top + 12.5F)
        gr.DrawLine(thinPen, left - 12.5F, top - 12.5F, left + 12.5F, top - 12.5F)
        gr.DrawLine(thinPen, left - 12.5F, top - 12.5F, left - 12.5F, top + 12.5F)
        gr.DrawLine(thinPen, left + 12.5F, top - 12.5F, left + 12.5F, top + 12.5F)

    End Sub

    ' check box with caption
    Private Sub DrawCheckBox(ByVal gr As Graphics, ByVal left As Single, ByVal top As Single, ByVal str As String)
        ' The 2.5 mm box sits with its bottom edge at top, and the caption starts 4 mm from the
        ' box's left edge, centred on the box's middle height.
        gr.DrawRectangle(thinPen, left, top - 2.5F, 2.5F, 2.5F)
        Dim alignString As New StringFormat(StringFormatFlags.NoWrap)
        alignString.LineAlignment = StringAlignment.Center
        gr.DrawString(str, labelFont, lineBrush, left + 4, top - 1.25F, alignString)
    End Sub

    ' return length of the part of the string that fits the width
    Private Function GetFittingLength(
            ByVal gr As Graphics,
            ByVal font As Font,
            ByVal maxWidth As Single,
            ByVal str As String
        ) As Integer

        ' Empty text gives 0, so callers draw nothing and keep an empty remainder.
        If (str = String.Empty) Then Return 0

        ' Returns how many leading characters fit in maxWidth, cutting only at break points, so
        ' the break character itself stays on the line.
        Dim length, lastBreak, pos As Integer
        Dim textWidth As Single = 0

        Dim x As Integer
        pos = 0

        ' line wrap characters
        Dim breakAfter As String = "_-/\.,;:|?!])}>"
        ' Each scan stops on a breakAfter character, or just before a breakBefore character or a
        ' CR or LF.
        Dim breakBefore As String = "[({< "
        Dim lineBreak As String = vbCrLf

        lastBreak = 0
        ' The last index, not the count; pos and the returned value pos + 1 are measured against
        ' it.
        length = str.Length - 1

        While textWidth <= maxWidth

            ' The last cut that fitted; for "ab cd ef", the first pass stops at pos 1 ("ab") and
            ' the second at pos 4 ("ab cd").
            lastBreak = pos

            For x = pos + 1 To length
                pos = x
                ' break after punctuation, before an opening bracket, a space or a line end
                If breakAfter.IndexOf(str.Chars(x)) >= 0 OrElse (x < length AndAlso (breakBefore.IndexOf(str.Chars(x + 1)) >= 0 OrElse lineBreak.IndexOf(str.Chars(x + 1)) >= 0)) Then
                    Exit For
                End If
            Next x

            ' Measures the prefix through pos; if "ab cd" is too wide, the function returns
            ' lastBreak + 1 = 2, and the caller trims the rest to "cd ef".
            textWidth = gr.MeasureString(Left(str, pos + 1), font).Width

            ' long word issue
            If (lastBreak = 0 AndAlso textWidth > maxWidth) Then Return pos + 1

            ' break at CR/LF (must go before space check)
            If pos < length AndAlso textWidth <= maxWidth AndAlso lineBreak.IndexOf(str.Chars(pos + 1)) >= 0 Then Return pos + 1

            ' too wide, return last break
            If (textWidth > maxWidth) Then Return lastBreak + 1

            ' reached end of string
            If (pos = length) Then Return pos + 1

        End While
        ' A first word wider than maxWidth is returned whole, so it can overflow the field instead
        ' of splitting mid-word.
        Return pos + 1

    End Function

End Class
