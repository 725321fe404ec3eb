''' <summary>
''' Picks the two fonts of a text: the East Asian font and the Latin font, each from the fonts
''' installed. The caller sets both before showing the form and reads them back after OK.
''' </summary>
Public Class frmChooseFont

    Public Sub New()
        InitializeComponent()
        For Each fam As System.Drawing.FontFamily In System.Drawing.FontFamily.Families
            cobFontEastfar.Items.Add(fam.Name)
            cobFontName.Items.Add(fam.Name)
        Next
    End Sub

    Public Property FontEastfar As String
        Get
            Return cobFontEastfar.Text.Trim
        End Get
        Set(ByVal value As String)
            cobFontEastfar.Text = value
        End Set
    End Property

    Public Property FontName As String
        Get
            Return cobFontName.Text.Trim
        End Get
        Set(ByVal value As String)
            cobFontName.Text = value
        End Set
    End Property

End Class
