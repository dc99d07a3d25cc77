Namespace LibraryGlobal

    ''' <summary>Picture box helpers: an image from bytes, a picture chosen from a file.</summary>
    Public Module GraphicsMgnt

        ''' <summary>Image of the bytes of an image file (the bytes are not kept open).</summary>
        Friend Function ImageFromBytes(theData As Byte()) As Image
            Using theStream As New MemoryStream(theData)
                Using theImage As Image = Image.FromStream(theStream)
                    Return New Bitmap(theImage)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Shows the image of theData in a picture box and keeps the bytes in its Tag as Base64 (no data: the picture box is emptied);
        ''' True when an image is shown.
        ''' </summary>
        Public Function SetImageFromByte(thePicture As PictureBox, theData As Byte()) As Boolean
            Try
                If thePicture Is Nothing Then Return False
                thePicture.ImageLocation = Nothing
                thePicture.Image = Nothing
                thePicture.Tag = Nothing
                If theData Is Nothing OrElse theData.Length = 0 Then Return False
                thePicture.Image = ImageFromBytes(theData)
                thePicture.Tag = Convert.ToBase64String(theData)
                Return True
            Catch ex As Exception
                ErrorListMgnt.AddError("GraphicsMgnt- displaying image from data operation failed.|" & ex.Message)
            End Try
            Return False
        End Function

        ''' <summary>Asks a picture file and shows it in a picture box (see ThumbnailOfFile.LoadLogoFromFile); True when loaded.</summary>
        Public Function LoadThumbnailFromFile(thePicture As PictureBox, traceActivity As Boolean, theOwner As Object) As Boolean
            Return New ThumbnailOfFile(theOwner, traceActivity).LoadLogoFromFile(thePicture, Nothing)
        End Function

        ''' <summary>Loads a picture file chosen by the user into a picture box.</summary>
        Public Class ThumbnailOfFile

            ''' <summary>New loader.</summary>
            Public Sub New(theOwner As Object, traceActivity As Boolean)
            End Sub

            ''' <summary>
            ''' Asks a picture file (theTitle as the title of the question) and shows it: the picture box takes its image, its path
            ''' (ImageLocation) and its bytes in Base64 (Tag). True when loaded, False when cancelled or not a picture.
            ''' </summary>
            Public Function LoadLogoFromFile(thePicture As PictureBox, theTitle As String) As Boolean
                Try
                    If thePicture Is Nothing Then Return False
                    Dim theFile As String = DialogMgnt.DialogFileOpen(DialogMgnt.GuiLabel(27, "Pictures") & " (*.png;*.jpg;*.jpeg;*.gif;*.bmp)|*.png;*.jpg;*.jpeg;*.gif;*.bmp|" &
                                                                       DialogMgnt.GuiLabel(3, "All files") & " (*.*)|*.*", "png", Nothing, theTitle)
                    If Len(theFile) <= 0 Then Return False
                    Dim theData As Byte() = File.ReadAllBytes(theFile)
                    ' The location first: Mono starts loading it at once and shows a placeholder meanwhile.
                    thePicture.ImageLocation = theFile
                    thePicture.Image = ImageFromBytes(theData)
                    thePicture.Tag = Convert.ToBase64String(theData)
                    Return True
                Catch ex As Exception
                    ErrorListMgnt.AddError("ThumbnailOfFile- loading picture from file operation failed.|" & ex.Message)
                End Try
                Return False
            End Function

        End Class

    End Module

End Namespace
