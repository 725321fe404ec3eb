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
        Try
            Return DirectCast(System.Windows.Forms.AxHost.GetIPictureDispFromPicture(c), IPictureDisp)
        Catch ex As NotImplementedException
            ' Where there is no COM (Mono), the picture is handed over as it is.
            Return New ManagedPicture(c)
        End Try
    End Function

    ''' <summary>
    ''' The icon is drawn to a Bitmap first because the converter takes an Image.
    ''' </summary>
    Public Shared Function IconToPicture(ByVal c As Icon) As IPictureDisp
        Return ActiveXImage.ImageToPicture(c.ToBitmap())
    End Function

    Public Shared Function PictureToImage(ByVal c As IPictureDisp) As Image
        If TypeOf c Is ManagedPicture Then Return CType(c, ManagedPicture).Image
        Return AxHost.GetPictureFromIPicture(c)
    End Function

    ''' <summary>An OLE picture over a managed image, for a runtime without COM.</summary>
    Private Class ManagedPicture
        Implements IPictureDisp
        Public ReadOnly Image As Image

        Public Sub New(ByVal img As Image)
            Image = img
        End Sub

        Public ReadOnly Property Handle As Integer Implements IPictureDisp.Handle
            Get
                Return 0
            End Get
        End Property

        Public Property hPal As Integer Implements IPictureDisp.hPal

        Public ReadOnly Property Type As Short Implements IPictureDisp.Type
            Get
                Return 1
            End Get
        End Property

        ''' <summary>Size in HIMETRIC (hundredths of a millimetre), as OLE gives it.</summary>
        Public ReadOnly Property Width As Integer Implements IPictureDisp.Width
            Get
                Return CInt(Image.Width * 2540 / Image.HorizontalResolution)
            End Get
        End Property

        Public ReadOnly Property Height As Integer Implements IPictureDisp.Height
            Get
                Return CInt(Image.Height * 2540 / Image.VerticalResolution)
            End Get
        End Property

        Public Sub Render(ByVal hdc As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal cxSrc As Integer, ByVal cySrc As Integer, ByVal prcWBounds As IntPtr) Implements IPictureDisp.Render
            Using g As Graphics = Graphics.FromHdc(New IntPtr(hdc))
                g.DrawImage(Image, New Rectangle(x, y, cx, cy))
            End Using
        End Sub
    End Class
End Class
End Namespace
