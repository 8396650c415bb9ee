' Shows one voucher file inside a PDF viewer control that the form creates itself and places into
' Panel1, either as an embedded child filling its host or as a maximized window. Callers pass a
' path to ShowVoucher, which closes any previous document, loads the file, restores a zoom fixed
' on the first successful load, jumps to the last page and then sets the toolbar state through
' ShowControls. Toolbar buttons, Enter in the page boxes and the PageUp, PageDown, Ctrl+Plus and
' Ctrl+Minus keys all lead to the same page and zoom helpers, which act only while the viewer is
' visible. A PageChanged subscription keeps the current page box in step and is removed when the
' form closes.
Imports System.IO

''' <summary>
''' Anzeige eines Beleges. Die Datei kommt als Parameter, da es verschiedene Möglichkeiten gibt,
''' an die Datei (lokales einlesen aus Pdf-Ordner oder über MDE-Webservice geholt) zu gelangen.
''' </summary>
Friend Class frmVoucher

	''' <summary>
	''' Created in the constructor and reused for every voucher shown in this form; ShowVoucher
	''' closes its document before loading the next one.
	''' </summary>
	Dim _pdfViewer As GdPicture14.GdViewer = Nothing
	''' <summary>
	''' Zero means no document has loaded yet. The first successful load stores the fit-to-viewer
	''' zoom here, and later loads reset to it, so a zoom changed by the user does not carry over to
	''' the next voucher.
	''' </summary>
	Dim _originalZoom As Double = 0

	Friend Sub New(shownWithinForm As Boolean)
		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

		' Erstellt die Buttons (toolstrip) PDF viewer
		ToolStripButtonPreviousPage.Image = GUI.Resources.Images32.PreviousRecord
		ToolStripButtonNextPage.Image = GUI.Resources.Images32.NextRecord
		ToolStripButtonZoomOut.Image = GUI.Resources.Images32.ZoomOut
		ToolStripButtonZoomIn.Image = GUI.Resources.Images32.ZoomIn
		ToolStripButtonPrintPDF.Image = GUI.Resources.Images32.Print

        ' An embedded form must have TopLevel False before a host can add it as a child control;
        ' docking fill and no border let it occupy the host area.
        Select Case shownWithinForm
			Case True
					TopLevel = False
					Me.Dock = DockStyle.Fill
					FormBorderStyle = Windows.Forms.FormBorderStyle.None
			Case False
				Me.TopLevel = True
					WindowState = Windows.Forms.FormWindowState.Maximized
		End Select

		' With KeyPreview the form receives keys before the focused control, so the page and zoom
		' shortcuts work even while the viewer or a page box has focus.
		Me.KeyPreview = True

		' The viewer control comes from the add-on object rather than the form layout, so it is
		' added to Panel1 in code here.
		Dim pdfAddOns As New Ixnovia.Formats.PDF.Reader.AddOns.PDFAddOns
		_pdfViewer = pdfAddOns.PDFViewer

		_pdfViewer.BorderStyle = BorderStyle.FixedSingle
		_pdfViewer.CausesValidation = False

		Panel1.Controls.Add(_pdfViewer)

		ToolStripGdViewer.Renderer = FormsStandards.CreateToolStripRenderer()
		' On Mono a ToolStripTextBox lays out at no width; the page boxes keep the designer's width this way.
		ToolStripTextBoxCurrentPageNo.TextBox.MinimumSize = New Size(40, 0)
		ToolStripTextBoxPageCount.TextBox.MinimumSize = New Size(40, 0)

        ' Attached in code because the viewer is created at runtime; the matching RemoveHandler is
        ' in FormClosing.
        AddHandler _pdfViewer.PageChanged, AddressOf _PDFViewer_PageChanged

    End Sub

    Private Sub FrmVoucher_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
		RemoveHandler _pdfViewer.PageChanged, AddressOf _PDFViewer_PageChanged

		If _pdfViewer IsNot Nothing Then
			_pdfViewer.CloseDocument()
		End If
	End Sub

	Private Sub FrmPDFViewer_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
		' Each shortcut marks the key handled so the focused control does not also process it. The
		' zoom shortcuts require Control as the only modifier, so Ctrl+Shift+Plus is ignored.
		e.Handled = False

		If e.KeyCode = Keys.PageUp Then 'pageUp
			e.Handled = True
			ShowPreviousPage()
		End If

		If e.KeyCode = Keys.PageDown Then 'pageDown
			e.Handled = True
			ShowNextPage()
		End If

		If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.Oemplus Then 'strg +
			e.Handled = True
			ZoomIn()
		End If

		If e.Modifiers = Keys.Control AndAlso e.KeyCode = Keys.OemMinus Then 'strg -
			e.Handled = True
			ZoomOut()
		End If
	End Sub

	Private Sub ToolStripTextBoxCurrentPageNo_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStripTextBoxCurrentPageNo.KeyDown
		e.Handled = False
		If e.KeyCode = 13 OrElse e.KeyCode = Keys.Return Then '13 = Return/Enter
			e.Handled = True
			ShowPage()
		End If
	End Sub

	''' <summary>Enter in the page count shows the last page, through the same checks as a typed page number.</summary>
	Private Sub ToolStripTextBoxPageCount_KeyDown(sender As Object, e As KeyEventArgs) Handles ToolStripTextBoxPageCount.KeyDown
		e.Handled = False
		If e.KeyCode = Keys.Return Then
			e.Handled = True
			' Copying the count into the current page box reuses ShowPage unchanged; on page 5 of
			' 5, Enter here does nothing because the page is already current.
			ToolStripTextBoxCurrentPageNo.Text = ToolStripTextBoxPageCount.Text
			ShowPage()
		End If
	End Sub

	Private Sub ToolStripButtonPreviousPage_Click(sender As Object, e As EventArgs) Handles ToolStripButtonPreviousPage.Click
		ShowPreviousPage()
	End Sub

	Private Sub ToolStripButtonNextPage_Click(sender As Object, e As EventArgs) Handles ToolStripButtonNextPage.Click
		ShowNextPage()
	End Sub

	Private Sub ToolStripButtonZoomOut_Click(sender As Object, e As EventArgs) Handles ToolStripButtonZoomOut.Click
		ZoomOut()
	End Sub

	Private Sub ToolStripButtonZoomIn_Click(sender As Object, e As EventArgs) Handles ToolStripButtonZoomIn.Click
		ZoomIn()
	End Sub

	Private Sub ToolStripButtonPrintPDF_Click(sender As Object, e As EventArgs) Handles ToolStripButtonPrintPDF.Click
		' Printing is offered only while a document is displayed; after an empty or failed load
		' the viewer is hidden.
		If _pdfViewer.Visible = True Then
			_pdfViewer.PrintDialog()
		End If
	End Sub

	''' <summary>
	''' Das Ereigniss "PageChanged wird ausgelöst wenn eine Seite angezeigt wird. 
	''' Wenn die erste Seite im Dokument angezeigt wird, wie es beim anzeigen passiert
	''' passiert das Ereigniss bei jedem Dokument, also wird gearbeitet wenn das 
	''' Dokument angezeigt wird.
	''' </summary>
    Private Sub _PDFViewer_PageChanged()
        ' The box is only updated while a document is shown.
        If _pdfViewer.Visible Then

            ToolStripTextBoxCurrentPageNo.Text = _pdfViewer.CurrentPage.ToString
        End If

    End Sub

	Private Sub ShowControls()
		' Everything is first disabled and then re-enabled only when a document is displayed, so a
		' failed load leaves the toolbar inactive and shows the label with the text set by
		' ShowVoucher.
		ToolStripButtonNextPage.Enabled = False
		ToolStripButtonPreviousPage.Enabled = False
		ToolStripTextBoxCurrentPageNo.Enabled = False
		ToolStripTextBoxPageCount.Enabled = False
		ToolStripButtonPrintPDF.Enabled = False
		ToolStripButtonZoomIn.Enabled = False
		ToolStripButtonZoomOut.Enabled = False
		ToolStripLabel2.Enabled = False
		ToolStripLabel3.Enabled = False
		ToolStripLabel4.Enabled = False

		If _pdfViewer.Visible Then
			ToolStripButtonNextPage.Enabled = True
			ToolStripButtonPreviousPage.Enabled = True
			ToolStripTextBoxCurrentPageNo.Enabled = True
			ToolStripTextBoxPageCount.Enabled = True
			ToolStripButtonPrintPDF.Enabled = True
			ToolStripButtonZoomIn.Enabled = True
			ToolStripButtonZoomOut.Enabled = True
			ToolStripLabel2.Enabled = True
			ToolStripLabel3.Enabled = True
			ToolStripLabel4.Enabled = True
		Else
			LabelGdViewer.Visible = True
		End If
	End Sub

	Private Sub ShowPage()
		' The checks run in order and stop at the first failure: viewer hidden, text not an
		' integer, number beyond PageCount, or page already current. With 5 pages on page 2,
		' typing 4 displays page 4, typing 9 or x shows Message0182 with the typed text, and
		' typing 2 does nothing.
		Dim ok As Boolean = True

		Dim page As Integer = 0

		If _pdfViewer.Visible = False Then
			ok = False
		End If

		If ok Then
			If Integer.TryParse(ToolStripTextBoxCurrentPageNo.Text, page) = False Then
				ok = False
				Converter.Messenger.Message(MessageStrings.Message0182).Show(ToolStripTextBoxCurrentPageNo.Text)
			End If
		End If

		If ok Then
            ' The text is known to parse at this point, so CInt yields the same value TryParse
            ' produced.
            If CInt(ToolStripTextBoxCurrentPageNo.Text) > _pdfViewer.PageCount Then
                ok = False
                Converter.Messenger.Message(MessageStrings.Message0182).Show(ToolStripTextBoxCurrentPageNo.Text)
            End If
        End If

        If ok Then
            If CInt(ToolStripTextBoxCurrentPageNo.Text) = _pdfViewer.CurrentPage Then
                ok = False
            End If
        End If

        If ok Then
            Try
                _pdfViewer.DisplayPage(CInt(ToolStripTextBoxCurrentPageNo.Text))

            Catch ex As Exception
                ' Viewer exceptions are reported with message and stack trace instead of
                ' propagating out of the event handler.
                Converter.Messenger.Message(MessageStrings.Message0181).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")
            End Try
        End If
    End Sub


	Private Sub ShowPreviousPage()
		If _pdfViewer.Visible Then
			' The lower bound is checked here, so on page 1 the request is silently ignored.
			If _pdfViewer.CurrentPage > 1 Then
				Try
					_pdfViewer.DisplayPreviousPage()

				Catch ex As Exception
					Converter.Messenger.Message(MessageStrings.Message0181).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")
				End Try
			End If
		End If
	End Sub

	Private Sub ShowNextPage()
		If _pdfViewer.Visible Then
			' Upper bound counterpart: on page 5 of 5 nothing happens.
			If _pdfViewer.CurrentPage < _pdfViewer.PageCount Then
				Try
					_pdfViewer.DisplayNextPage()

				Catch ex As Exception
					Converter.Messenger.Message(MessageStrings.Message0181).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")
				End Try
			End If
		End If
	End Sub

	Private Sub ZoomOut()
		If _pdfViewer.Visible Then
			Try
				' The size of each zoom step is decided by the viewer; the next ShowVoucher resets
				' the zoom to _originalZoom.
				_pdfViewer.ZoomOUT()

			Catch ex As Exception
				Converter.Messenger.Message(MessageStrings.Message0181).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")
			End Try
		End If
	End Sub

	Private Sub ZoomIn()
		If _pdfViewer.Visible Then
			Try
				_pdfViewer.ZoomIN()

			Catch ex As Exception
				Converter.Messenger.Message(MessageStrings.Message0181).Show($"{ex.Message}{vbCrLf}{ex.StackTrace}")
			End Try
		End If
	End Sub

	''' <param name="voucherPath">Muss einen Pfad auf eine PDF-Datei enthalten.</param>
    Friend Sub ShowVoucher(voucherPath As String)
        Dim ok As Boolean = True

        If _pdfViewer IsNot Nothing Then
            ' Closing first means an empty or failed load never leaves the previous voucher's
            ' pages in the viewer.
            _pdfViewer.CloseDocument()
        End If

        ' An empty path means no voucher exists for the selection; the label replaces the viewer
        ' and ShowControls then disables the toolbar.
        If ok AndAlso voucherPath = "" Then
            ok = False
            LabelGdViewer.Visible = True
            LabelGdViewer.Text = "Zur ausgewählten Rechnung gibt es keinen Beleg."
            _pdfViewer.Visible = False

        End If

        If ok Then
            _pdfViewer.Visible = True
            LabelGdViewer.Visible = False

            Dim docSet As GdPicture14.GdPictureStatus
            Try
                ' Exceptions are mapped to GenericError so the single status check below handles
                ' thrown and returned failures alike.
                docSet = _pdfViewer.DisplayFromFile(voucherPath) 'Die Datei muss in einem Pfadordner abgelegt sein. So wie in FTP-Export vorbereitet.
            Catch ex As Exception
                docSet = GdPicture14.GdPictureStatus.GenericError
            End Try

            If docSet <> GdPicture14.GdPictureStatus.OK Then
                ok = False
                _pdfViewer.Visible = False
                LabelGdViewer.Visible = True
                LabelGdViewer.Text = $"Der Beleg {vbCrLf}{voucherPath}{vbCrLf}kann nicht angezeigt werden.{vbCrLf}Er wird ggf. außerhalb der EM3 geöffnet.{vbCrLf}Wenn nicht, prüfen Sie bitte, ob die Datei beschädigt ist und verständigen Sie ggf. die ixnovia-Kundenbetreuung."

                ' Only a failed non-PDF file is handed to the program associated with it in the
                ' operating system. GetExtension includes the dot, and ToLower makes .PDF count as
                ' PDF too. Example: a failed scan.tif is launched externally, while a failed
                ' invoice.pdf only shows the label.
                If Path.GetExtension(voucherPath).ToLower <> ".pdf" Then
                    Try
                        If voucherPath <> "" Then
                            Process.Start(voucherPath)
                        End If

                    Catch ex As Exception
                        Converter.Messenger.Message(MessageStrings.Message0181).Show($"Dateiname: {voucherPath}{vbCrLf}{ex.Message}")
                    End Try
                End If
            End If
        End If

        If ok Then
            ' Reached only after a successful load, so PageCount describes the new document.
            ToolStripTextBoxPageCount.Text = _pdfViewer.PageCount.ToString

            ToolStripTextBoxCurrentPageNo.Text = _pdfViewer.CurrentPage.ToString

            ' Erster Aufruf: In _originalZoom steht 0, daher wird der Zoom an den Viewer angepasst.
            ' In _originalZoom wird der Zoomwert gespeichert.
            If _originalZoom = 0 Then
                _pdfViewer.SetZoomFitViewer()
                _originalZoom = _pdfViewer.Zoom
            End If

            ' Nächste und weitere Aufrufe: Der in _originalZoom gespeicherte Zoom Wert wird zugewiesen.
            If _pdfViewer.Zoom <> _originalZoom Then
                _pdfViewer.Zoom = _originalZoom
            End If

            ' The last page is shown after the zoom is set, so a multi-page voucher opens at its
            ' final page. The current page box was filled before this step, and PageChanged
            ' updates it if the viewer raises the event for this move.
            _pdfViewer.DisplayLastPage()

        End If

        ' Runs on every path, including empty and failed loads, so the toolbar state always
        ' matches the viewer's visibility.
        ShowControls()
    End Sub

End Class
