Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Galtarix.SeparatorSheet.Forms

Partial Class frmMain

    ' Patch code geometry in twips: narrow bars and the spaces between bars are 0.08 inch, wide
    ' bars 0.2 inch, and every bar is 2.5 inches long, parallel to the sheet's leading edge.
    Private Const m_narrowTwips As Single = 115.2F
    Private Const m_wideTwips As Single = 288.0F
    Private Const m_barLengthTwips As Single = 3600.0F
    Private Const m_marginTwips As Single = 720.0F
    Private Const m_barcodeWidthTwips As Single = 5040.0F
    Private Const m_barcodeHeightTwips As Single = 1296.0F

    ''' <summary>
    ''' The bars of a patch code from the leading edge on: True for a wide bar, False for a narrow
    ''' one. patchCodeNone has none.
    ''' </summary>
    Private Shared Function PatchBars(ByVal patch As PatchCode) As Boolean()
        Select Case patch
            Case PatchCode.patchCode1 : Return New Boolean() {True, True, False, False}
            Case PatchCode.patchCode2 : Return New Boolean() {True, False, False, True}
            Case PatchCode.patchCode3 : Return New Boolean() {True, False, True, False}
            Case PatchCode.patchCode4 : Return New Boolean() {False, True, True, False}
            Case PatchCode.patchCode6 : Return New Boolean() {False, False, True, True}
            Case PatchCode.patchCodeT : Return New Boolean() {False, True, False, True}
            Case Else : Return New Boolean() {}
        End Select
    End Function

    ''' <summary>
    ''' A length in twips as hundredths of an inch, rounded to whole printer dots so that bars and
    ''' spaces keep their widths at the printer's resolution.
    ''' </summary>
    Private Function TwipsToDots(ByVal twips As Single, ByVal dpi As Single) As Single
        Return PixelsToInches(Math.Max(1, Math.Round(InchesToPixels(TwipsToInches(twips), dpi))), dpi)
    End Function

    ''' <summary>
    ''' Draws one orientation of the sheet on the page: the bars of the patch code chosen in
    ''' cboPatch along the edge that leads into the scanner (the top for portrait, the right-hand
    ''' edge for landscape), then the texts of the batch class and form type and the barcode.
    ''' Document sheets draw both orientations on one page, so their landscape texts are set to
    ''' the far end of the turned page, clear of the portrait texts. The sheet is drawn in
    ''' hundredths of an inch on an image of the page at the device's resolution, which is then
    ''' put on the page: Mono's GDI+ places text on a printer page in other units than shapes.
    ''' </summary>
    Private Sub PrintPatchCode(ByVal e As PrintPageEventArgs, ByVal orientation As Orientation)
        Dim dpi As Single = e.Graphics.DpiX
        Using page As New Bitmap(CInt(InchesToPixels(e.PageBounds.Width, dpi)), CInt(InchesToPixels(e.PageBounds.Height, dpi)))
            page.SetResolution(dpi, dpi)
            Using g As Graphics = Graphics.FromImage(page)
                g.PageUnit = GraphicsUnit.Pixel
                g.ScaleTransform(dpi / 100, dpi / 100)
                PrintPatchCode(g, e.PageBounds.Width, e.PageBounds.Height, dpi, orientation)
            End Using
            e.Graphics.DrawImage(page, New RectangleF(0, 0, e.PageBounds.Width, e.PageBounds.Height))
        End Using
    End Sub

    ''' <summary>
    ''' Draws the sheet on g, whose units are hundredths of an inch on a page of that size, with
    ''' bars rounded to whole dots of dpi.
    ''' </summary>
    Private Sub PrintPatchCode(ByVal g As Graphics, ByVal width As Single, ByVal height As Single, ByVal dpi As Single, ByVal orientation As Orientation)
        If orientation = Orientation.Landscape Then
            g.TranslateTransform(width, 0)
            g.RotateTransform(90)
            Dim turned As Single = width
            width = height
            height = turned
        End If

        Dim margin As Single = TwipsToInches(m_marginTwips)

        ' The bars, centered along the leading edge.
        Dim patch As PatchCode = PatchCode.patchCodeNone
        If cboPatch.SelectedIndex <> -1 Then
            patch = CType(TypeDescriptor.GetConverter(GetType(PatchCode)).ConvertFrom(cboPatch.Text), PatchCode)
        End If
        Dim barLength As Single = TwipsToInches(m_barLengthTwips)
        Dim y As Single = margin
        For Each wide As Boolean In PatchBars(patch)
            Dim barWidth As Single = TwipsToDots(If(wide, m_wideTwips, m_narrowTwips), dpi)
            g.FillRectangle(Brushes.Black, (width - barLength) / 2, y, barLength, barWidth)
            y += barWidth + TwipsToDots(m_narrowTwips, dpi)
        Next

        Dim printer As New Printer(g, width / 2)
        printer.PrintCenter(cboPatch.Text, m_font14, y)
        printer.PrintCenter(If(orientation = Orientation.Portrait, My.Resources.strPortraitFeed, My.Resources.strLandscapeFeed), m_font10, y)

        ' The texts, centered, or for a document sheet's landscape half ending at the far edge.
        Dim right As Boolean = IsDocumentSeparatorSheet() AndAlso orientation = Orientation.Landscape
        Dim position As Single = If(right, width - margin, width / 2)
        printer = New Printer(g, position)
        Dim print As PrintDelegate = If(right, New PrintDelegate(AddressOf printer.PrintRight), New PrintDelegate(AddressOf printer.PrintCenter))
        y += margin / 2

        Dim batch As BatchClassComboBoxItem = TryCast(cboBatch.SelectedItem, BatchClassComboBoxItem)
        Dim form As FormClassComboBoxItem = Nothing
        Dim caption As String = Nothing
        If IsBatchSeparatorSheet() Then
            print(My.Resources.strNewBatchFollows, m_font16BoldItalic, y)
            caption = batch.ToString()
        Else
            ' Print all forms: page n of the job shows the n-th form type, which follows the
            ' none and all-forms entries; the preview shows the first.
            Dim index As Integer = cboForm.SelectedIndex
            If index = 1 Then index = If(m_printing, m_nCurrentPage, 1) + 1
            If index < cboForm.Items.Count Then form = TryCast(cboForm.Items(index), FormClassComboBoxItem)
            If form IsNot Nothing AndAlso form.FormType IsNot Nothing Then
                print(My.Resources.strNewFormFollows, m_font16BoldItalic, y)
                caption = form.FormType
            Else
                print(My.Resources.strNewDocumentFollows, m_font16BoldItalic, y)
            End If
        End If

        print(My.Resources.strBatchClass, m_font10, y)
        print(batch.ToString(), m_font16, y)
        print(String.Format(My.Resources.strLastPublishedOn, batch.LastPublished), m_font8, y)
        If IsDocumentSeparatorSheet() Then
            print(My.Resources.strFormType, m_font10, y)
            If caption IsNot Nothing Then
                print(form.FormType, m_font16, y)
                print(form.DocumentClass, m_font10, y)
            Else
                print(My.Resources.strNone, m_font16, y)
            End If
        End If

        If caption IsNot Nothing Then
            Dim barcodeWidth As Single = TwipsToInches(m_barcodeWidthTwips)
            Dim barcodeHeight As Single = TwipsToInches(m_barcodeHeightTwips)
            Dim left As Single = If(right, position - barcodeWidth, position - barcodeWidth / 2)
            y += margin / 4
            SetBarcodeCaption(TruncateCaption(caption))
            barcode.PrintBarcode(g, InchesToTwips(left), InchesToTwips(y), InchesToTwips(barcodeWidth), InchesToTwips(barcodeHeight))
            y += barcodeHeight
            print(String.Format(My.Resources.strTypeBarcode, My.Resources.strCode128), m_font8, y)
        End If

        y += margin / 2
        print(My.Resources.strSeparatorSheetDescription, m_font8, y)
        print(String.Format(My.Resources.strPrintedOn, DateTime.Now), m_font8, y)
    End Sub

End Class
