Imports System.IO

Module mdTSImageHandlers
    Public Structure TSImageStruct
        Dim ImageID As UShort
        Dim Image As Bitmap
        Dim ImagePath As String
    End Structure
    Public Function LoadImage(ByRef Images As List(Of TSImageStruct), ByVal FilePath As String) As UShort
        Dim ia As UInt16
        Dim Struct As TSImageStruct

        'Create the list if it hasn't been created yet
        If IsNothing(Images) Then
            Images = New List(Of TSImageStruct)
        End If

        'Check if this bitmap has already been loaded or not
        If Images.Count > 0 Then
            For Each Struct In Images
                ' Duplicates are matched only by the exact path string. The same file reached by a
                ' differently written path loads again under a new ID.
                If Struct.ImagePath = FilePath Then
                    'Image already exists, we just need to return its ID
                    Return Struct.ImageID
                End If

            Next
        End If

        'Get the next new image ID
        ia = GetNextImageID(Images)

        Try
            'Add the image to the list
            Dim fs As New FileStream(FilePath, FileMode.Open, FileAccess.Read)
            Dim tmpBitmap As Bitmap = CType(Bitmap.FromStream(fs), Bitmap)

            'Create a new image struct
            Struct = New TSImageStruct
            Struct.Image = New Bitmap(CType(tmpBitmap, Image))
            ' Closed only now: a JPEG or GIF is read from the stream when it is copied.
            fs.Close()
            ' At 96 dpi, DrawImage calls without a size draw at the pixel size, as the slider in
            ' MakeBarImage does.
            Struct.Image.SetResolution(96, 96)
            Struct.ImageID = ia
            Struct.ImagePath = FilePath

            'Add item to the list
            Images.Add(Struct)

            Return ia

        Catch ex As Exception
            Return 0
        End Try

    End Function

    Public Function AddImage(ByRef Images As List(Of TSImageStruct), ByVal Image As Bitmap) As UShort
        Dim Struct As TSImageStruct
        Dim Bitmap As Bitmap
        Dim ImageID As UInt16

        'Get the next image ID
        ImageID = GetNextImageID(Images)

        'Create a new struct
        Struct = New TSImageStruct
        Struct.ImageID = ImageID
        ' AddImage stores no ImagePath, so LoadImage never matches an added image by path.
        Bitmap = CType(Image.Clone, Bitmap)
        Struct.Image = Bitmap
        Images.Add(Struct)

        Return ImageID

    End Function

    Public Function CopyImage(ByRef Images As List(Of TSImageStruct), ByVal ImageID As UShort) As UShort
        '*******************************************
        '*** Find the source image being copied ***
        '*******************************************
        For Each Struct As TSImageStruct In Images
            If Struct.ImageID = ImageID Then
                '*******************************************************************
                '*** Copy the image struct, but neglect to clone the bitmap image**
                '*******************************************************************
                Dim NewID As UShort = GetNextImageID(Images)
                Dim NewStruct As New TSImageStruct

                ' Both entries point to one Bitmap object, so pixel changes or disposal through
                ' either ID affect the other.
                NewStruct.Image = Struct.Image
                NewStruct.ImagePath = Struct.ImagePath
                NewStruct.ImageID = NewID
                Images.Add(NewStruct)

                Return NewID
            End If

        Next

        Return 0
    End Function

    Public Function GetImage(ByRef Images As List(Of TSImageStruct), ByVal ImageID As UShort) As Bitmap
        'Returns the Bitmap image of the specified image

        For Each Struct As TSImageStruct In Images
            If Struct.ImageID = ImageID Then
                ' The caller gets its own clone and may dispose it. Images must not be Nothing
                ' here.
                Return CType(Struct.Image.Clone, Bitmap)
            End If

        Next

        Return Nothing

    End Function

    Public Function GetImageStruct(ByRef Images As List(Of TSImageStruct), ByVal ImageID As UShort) As TSImageStruct
        'Returns the Struct for the specified image

        Dim Struct As TSImageStruct

        ' When nothing is found, the default struct is returned, with ImageID 0 and no Image.
        If IsNothing(Images) Then
            Return Struct
        End If

        For Each Struct1 As TSImageStruct In Images
            If Struct1.ImageID = ImageID Then
                Return Struct1
            End If

        Next

        Return Struct

    End Function

    Public Function GetImageFilePath(ByRef Images As List(Of TSImageStruct), ByVal ImageID As UShort) As String
        'Give an ImageID, this will return the save file path for the image

        For Each Struct1 As TSImageStruct In Images
            If Struct1.ImageID = ImageID Then
                Return Struct1.ImagePath
            End If

        Next

        ' An empty string is returned both for an unknown ID and for an image that has no path.
        Return ""   'Image not found

    End Function

    Public Function GetNextImageID(ByRef Images As List(Of TSImageStruct)) As UShort
        'Returns the next available image ID number

        Dim ImageID As UShort   'The next image ID

        'Start at 1 because ID 0 is a reserved ID
        ImageID = 1

        'Return 1 if there are no images in then project
        If Images.Count = 0 Then Return ImageID

