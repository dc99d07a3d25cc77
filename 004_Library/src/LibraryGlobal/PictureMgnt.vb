Namespace LibraryGlobal

    ''' <summary>Image conversions.</summary>
    Public Module PictureMgnt

        ''' <summary>Conversions between image files, images and Base64 texts.</summary>
        Public Class ImageConvert

            ''' <summary>Base64 text of the content of a file, Nothing when the file is missing.</summary>
            Public Function FileToBase64String(theFile As String) As String
                Try
                    If Len(theFile) <= 0 OrElse Not File.Exists(theFile) Then Return Nothing
                    Return Convert.ToBase64String(File.ReadAllBytes(theFile))
                Catch ex As Exception
                    ErrorListMgnt.AddError("ImageConvert- reading file to Base64 operation failed: " & theFile & "|" & ex.Message)
                End Try
                Return Nothing
            End Function

            ''' <summary>Image of a Base64 text, Nothing when it is empty or not an image.</summary>
            Public Function ImageFromBase64String(theValue As String) As Image
                Try
                    If Len(theValue) <= 0 Then Return Nothing
                    Return GraphicsMgnt.ImageFromBytes(Convert.FromBase64String(theValue))
                Catch ex As Exception
                    ErrorListMgnt.AddError("ImageConvert- reading image from Base64 operation failed.|" & ex.Message)
                End Try
                Return Nothing
            End Function

        End Class

    End Module

End Namespace
