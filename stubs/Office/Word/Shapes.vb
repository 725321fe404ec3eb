' Stand-in for Word (Microsoft.Office.Interop.Word): inline shapes, each one character (Chr(1)) of the
' text that carries the shape, and floating shapes anchored to a place in the text. Sizes are kept in
' points; nothing is drawn.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Word

    Partial Public Class InlineShapes
        Inherits SpanList(Of InlineShape)
        Friend Sub New(ByVal story As Story, ByVal start As Integer, ByVal [end] As Integer)
            MyBase.New(story, start, [end])
        End Sub

        Friend Overrides Function Items() As IList(Of InlineShape)
            Dim result As New List(Of InlineShape)
            For i As Integer = a To Math.Min(Math.Max(b, a + 1), s.Length) - 1
                Dim shape As InlineShape = TryCast(s.Fmt(i).GetV("X.Shape"), InlineShape)
                If s.Text(i) = ChrW(1) AndAlso shape IsNot Nothing Then result.Add(shape)
            Next
            Return result
        End Function

        ''' <summary>Inserts a picture from a file at the range, sized as the image is.</summary>
        Public Function AddPicture(ByVal FileName As String, Optional ByVal LinkToFile As Object = Nothing, Optional ByVal SaveWithDocument As Object = Nothing, Optional ByVal Range As Object = Nothing) As InlineShape
            ' LinkToFile and SaveWithDocument are ignored. The bytes are always read into the
            ' shape, where Word can keep a link to the file instead.
            Dim w As Single = 100, h As Single = 100
            Dim data As Byte() = System.IO.File.ReadAllBytes(FileName)
            Using img As System.Drawing.Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(data))
                w = img.Width * 72.0! / img.HorizontalResolution
                h = img.Height * 72.0! / img.VerticalResolution
            End Using
            Return Insert(If(TryCast(Range, Range), New Range(s, b, b)), New InlineShape(s, WdInlineShapeType.wdInlineShapePicture, w, h) With {.Data = data})
        End Function

        Friend Shared Function Insert(ByVal r As Range, ByVal shape As InlineShape) As InlineShape
            Dim p As Integer = r.Start
            r.Story.Replace(p, r.End, ChrW(1))
            r.Story.SetProp(p, p + 1, "X.Shape", shape)
            Return shape
        End Function
    End Class

    Partial Public Class InlineShape
        Private ReadOnly s As Story
        Private w As Single, h As Single

        Friend Sub New(ByVal story As Story, ByVal kind As WdInlineShapeType, ByVal width As Single, ByVal height As Single)
            s = story
            Type = kind
            w = width
            h = height
            OriginalWidth = width
            OriginalHeight = height
        End Sub

        ''' <summary>The picture's bytes as read or inserted (an image file's content).</summary>
        Friend Data As Byte()
        Friend ReadOnly OriginalWidth As Single
        Friend ReadOnly OriginalHeight As Single

        Public Property Type As WdInlineShapeType
        Public Property LockAspectRatio As MsoTriState = MsoTriState.msoTrue
        Public Property AlternativeText As String = ""
        Public Property Title As String = ""

        ''' <summary>With the aspect ratio locked, setting one side scales the other, as Word does.</summary>
        Public Property Width As Single
            Get
                Return w
            End Get
            Set(ByVal value As Single)
                If LockAspectRatio = MsoTriState.msoTrue AndAlso w > 0 Then h = h * value / w
                w = value
                s.Doc.Saved = False
            End Set
        End Property

        Public Property Height As Single
            Get
                Return h
            End Get
            Set(ByVal value As Single)
                If LockAspectRatio = MsoTriState.msoTrue AndAlso h > 0 Then w = w * value / h
                h = value
                s.Doc.Saved = False
            End Set
        End Property

        ''' <summary>Percent of the original size.</summary>
        Public Property ScaleWidth As Single
            Get
                Return w * 100 / OriginalWidth
            End Get
            Set(ByVal value As Single)
                Width = OriginalWidth * value / 100
            End Set
        End Property

        Public Property ScaleHeight As Single
            Get
                Return h * 100 / OriginalHeight
            End Get
            Set(ByVal value As Single)
                Height = OriginalHeight * value / 100
            End Set
        End Property

        Private Function Position() As Integer
            For i As Integer = 0 To s.Length - 1
                If s.Fmt(i).GetV("X.Shape") Is Me Then Return i
            Next
            Return -1
        End Function

        Public ReadOnly Property Range As Range
            Get
                Dim p As Integer = Position()
                Return New Range(s, p, p + 1)
            End Get
        End Property

        Public Sub Delete()
            Dim p As Integer = Position()
            If p >= 0 Then s.Replace(p, p + 1, "")
        End Sub

        Public Sub [Select]()
            Range.Select()
        End Sub

        ''' <summary>Takes the picture out of the text and floats it at the same place.</summary>
        Public Function ConvertToShape() As Shape
            Dim r As Range = Range
            Dim shape As New Shape(s.Doc, MsoShapeType.msoPicture, New Range(s, r.Start, r.Start)) With {.Width = w, .Height = h}
            Delete()
            s.Doc.ShapeList.Add(shape)
            Return shape
        End Function
    End Class

    Partial Public Class Shapes
        Inherits WordList(Of Shape)
        Private ReadOnly doc As Document

        Friend Sub New(ByVal d As Document)
            doc = d
        End Sub

        Friend Overrides Function Items() As IList(Of Shape)
            Return doc.ShapeList.ToList()
        End Function

        Friend Function AnchoredIn(ByVal r As Range) As List(Of Shape)
            Return doc.ShapeList.Where(Function(x) x.Anchor.Start >= r.Start AndAlso x.Anchor.Start <= r.End).ToList()
        End Function

        Private Function Added(ByVal kind As MsoShapeType, ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single, ByVal anchor As Object) As Shape
            Dim at As Range = If(TryCast(anchor, Range), doc.ActiveWindow.Selection.Range)
            Dim shape As New Shape(doc, kind, New Range(at.Story, at.Start, at.Start) With {.Anchored = True}) With {.Left = left, .Top = top, .Width = width, .Height = height}
            doc.ShapeList.Add(shape)
            doc.Saved = False
            Return shape
        End Function

        Public Function AddTextbox(ByVal Orientation As MsoTextOrientation, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single, Optional ByVal Anchor As Object = Nothing) As Shape
            ' Orientation is ignored, so the text box keeps its default text direction, unlike
            ' Word.
            Return Added(MsoShapeType.msoTextBox, Left, Top, Width, Height, Anchor)
        End Function

        Public Function AddShape(ByVal Type As Integer, ByVal Left As Single, ByVal Top As Single, ByVal Width As Single, ByVal Height As Single, Optional ByVal Anchor As Object = Nothing) As Shape
            ' Type is ignored: every shape comes back as a plain msoAutoShape, where Word draws
            ' the requested AutoShape kind.
            Return Added(MsoShapeType.msoAutoShape, Left, Top, Width, Height, Anchor)
        End Function

        Public Function AddOLEControl(Optional ByVal ClassType As Object = Nothing, Optional ByVal Left As Object = Nothing, Optional ByVal Top As Object = Nothing, Optional ByVal Width As Object = Nothing, Optional ByVal Height As Object = Nothing, Optional ByVal Anchor As Object = Nothing) As Shape
            ' ClassType is ignored and no control is created; only an msoOLEControlObject shape is
            ' listed, where Word hosts the ActiveX control.
            Return Added(MsoShapeType.msoOLEControlObject, CSng(If(Left, 0)), CSng(If(Top, 0)), CSng(If(Width, 100)), CSng(If(Height, 100)), Anchor)
        End Function

        Public Function AddLine(ByVal BeginX As Single, ByVal BeginY As Single, ByVal EndX As Single, ByVal EndY As Single, Optional ByVal Anchor As Object = Nothing) As Shape
            ' Word gives a line the type msoLine. Here it is an msoAutoShape whose width and
            ' height are the end point minus the begin point, negative for a line drawn leftward
            ' or upward.
            Return Added(MsoShapeType.msoAutoShape, BeginX, BeginY, EndX - BeginX, EndY - BeginY, Anchor)
        End Function

        Public Function AddPicture(ByVal FileName As String, Optional ByVal LinkToFile As Object = Nothing, Optional ByVal SaveWithDocument As Object = Nothing, Optional ByVal Left As Object = Nothing, Optional ByVal Top As Object = Nothing, Optional ByVal Width As Object = Nothing, Optional ByVal Height As Object = Nothing, Optional ByVal Anchor As Object = Nothing) As Shape
            ' Width and height default to 100 points rather than to the picture's own size as in
            ' Word. LinkToFile and SaveWithDocument are ignored.
            Dim shape As Shape = Added(MsoShapeType.msoPicture, CSng(If(Left, 0)), CSng(If(Top, 0)), CSng(If(Width, 100)), CSng(If(Height, 100)), Anchor)
            shape.Data = System.IO.File.ReadAllBytes(FileName)
            Return shape
        End Function

        Public Function Range(ByVal Index As Object) As ShapeRange
            ' Only a single index or name is taken; Word also accepts an array of them to build a
            ' range of several shapes.
            Return New ShapeRange(New List(Of Shape) From {Item(Index)})
        End Function

        ''' <summary>
        ''' Empty body: nothing is selected, unlike Word, which selects the shapes.
        ''' </summary>
        Public Sub SelectAll()
        End Sub
    End Class

    Partial Public Class ShapeRange
        Inherits WordList(Of Shape)
        Private ReadOnly list As List(Of Shape)

        Friend Sub New(ByVal shapes As List(Of Shape))
            list = shapes
        End Sub

        Friend Overrides Function Items() As IList(Of Shape)
            Return list
        End Function

        Public Sub Delete()
            For Each x As Shape In list
                x.Delete()
            Next
        End Sub
    End Class

    ''' <summary>A floating shape; a text box has a story of its own.</summary>
    Partial Public Class Shape
        Private ReadOnly doc As Document

        Friend Sub New(ByVal d As Document, ByVal kind As MsoShapeType, ByVal at As Range)
            doc = d
            Type = kind
            Anchor = at
            TextFrame = New TextFrame(d)
            Name = kind.ToString() & " " & (d.ShapeList.Count + 1).ToString()
        End Sub

        Friend Data As Byte()
        Public Property Type As MsoShapeType
        Public Property Name As String
        Public ReadOnly Property Anchor As Range
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single
        Public Property Rotation As Single
        Public Property LockAspectRatio As MsoTriState
        Public Property RelativeHorizontalPosition As Integer
        Public Property RelativeVerticalPosition As Integer
        Public Property Visible As MsoTriState = MsoTriState.msoTrue
        Public ReadOnly Property TextFrame As TextFrame
        Public ReadOnly Property Line As New LineFormat
        Public ReadOnly Property Fill As New FillFormat(New OwnTarget, "")
        Public ReadOnly Property WrapFormat As New WrapFormat

        Public Sub Delete()
            doc.ShapeList.Remove(Me)
            doc.Saved = False
        End Sub

        ''' <summary>
        ''' Empty body: the window's selection does not move to the shape as it would in Word.
        ''' </summary>
        Public Sub [Select](Optional ByVal Replace As Object = Nothing)
        End Sub

        ''' <summary>
        ''' Empty body: ZOrderCmd is ignored and the shape keeps its place in the list, where Word
        ''' restacks it.
        ''' </summary>
        Public Sub ZOrder(ByVal ZOrderCmd As Integer)
        End Sub

        ''' <summary>Puts a picture back into the text at its anchor.</summary>
        Public Function ConvertToInlineShape() As InlineShape
            Delete()
            Return InlineShapes.Insert(Anchor, New InlineShape(Anchor.Story, WdInlineShapeType.wdInlineShapePicture, Width, Height) With {.Data = Data})
        End Function

        ''' <summary>Turns the shape by increment degrees, kept within 0-360.</summary>
        Public Sub IncrementRotation(ByVal Increment As Single)
            Rotation = ((Rotation + Increment) Mod 360 + 360) Mod 360
            doc.Saved = False
        End Sub

        Public ReadOnly Property TextFrame2 As TextFrame2
            Get
                Return New TextFrame2(TextFrame.TextRange)
            End Get
        End Property
    End Class

    Partial Public Class TextFrame
        Private ReadOnly story As Story

        Friend Sub New(ByVal d As Document)
            story = New Story(d)
        End Sub

        Public ReadOnly Property TextRange As Range
            Get
                Return New Range(story, 0, story.Length)
            End Get
        End Property

        Public ReadOnly Property HasText As Boolean
            Get
                Return story.Length > 1
            End Get
        End Property

        Public Property MarginLeft As Single = 7.2!
        Public Property MarginRight As Single = 7.2!
        Public Property MarginTop As Single = 3.6!
        Public Property MarginBottom As Single = 3.6!
        Public Property AutoSize As Integer
        Public Property WordWrap As Integer = -1
        Public Property VerticalAnchor As Integer
    End Class

    Partial Public Class LineFormat
        Public Property Visible As MsoTriState = MsoTriState.msoTrue
        Public Property Weight As Single = 0.75!
        Public Property DashStyle As MsoLineDashStyle = MsoLineDashStyle.msoLineSolid
        Public ReadOnly Property ForeColor As New ColorFormat(New OwnTarget, "")
    End Class

    Partial Public Class WrapFormat
        Public Property Type As Integer
        Public Property Side As Integer
        Public Property AllowOverlap As Integer
    End Class

End Namespace
