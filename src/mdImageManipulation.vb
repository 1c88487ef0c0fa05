''' <summary>
''' Sets every pixel of a bitmap to one alpha value while keeping its red, green and blue channels.
''' </summary>
Module mdImageManipulation
    Function ChangeImageAlpha(ByVal BmpIn As Bitmap, ByVal Alpha As Byte) As Bitmap
        If IsNothing(BmpIn) Then Return Nothing
        For iw As Integer = 0 To BmpIn.Width - 1
            For ih As Integer = 0 To BmpIn.Height - 1
                Dim orgcolor As Color = BmpIn.GetPixel(iw, ih)
                Dim newcolor As Color = Color.FromArgb(Alpha, orgcolor.R, orgcolor.G, orgcolor.B)
                ' The input bitmap itself is changed and returned.
                BmpIn.SetPixel(iw, ih, newcolor)
            Next
        Next
        Return BmpIn
    End Function
End Module
