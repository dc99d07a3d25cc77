' Exports chosen customer records from the XML customer store to a vCard (VCF) file, writing one
' vCard per id found; failures are logged rather than thrown.
Imports System.IO
Imports LibraryGlobal.ErrorListMgnt
Imports LibraryGlobal.FileMgnt
Imports LibraryGlobal.LogEventManagement
Imports LibraryGlobal.XmlDataMgnt
Imports LibraryOfficeConverter
Imports LibraryTool
Imports Thought.vCards
Imports Outlook = Microsoft.Office.Interop.Outlook


Partial Public Module ClassContactMgnt

    Partial Public Class ClassContactDB
        Inherits XmlMgnt

#Region "Methods VCF"
        ''' <summary>
        ''' Returns True only when every id has been processed; it returns False for missing input
        ''' or when any exception is caught.
        ''' </summary>
        Public Function SaveVCardNodes(idList As Collection, fileName As String, Optional ByVal includeImage As Boolean = False) As Boolean
			Dim result As Boolean = False
			Dim fileStream As StreamWriter = Nothing

			Try
				' A null or empty id list, or an empty file name, exits before any file is
				' created.
				If idList Is Nothing Or Len(fileName) <= 0 Then
					Exit Function
				End If
				If idList.Count <= 0 Then
					Exit Function
				End If

				' False makes the writer overwrite any existing file rather than append to it.
				fileStream = New StreamWriter(fileName, False)

				If fileStream Is Nothing Then
					AddError(InfoLabel & "- creating VCF file operation failed.|" & fileName, False, False, True, True, TypeOfLog.Error)
					Exit Function
				End If

				For Each id As String In idList
					Dim node As Xml.XmlNode = FindElement(XmlCustomerPath, XmlCustomer, "id", id)
					' Ids with no matching customer node are skipped without error, so the result
					' can still be True.
					If node IsNot Nothing Then
						Dim contact As New ClassContactView(Me, node, logActivity)
						If contact IsNot Nothing Then
							fileStream.WriteLine(contact.GetBasicVCard(includeImage))
						End If
						contact = Nothing
						node = Nothing
					End If
				Next
				result = True

			Catch ex As Exception
				AddError(InfoLabel & "- exporting node list to VCF operation failed: " & fileName & "|" & ex.Message, False, False, True, True, TypeOfLog.Error)

			Finally
				' The writer is closed even after an exception, so a partly written file can stay
				' on disk.
				If fileStream IsNot Nothing Then
					fileStream.Close()
				End If
				fileStream = Nothing
			End Try

			Return result
		End Function
#End Region


	End Class

End Module
