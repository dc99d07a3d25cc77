' Paints a grip image onto the splitter bar of nine horizontal split containers on the address
' book form. Each paint holds the splitter width at 9 pixels and then, when the global "Splitter"
' preference is on, draws the image centred along the bar. Any failure is logged rather than
' thrown.
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting

Imports LibraryGlobal.Document
Imports LibraryGlobal.Metrics
Imports LibraryOfficeConverter
Imports System.Net.Mail
Imports LibraryGlobal

Partial Public Class AddressBookForm
	Inherits Form


#Region "Splitter = horizontal"


	Private Sub SplitHorizontal_Paint(sender As Object, e As PaintEventArgs) Handles _
			SplitContainerCompanyMetric.Paint, _
			SplitContainerInvoiceMetric.Paint, _
			SplitContainerProspectMetric.Paint, _
			SplitContainerProductMetric.Paint, _
			SplitContainerCompanyData.Paint, _
			SplitContainerInvoiceData.Paint, _
			SplitContainerContactData.Paint, _
			SplitContainerContactMetric.Paint, _
			SplitContainerProductData.Paint

		Try

			Dim sp As SplitContainer = sender

			' The width is set only when it differs, so repeated paints don't keep reassigning it.
			If sp.SplitterWidth <> 9 Then
				sp.SplitterWidth = 9
			End If

			If PreferencesMgnt.GetPreferences("Splitter", True, "Global") Then

				' The Using block disposes the fetched resource image once it has been drawn.
				Using img As Image = My.Resources.SplitHorizontal
				Dim imgarea As Point = sp.SplitterRectangle.Location
				' The division yields a Double that is rounded when stored. With X at 0, a
				' 400-pixel bar and a 31-pixel image give 184.5, which banker's rounding stores as
				' 184.
				imgarea.X += (sp.SplitterRectangle.Width - img.Width) / 2

				Dim imgRect As New Rectangle With {
					.Location = imgarea,
					.Size = img.Size
				}

				'Draw Image
				e.Graphics.DrawImage(img, imgRect, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel)
				End Using
			End If

		Catch ex As Exception
			' The exception message follows the pipe, and painting simply ends.
			ErrorListMgnt.AddError("AddressBookDlg- painting horizontal splitter content operation failed.|" & ex.Message, False, False, True, True, LogEventManagement.TypeOfLog.Error)
		End Try

	End Sub

	Private Sub SplitHorizontal_Resize(sender As Object, e As EventArgs) Handles _
			SplitContainerCompanyMetric.Resize, _
			SplitContainerInvoiceMetric.Resize, _
			SplitContainerProspectMetric.Resize, _
			SplitContainerProductMetric.Resize, _
			SplitContainerCompanyData.Resize, _
			SplitContainerInvoiceData.Resize, _
			SplitContainerContactData.Resize, _
			SplitContainerContactMetric.Resize, _
			SplitContainerProductData.Resize

	End Sub

#End Region


End Class