' Each time an ID is found, the scan restarts from the top, so the result is the lowest free ID
' from 1 upward. Gaps left by removals are reused. Example: IDs 1, 2, 4 give 3.
NextSearch:
        'Loop through the TSImageStructs to look see if ImageID already exists
        For Each Struct As TSImageStruct In Images
            If Struct.ImageID = ImageID Then
                'This image ID is already being used
                ImageID += CType(1, UShort)
                GoTo NextSearch
            End If

        Next

        Return ImageID

    End Function

    Public Function RemoveImage(ByRef Images As List(Of TSImageStruct), ByVal ImageID As UShort) As Boolean
        'Remove the image from the list
        If IsNothing(Images) Then Return False
        If Images.Count = 0 Then Return False

        For Ind As Integer = 0 To Images.Count - 1
            If Images(Ind).ImageID = ImageID Then
                ' Only the first entry with this ID is removed. Returning at once also keeps
                ' RemoveAt from shifting entries under the loop.
                Images.RemoveAt(Ind)
                Return True
            End If

        Next

        Return False
    End Function

    Public Function MakeBarImage(ByVal EmptyFilename As String, ByVal FullFilename As String, ByVal SliderFilename As String) As Bitmap
        'Combines the full bargraph image with the empty image to create an image
        'that looks like it is turned off.

        Dim EmptyImage As New Bitmap(EmptyFilename.Replace("\", "/"))
        EmptyImage.SetResolution(96, 96)
        Dim FullImage As New Bitmap(FullFilename.Replace("\", "/"))
        FullImage.SetResolution(96, 96)

        ' This 1x1 placeholder stands for no slider, and the other overload skips it by its width.
        Dim SliderImage As New Bitmap(1, 1)
        If SliderFilename <> "" Then
            SliderImage = New Bitmap(SliderFilename.Replace("\", "/"))
            SliderImage.SetResolution(96, 96)
        End If

        Return MakeBarImage(EmptyImage, FullImage, SliderImage)

    End Function

    Public Function MakeBarImage(ByVal EmptyImage As Bitmap, ByVal FullImage As Bitmap, ByVal SliderImage As Bitmap) As Bitmap

        Dim tmpImage As Bitmap
        Dim DestRect As Rectangle
        Dim SourceRect As Rectangle
        Dim Width As UShort
        Dim Height As UShort
        Dim SourceX As UShort
        Dim SourceY As UShort
        Dim Gr As Graphics

        tmpImage = New Bitmap(CType(EmptyImage, Image))

        'Calculate these values based on the dimensions of the bitmap
        If tmpImage.Width > tmpImage.Height Then
            'Horizontal bargraph
            SourceX = 0
            SourceY = 0
            ' The halves are rounded by CType. Example: 201/2 = 100.5 becomes 100.
            Width = CType(tmpImage.Width / 2, UInt16)
            Height = CType(tmpImage.Height, UInt16)
        Else
            'Vertical bargraph
            SourceX = 0
            SourceY = CType(tmpImage.Height / 2, UInt16)
            Width = CType(tmpImage.Width, UInt16)
            Height = CType(tmpImage.Height / 2, UInt16)
        End If

        Gr = Graphics.FromImage(tmpImage)
        SourceRect = New Rectangle(SourceX, SourceY, Width, Height)
        DestRect = New Rectangle(SourceX, SourceY, Width, Height)
        Gr.DrawImage(FullImage, DestRect, SourceRect, GraphicsUnit.Pixel)

        If IsNothing(SliderImage) = False Then
            ' A 1-pixel-wide slider is the "no slider" placeholder made by the filename overload,
            ' and it is not drawn.
            If SliderImage.Width <> 1 Then
                'Draw the slider on top of the bargraph
                Dim iWidth1 As Integer
                Dim iHeight1 As Integer
                ' This centres the slider. Example: a 200x40 bar and a 20x40 slider give (90, 0).
                iWidth1 = CType(tmpImage.Width / 2 - SliderImage.Width / 2, Integer)
                iHeight1 = CType(tmpImage.Height / 2 - SliderImage.Height / 2, Integer)

                Gr.DrawImage(SliderImage, iWidth1, iHeight1)
            End If
        End If

        Return tmpImage

    End Function

    Public Sub LoadBargraphImages(ByRef Images As List(Of TSImageStruct), ByVal FolderName As String, ByRef EmptyImage As UShort, ByRef FullImage As UShort)
        ' A literal passed ByRef is only a temporary copy, so the slider ID result is dropped
        ' here.
        Call LoadSliderImages(Images, FolderName, EmptyImage, FullImage, 0)

    End Sub

    Public Sub LoadSliderImages(ByRef Images As List(Of TSImageStruct), ByVal FolderName As String, ByRef EmptyImage As UShort, ByRef FullImage As UShort, ByRef SliderImage As UShort)
        'The folder should contain 3 files: empty.png, full.png, slider.png
        Dim FileEmpty As String
        Dim FileFull As String
        Dim FileSlider As String
        Dim Filenames() As String
        Dim LowerCase As String

        'Get a list of filenames
        Filenames = Directory.GetFiles(FolderName)
        FileEmpty = ""
        FileFull = ""
        FileSlider = ""

        'Set the default return values
        EmptyImage = CType(0, UInt16)
        FullImage = CType(0, UInt16)
        SliderImage = CType(0, UInt16)

        'Loop through each file and determine if it is the slider image, full image, or empty image
        For Each filename As String In Filenames
            ' Matching is by substring of the full path in lower case. The tests are checked in
            ' the order empty, full, slider, so "fullslider.png" counts as full. If several files
            ' match, the last one returned by GetFiles wins.
            LowerCase = filename.ToLower
            If LowerCase.Contains("empty") Then
                'This is the empty image
                FileEmpty = filename
            ElseIf LowerCase.Contains("full") Then
                'This is the full image
                FileFull = filename
            ElseIf LowerCase.Contains("slider") Then
                'This is the slider image
                FileSlider = filename
            End If

        Next

        'Load the Images
        If FileEmpty <> "" Then
            EmptyImage = LoadImage(Images, FileEmpty)
        End If
        If FileFull <> "" Then
            FullImage = LoadImage(Images, FileFull)
        End If
        If FileSlider <> "" Then
            SliderImage = LoadImage(Images, FileSlider)
        End If

    End Sub


    Public Structure TSUsedImages
        Dim ImageID As UShort
        Dim Width As UShort
        Dim Height As UShort
        Dim Type As UShort      'Type 0=bitmap, 1=icon
        Dim Filename As String
    End Structure

    Public Sub RemoveImageTest(ByRef Pages As List(Of TSPageStruct), ByRef Images As List(Of TSImageStruct), ByVal ImageID As UShort)
        'Tests if this ImageID is used anywhere in the program
        'If ImageID cannot be found, then we'll remove the image from the list
        Dim UsageCount As Integer = 0
        Dim ObjProp As TSObjectProperties

        If Pages.Count > 0 Then

            For Ind1 As Integer = 0 To Pages.Count - 1
                'Check out the background image
                If Pages(Ind1).BackgroundID = ImageID Then
                    UsageCount += 1
                End If

                'Check out the image ID's for each object
                If Pages(Ind1).Objects.Count > 0 Then

                    For Ind2 As Integer = 0 To Pages(Ind1).Objects.Count - 1
                        ObjProp = GetObjectProperties(Pages(Ind1).Objects(Ind2))

                        If ObjProp.Image1ID = ImageID Then UsageCount += 1
                        If ObjProp.Image2ID = ImageID Then UsageCount += 1
                        If ObjProp.Image3ID = ImageID Then UsageCount += 1

                    Next Ind2
                End If

            Next Ind1
        End If

        ' The image is removed when it has zero or one reference. Each image slot of an object
        ' counts separately, so one object using it twice counts as 2.
        If UsageCount < 2 Then
            Call RemoveImage(Images, ImageID)
        End If

    End Sub

    Public Function CreateUsedImageList(ByRef Pages As List(Of TSPageStruct), ByRef Images As List(Of TSImageStruct), ByRef UsedList As List(Of TSUsedImages)) As ULong
        'This function scans through the pages list, and generates a used images list, count
        'If this command returns 0, then there are no used images in the program
        'Creates the UsedList list

        Dim ImageCount As ULong = 0
        Dim ImageID As UShort
        Dim IsFound As Boolean
        Dim ImageStruct As TSImageStruct
        Dim Ind1 As Integer
        Dim ObjProp As TSObjectProperties
        Dim ImageIDs As List(Of UShort)

        UsedList = New List(Of TSUsedImages)

        If IsNothing(Pages) Then
            Return 0    'No used images, no pages
        End If
        If IsNothing(Images) Then
            Return 0    'No used images, no images
        End If

        For Each Page As TSPageStruct In Pages
            '****************************************************************
            '*** Scan the background images and add them to the used list ***
            '****************************************************************
            If Page.BackgroundID > 0 Then
                'Check if it's already in the list
                IsFound = False

                For Each UsedStruct As TSUsedImages In UsedList
                    If UsedStruct.ImageID = Page.BackgroundID Then
                        IsFound = True
                        Exit For
                    End If

                Next

                If IsFound = False Then
                    'Look up the ImageStruct so we can get its filename as well
                    ImageStruct = GetImageStruct(Images, Page.BackgroundID)
                    Call AddToUsedImageList(UsedList, Page.BackgroundID, CType(ImageStruct.Image.Width, UInt16), CType(ImageStruct.Image.Height, UInt16), CType(0, Byte), ImageStruct.ImagePath)

                    'Increment the ImageCount
                    ImageCount = ImageCount + ImageStruct.Image.Width * ImageStruct.Image.Height * 3 + 10

                    'Include the filename in our calculation
                    If IsNothing(ImageStruct.ImagePath) = True Then ImageStruct.ImagePath = ""
                    ImageCount = ImageCount + ImageStruct.ImagePath.Length + 10

                End If

            End If

            '********************************************************
            '*** Scan the object images to see if any are missing ***
            '********************************************************

            If IsNothing(Page.Objects) = False Then
                For Each tmpObject As TSObjectStruct In Page.Objects
                    ObjProp = GetObjectProperties(tmpObject)
                    ImageIDs = GetObjectImageIDList(tmpObject)

                    If IsNothing(ImageIDs) = False Then
                        For Ind1 = 0 To ImageIDs.Count - 1
                            ImageID = ImageIDs.Item(Ind1)

                            'We need to find out which image the TSMenu object wants to use.
                            If Ind1 = 2 And tmpObject.ObjectType = 7 Then
                                'TS Menu object uses Image3
                                ObjProp.Width = ObjProp.Image3Width
                                ObjProp.Height = ObjProp.Image3Height

                            End If

                            ' Slot ID 0 means the slot is empty.
                            If ImageID > 0 Then
                                'Check if it's already in the list
                                IsFound = False
                                For Each UsedStruct As TSUsedImages In UsedList
                                    If UsedStruct.ImageID = ImageID Then
                                        ' An ID already used at a different size gets a second
                                        ' entry, so the same image can be encoded twice at two
                                        ' sizes. On decoding, the last pixel entry read for that
                                        ' ID replaces the earlier one.
                                        If UsedStruct.Width = ObjProp.Width And UsedStruct.Height = ObjProp.Height Then
                                            IsFound = True
                                        End If

                                    End If
                                Next UsedStruct

                                If IsFound = False Then
                                    'Look up the ImageStruct so we can get its filename as well
                                    ImageStruct = GetImageStruct(Images, ImageID)
                                    Call AddToUsedImageList(UsedList, ImageID, ObjProp.Width, ObjProp.Height, 1, ImageStruct.ImagePath)

                                    'Increment the ImageCount
                                    ImageCount = ImageCount + CInt(ObjProp.Width) * ObjProp.Height * 4 + 10

                                    'Include the filename in our calculation
                                    If IsNothing(ImageStruct.ImagePath) = True Then ImageStruct.ImagePath = ""
                                    ImageCount = ImageCount + ImageStruct.ImagePath.Length + 10

                                End If

                            End If

                        Next Ind1

                    End If

                Next

            End If

        Next

        'Return the used images size
        Return ImageCount

    End Function

    Public Sub AddToUsedImageList(ByRef UsedList As List(Of TSUsedImages), ByVal ImageID As UShort, ByVal Width As UShort, ByVal Height As UShort, ByVal Type As Byte, ByVal FilePath As String)

        'Add the item to the list
        Dim tmpStruct As TSUsedImages
        tmpStruct = New TSUsedImages
        tmpStruct.ImageID = ImageID
        tmpStruct.Width = Width
        tmpStruct.Height = Height
        tmpStruct.Type = Type
        ' Only the part after the last backslash is kept. A path with no backslash is kept whole,
        ' because InStrRev returns 0.
        tmpStruct.Filename = Mid(FilePath, InStrRev(FilePath, "\") + 1)
        UsedList.Add(tmpStruct)

    End Sub

    Public Function EncodeImages(ByRef UsedImageList As List(Of TSUsedImages), ByRef Images As List(Of TSImageStruct)) As List(Of clsTSDataFileEntry)
        'This function generates the image data file entry, and returns the length of the data in the data file.
        Dim DataFileEntryList As New List(Of clsTSDataFileEntry)
        Dim FileEntry As clsTSDataFileEntry
        Dim vImage As Bitmap
        Dim vOutputImage As Bitmap
        Dim vGraphics As Graphics
        Dim usedImage As TSUsedImages
        Dim DataList As List(Of Byte)
        Dim WidthArr() As Byte
        Dim HeightArr() As Byte
        Dim TypeArr() As Byte
        Dim ArrayIndex As Integer
        Dim ArrayIndex2 As Integer

        If IsNothing(UsedImageList) = True Then
            Return Nothing
        End If

        'Add each image to the data-file byte array
        For Each usedImage In UsedImageList
            vImage = GetImage(Images, usedImage.ImageID)

            ' Each image is redrawn scaled to the used size, not to its stored size.
            vOutputImage = New Bitmap(usedImage.Width, usedImage.Height)
            vOutputImage.SetResolution(96, 96)

            vGraphics = Graphics.FromImage(vOutputImage)
            vGraphics.DrawImage(vImage, 0, 0, CType(usedImage.Width, Integer), CType(usedImage.Height, Integer))

            'Create a PIC entry for this image
            DataList = New List(Of Byte)

            WidthArr = BitConverter.GetBytes(usedImage.Width)
            HeightArr = BitConverter.GetBytes(usedImage.Height)
            TypeArr = BitConverter.GetBytes(usedImage.Type)
            ' The header is three 16-bit values, high byte first, because BitConverter returns the
            ' low byte first on Windows. Example: width 480 = &H01E0 is stored as 01 E0.
            ' DecodeImage reads it back as Data(0)*256+Data(1).
            DataList.Add(WidthArr(1))
            DataList.Add(WidthArr(0))
            DataList.Add(HeightArr(1))
            DataList.Add(HeightArr(0))
            DataList.Add(TypeArr(1))
            DataList.Add(TypeArr(0))

            ' Pixels go row by row from the top, in B,G,R order plus A for type 1. An entry is 6 +
            ' Width*Height*3 bytes, or *4 for icons.
            For ArrayIndex = 0 To vOutputImage.Height - 1
                For ArrayIndex2 = 0 To vOutputImage.Width - 1
                    ' Pure black is written as 1,1,1, so no stored pixel is ever exactly 0,0,0;
                    ' other colours keep their exact values.
                    If vOutputImage.GetPixel(ArrayIndex2, ArrayIndex).R = 0 And vOutputImage.GetPixel(ArrayIndex2, ArrayIndex).G = 0 And vOutputImage.GetPixel(ArrayIndex2, ArrayIndex).B = 0 Then
                        DataList.Add(1)
                        DataList.Add(1)
                        DataList.Add(1)
                    Else
                        DataList.Add(vOutputImage.GetPixel(ArrayIndex2, ArrayIndex).B)
                        DataList.Add(vOutputImage.GetPixel(ArrayIndex2, ArrayIndex).G)
                        DataList.Add(vOutputImage.GetPixel(ArrayIndex2, ArrayIndex).R)
                    End If
                    ' Only type 1 adds the alpha byte, matching the 4-byte-per-pixel estimate used
                    ' for object images.
                    If usedImage.Type = 1 Then
                        'Type 1 icons uses transparency
                        DataList.Add(vOutputImage.GetPixel(ArrayIndex2, ArrayIndex).A)
                    End If
                Next ArrayIndex2
            Next ArrayIndex

            FileEntry = CreateDataFileEntry(&H30, 1, CType(0, UShort), usedImage.ImageID, DataList)
            If IsNothing(FileEntry) = False Then DataFileEntryList.Add(FileEntry)

            'Create a TXT entry for this file
            FileEntry = CreateDataFileEntry(&H30, 2, CType(0, UShort), usedImage.ImageID, usedImage.Filename)
            If IsNothing(FileEntry) = False Then DataFileEntryList.Add(FileEntry)

        Next

        Return DataFileEntryList
    End Function

    Public Function DecodeImage(ByRef Images As List(Of TSImageStruct), ByRef DataEntry As clsTSDataFileEntry) As Boolean
        'This function creates or updates an image from the data file
        Dim ImageID As UShort
        Dim ImageStruct As TSImageStruct
        Dim IsAdd As Boolean

        ' The image ID comes from Word2 and the entry kind from ID2: 1 holds pixels and 2 holds
        ' the filename, as written by EncodeImages. The two entries can come in either order,
        ' because an existing struct is updated rather than replaced.
        ImageID = DataEntry.Word2
        ImageStruct = GetImageStruct(Images, ImageID)
        IsAdd = False

        ' GetImageStruct returns ImageID 0 when the ID is not in the list, which is why 0 is never
        ' given out as a real ID.
        If ImageStruct.ImageID = 0 Then
            IsAdd = True
        End If

        Select Case DataEntry.ID2
            Case &H1
                'Get the image from the data file bytes
                Dim R As Byte
                Dim G As Byte
                Dim B As Byte
                Dim A As Byte
                Dim Width As UInt16
                Dim Height As UInt16
                Dim Type As UInt16
                Dim BitmapImage As Bitmap
                Dim DataIndex As UInteger
                Dim DepthBytes As Byte
                Dim ArrayX As Integer
                Dim ArrayY As Integer
                Dim pcolor As Color

                'We need to convert the data bytes back to an image
                If IsNothing(DataEntry.Data) OrElse DataEntry.Data.Length < 6 Then
                    Return False
                End If
                Width = CType(DataEntry.Data(0) * 256 + CInt(DataEntry.Data(1)), UInt16)
                Height = CType(DataEntry.Data(2) * 256 + CInt(DataEntry.Data(3)), UInt16)
                Type = CType(DataEntry.Data(4) * 256 + CInt(DataEntry.Data(5)), UInt16)

                DataIndex = CType(6, UInteger)
                DepthBytes = CType(3, Byte)
                ' Any Type other than 1 is read as 3 bytes per pixel with alpha fixed at 255.
                If Type = 1 Then
                    'Icon image has transparency value
                    DepthBytes = CType(4, Byte)
                End If

                'The pixel data must cover the whole image
                If Width = 0 OrElse Height = 0 OrElse CLng(DataEntry.Data.Length) - 6 < CLng(Width) * CLng(Height) * CLng(DepthBytes) Then
                    Return False
                End If

                BitmapImage = New Bitmap(Width, Height)
                BitmapImage.SetResolution(96, 96)

                A = CType(255, Byte)
                For ArrayY = 0 To Height - 1
                    For ArrayX = 0 To Width - 1
                        B = DataEntry.Data(DataIndex)
                        G = DataEntry.Data(DataIndex + 1)
                        R = DataEntry.Data(DataIndex + 2)
                        If Type = 1 Then
                            A = DataEntry.Data(DataIndex + 3)
                            DataIndex += 1
                        End If
                        pcolor = Color.FromArgb(A, R, G, B)
                        DataIndex += 3
                        BitmapImage.SetPixel(ArrayX, ArrayY, pcolor)
                    Next
                Next

                'Add the image to our bitmap image
                ImageStruct.ImageID = ImageID
                ImageStruct.Image = BitmapImage

            Case &H2
                'Get the filename string
                ImageStruct.ImageID = ImageID
                If IsNothing(DataEntry.Data) = False Then
                    ImageStruct.ImagePath = GetStringFromByteList(DataEntry.Data.ToList, 0, CType(DataEntry.Data.Length, UInt16))
                Else
                    ImageStruct.ImagePath = ""
                End If

        End Select

        'Add the image to the list
        If IsAdd = True Then
            'Add the item to the list
            Images.Add(ImageStruct)
        Else
            'Update the item in the list
            For Ind As Integer = 0 To Images.Count - 1
                If Images(Ind).ImageID = ImageID Then
                    Images(Ind) = ImageStruct
                    Return True
                End If
            Next

        End If

        Return True
    End Function

    Public Function CreateBackgrounds(ByVal SourceFile As String, ByVal DestinationFolder As String) As Boolean
        'This function generates the backgrounds which are used by Device Suite

        Try
            Dim fs As New FileStream(SourceFile, FileMode.Open, FileAccess.Read)
            Dim vImage As Bitmap = CType(Bitmap.FromStream(fs), Bitmap)
            Dim vOutputImage As Bitmap
            Dim vGraphics As Graphics

            'Create the background that is used in the Designer
            vOutputImage = New Bitmap(480, 272)
            vGraphics = Graphics.FromImage(vOutputImage)
            vGraphics.DrawImage(vImage, 0, 0, 480, 272)
            fs.Close()
            vOutputImage.Save((DestinationFolder & "\480x272.png").Replace("\", "/"), Imaging.ImageFormat.Png)

            'Create the background that is used in the runtime
            Dim VOut2 As Bitmap = New Bitmap(320, 240)
            vGraphics = Graphics.FromImage(VOut2)
            ' The designer image is cropped, not rescaled, to its centre 320x240: (480-320)/2 = 80
            ' and (272-240)/2 = 16.
            vGraphics.DrawImage(vOutputImage, New Rectangle(0, 0, 320, 240), New Rectangle(80, 16, 320, 240), GraphicsUnit.Pixel)
            VOut2.Save((DestinationFolder & "\320x240.png").Replace("\", "/"), Imaging.ImageFormat.Png)

        Catch ex As Exception
            Return False
        End Try

        Return True

    End Function

End Module
