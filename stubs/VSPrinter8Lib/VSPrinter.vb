' Stand-in, written for this project, for a third-party print-preview control that cannot be had
' here. Only the members AP103 calls exist. Between StartDoc and EndDoc it collects the text that
' Paragraph, CtlText, AddTable and TextBox put on the page (positions in twips, 1/1440 inch), and
' it paints the pages one under another with GDI+, scaled to the control's width.
Namespace VSPrinter8Lib

    Public Enum OrientationSettings
        orPortrait
        orLandscape
    End Enum

    Public Enum PageBorderSettings
        pbNone
        pbAll
    End Enum

    Public Enum TextAlignSettings
        taLeftTop
        taCenterMiddle
    End Enum

    Public Class VSPrinter
        Inherits ScrollableControl

        ' A4 paper, margins, gap between newspaper columns, padding inside table cells (twips).
        Private Const PaperW As Single = 11906, PaperH As Single = 16838
        ''' <summary>
        ''' Margins are fixed here at half an inch, and the paper at A4, whereas the library control
        ''' takes its paper from the printer settings and has margin properties of its own.
        ''' </summary>
        Private Const PageMargin As Single = 720, ColGap As Single = 360, CellPad As Single = 40
        Private Const ViewGap As Integer = 10

        Private Class Piece
            Public Page As Integer
            Public Text As String
            Public Font As Font
            Public Box As RectangleF
            Public Align As StringAlignment
            Public Border As Boolean
        End Class

        Private mPieces As New List(Of Piece)
        Private mPages As Integer = 1
        Private mPage, mCol As Integer
        Private mY As Single = PageMargin
        Private mX, mLineH As Single
        Private mFont As Font
        Private mMeasure As Graphics = Graphics.FromImage(New Bitmap(1, 1))

        Public Property TableSep As String = "|;"
        Public Property Orientation As OrientationSettings
        Public Property DocName As String = ""
        Public Property Columns As Integer = 1
        Public Property PageBorder As PageBorderSettings
        Public Property Header As String = ""
        Public Property Footer As String = ""
        Public Property HdrFontSize As Single = 10
        ' Percent of the text height that each line takes.
        Public Property LineSpacing As Integer = 100
        ' Twips left free above each paragraph.
        Public Property SpaceBefore As Single
        Public Property TextAlign As TextAlignSettings
        Public Property FontName As String = SystemFonts.DefaultFont.Name
        Public Property FontSize As Single = 10
        Public Property FontBold As Boolean
        Public Property FontItalic As Boolean

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            AutoScroll = True
            BackColor = Color.Gray
        End Sub

        Private ReadOnly Property PageW As Single
            Get
                Return If(Orientation = OrientationSettings.orLandscape, PaperH, PaperW)
            End Get
        End Property

        Private ReadOnly Property PageH As Single
            Get
                Return If(Orientation = OrientationSettings.orLandscape, PaperW, PaperH)
            End Get
        End Property

        Private ReadOnly Property ColW As Single
            Get
                Return (PageW - 2 * PageMargin - (Math.Max(Columns, 1) - 1) * ColGap) / Math.Max(Columns, 1)
            End Get
        End Property

        Private ReadOnly Property ColX As Single
            Get
                Return PageMargin + mCol * (ColW + ColGap)
            End Get
        End Property

        ' Twips down the page where the next output goes.
        Public Property CurrentY As Single
            Get
                Return mY
            End Get
            Set(ByVal value As Single)
                EndLine()
                mY = value
            End Set
        End Property

        Public Sub StartDoc()
            mPieces.Clear()
            mPages = 1
            mPage = 0
            mCol = 0
            mY = PageMargin
            mX = 0
            mLineH = 0
        End Sub

        Public Sub EndDoc()
            EndLine()
            OnResize(EventArgs.Empty)
            Invalidate()
        End Sub

        ' Text on lines of its own, wrapped to the column, aligned by TextAlign.
        Public WriteOnly Property Paragraph As String
            Set(ByVal value As String)
                EndLine()
                Dim f As Font = CurFont()
                Dim h As Single = Measure(value, f, ColW).Height * LineSpacing / 100
                mY += SpaceBefore
                Room(h)
                Add(value, f, New RectangleF(ColX, mY, ColW, h), AlignNow(), False)
                mY += h
            End Set
        End Property

        ' Text that runs on from where the last text ended; vbCrLf starts a new line.
        Public WriteOnly Property CtlText As String
            Set(ByVal value As String)
                Dim f As Font = CurFont()
                Dim lh As Single = Measure("Ag", f, 0).Height * LineSpacing / 100
                Dim parts() As String = Split(value, vbCrLf)
                For i As Integer = 0 To UBound(parts)
                    If i > 0 Then
                        mLineH = Math.Max(mLineH, lh)
                        EndLine()
                    End If
                    If parts(i) <> "" Then
                        Dim w As Single = Measure(parts(i), f, 0).Width
                        If mX > 0 AndAlso mX + w > ColW Then EndLine()
                        If mX = 0 Then Room(lh)
                        Add(parts(i), f, New RectangleF(ColX + mX, mY, w + 1, lh), StringAlignment.Near, False)
                        mX += w
                        mLineH = Math.Max(mLineH, lh)
                    End If
                Next
            End Set
        End Property

        ' Format: column widths in twips split by the first TableSep character, each optionally led by
        ' ^ (centre), > (right) or < (left). Header and Body: cells split the same way, rows by the
        ' second TableSep character. With HeaderOff True the header row is not printed. The fourth and
        ' fifth arguments are accepted and not used here.
        Public Sub AddTable(ByVal Format As String, ByVal Header As String, ByVal Body As String, Optional ByVal Arg4 As Object = Nothing, Optional ByVal Arg5 As Object = Nothing, Optional ByVal HeaderOff As Boolean = False)
            EndLine()
            Dim cs As String = Strings.Left(TableSep, 1), rsep As String = Mid(TableSep, 2, 1)
            Dim specs() As String = Split(Replace(Format, rsep, ""), cs)
            Dim widths(UBound(specs)) As Single, aligns(UBound(specs)) As StringAlignment
            For i As Integer = 0 To UBound(specs)
                Select Case Strings.Left(specs(i), 1)
                    Case "^" : aligns(i) = StringAlignment.Center
                    Case ">" : aligns(i) = StringAlignment.Far
                    Case Else : aligns(i) = StringAlignment.Near
                End Select
                widths(i) = Val(specs(i).TrimStart("^"c, ">"c, "<"c))
            Next
            If Header <> "" AndAlso Not HeaderOff Then
                AddRow(Split(Header, cs), widths, aligns, New Font(CurFont(), FontStyle.Bold))
            End If
            For Each r As String In Split(Body, rsep)
                If r <> "" Then AddRow(Split(r, cs), widths, aligns, CurFont())
            Next
        End Sub

        ' Text in a box at a fixed place on the current page (twips from the paper's top left corner).
        Public Sub TextBox(ByVal Text As String, ByVal X As Single, ByVal Y As Single, ByVal W As Single, ByVal H As Single)
            Add(Text, CurFont(), New RectangleF(X, Y, W, H), AlignNow(), False)
        End Sub

        Private Sub AddRow(ByVal cells() As String, ByVal widths() As Single, ByVal aligns() As StringAlignment, ByVal f As Font)
            Dim h As Single = 0
            For c As Integer = 0 To Math.Min(UBound(cells), UBound(widths))
                h = Math.Max(h, Measure(cells(c), f, widths(c) - 2 * CellPad).Height)
            Next
            If h = 0 Then h = Measure("Ag", f, 0).Height
            h = h * LineSpacing / 100 + 2 * CellPad
            Room(h)
            Dim x As Single = ColX
            For c As Integer = 0 To UBound(widths)
                Add(If(c <= UBound(cells), cells(c), ""), f, New RectangleF(x, mY, widths(c), h), aligns(c), True)
                x += widths(c)
            Next
            mY += h
        End Sub

        Private Sub Add(ByVal text As String, ByVal f As Font, ByVal box As RectangleF, ByVal align As StringAlignment, ByVal border As Boolean)
            mPieces.Add(New Piece With {.Page = mPage, .Text = text, .Font = f, .Box = box, .Align = align, .Border = border})
        End Sub

        Private Function AlignNow() As StringAlignment
            Return If(TextAlign = TextAlignSettings.taCenterMiddle, StringAlignment.Center, StringAlignment.Near)
        End Function

        ' Moves to the next column, or the next page, when h twips do not fit below mY.
        Private Sub Room(ByVal h As Single)
            If mY + h <= PageH - PageMargin OrElse mY <= PageMargin Then Exit Sub
            mCol += 1
            If mCol >= Math.Max(Columns, 1) Then
                mCol = 0
                mPage += 1
                mPages = mPage + 1
            End If
            mY = PageMargin
        End Sub

        Private Sub EndLine()
            mY += mLineH
            mX = 0
            mLineH = 0
        End Sub

        ' The font in world units of twips, so one measure serves the layout and every zoom.
        Private Function CurFont() As Font
            Dim st As FontStyle = If(FontBold, FontStyle.Bold, FontStyle.Regular) Or If(FontItalic, FontStyle.Italic, FontStyle.Regular)
            If mFont Is Nothing OrElse mFont.Name <> FontName OrElse mFont.Size <> FontSize * 20 OrElse mFont.Style <> st Then
                mFont = New Font(FontName, FontSize * 20, st, GraphicsUnit.World)
            End If
            Return mFont
        End Function

        Private Function Measure(ByVal text As String, ByVal f As Font, ByVal width As Single) As SizeF
            Return mMeasure.MeasureString(text, f, If(width > 0, New SizeF(width, 100000), New SizeF(100000, 100000)), Fmt(StringAlignment.Near))
        End Function

        Private Shared mFmt() As StringFormat = {MakeFmt(StringAlignment.Near), MakeFmt(StringAlignment.Center), MakeFmt(StringAlignment.Far)}

        Private Shared Function Fmt(ByVal align As StringAlignment) As StringFormat
            Return mFmt(align)
        End Function

        Private Shared Function MakeFmt(ByVal align As StringAlignment) As StringFormat
            Dim sf As New StringFormat(StringFormat.GenericTypographic)
            sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            sf.Alignment = align
            sf.LineAlignment = StringAlignment.Center
            Return sf
        End Function

        ' Pixels per twip: the page fills the width left beside a vertical scroll bar.
        Private Function Zoom() As Single
            Return Math.Max(0.02F, (Width - SystemInformation.VerticalScrollBarWidth - 2 * ViewGap) / PageW)
        End Function

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            AutoScrollMinSize = New Size(0, CInt(mPages * (PageH * Zoom() + ViewGap) + ViewGap))
            MyBase.OnResize(e)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            Focus()
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim z As Single = Zoom()
            g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            Using pen As New Pen(Color.Black, 1 / z), hf As New Font(FontName, HdrFontSize * 20, FontStyle.Regular, GraphicsUnit.World)
                For pg As Integer = 0 To mPages - 1
                    Dim top As Single = AutoScrollPosition.Y + ViewGap + pg * (PageH * z + ViewGap)
                    If top > Height OrElse top + PageH * z < 0 Then Continue For
                    Dim st As Drawing2D.GraphicsState = g.Save()
                    g.TranslateTransform(ViewGap, top)
                    g.ScaleTransform(z, z)
                    g.FillRectangle(Brushes.White, 0, 0, PageW, PageH)
                    g.SetClip(New RectangleF(0, 0, PageW, PageH))
                    If PageBorder = PageBorderSettings.pbAll Then g.DrawRectangle(pen, PageMargin, PageMargin, PageW - 2 * PageMargin, PageH - 2 * PageMargin)
                    ' Header and Footer are drawn here as one plain string, the header centred and
                    ' the footer at the left. In the library control a '|' splits them into left,
                    ' centre and right parts, and a page-number code is replaced, so such text
                    ' prints here as typed.
                    g.DrawString(Header, hf, Brushes.Black, New RectangleF(PageMargin, 0, PageW - 2 * PageMargin, PageMargin), Fmt(StringAlignment.Center))
                    g.DrawString(Footer, hf, Brushes.Black, New RectangleF(PageMargin, PageH - PageMargin, PageW - 2 * PageMargin, PageMargin), Fmt(StringAlignment.Near))
                    For Each p As Piece In mPieces
                        If p.Page <> pg Then Continue For
                        If p.Border Then g.DrawRectangle(pen, p.Box.X, p.Box.Y, p.Box.Width, p.Box.Height)
                        Dim b As RectangleF = p.Box
                        If p.Border Then b.Inflate(-CellPad, 0)
                        g.DrawString(p.Text, p.Font, Brushes.Black, b, Fmt(p.Align))
                    Next
                    g.Restore(st)
                Next
            End Using
        End Sub

    End Class

End Namespace
