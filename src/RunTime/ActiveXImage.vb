Imports melvavan
Imports System.Drawing
Imports stdole

Namespace Global.RunTime
Partial Friend Class ActiveXImage
    Inherits System.Windows.Forms.AxHost

    Public Sub New()
        MyBase.New("59EE46BA-677D-4d20-BF10-8D8067CB8B33")
    End Sub

    ''' <summary>
    ''' Inheriting AxHost is what gives access to its protected shared picture converters, used here
    ''' and in PictureToImage.
    ''' </summary>
    Public Shared Function ImageToPicture(ByVal c As Image) As IPictureDisp
        Return DirectCast(System.Windows.Forms.AxHost.GetIPictureDispFromPicture(c), IPictureDisp)
    End Function

    ''' <summary>
    ''' The icon is drawn to a Bitmap first because the converter takes an Image.
    ''' </summary>
    Public Shared Function IconToPicture(ByVal c As Icon) As IPictureDisp
        Return ActiveXImage.ImageToPicture(c.ToBitmap())
    End Function

    Public Shared Function PictureToImage(ByVal c As IPictureDisp) As Image
        Return AxHost.GetPictureFromIPicture(c)
    End Function
End Class
End Namespace
