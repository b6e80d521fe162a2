' Stands in for System.Windows.Forms.DataVisualization.Charting (System.Windows.Forms.
' DataVisualization.dll), the chart control of the .NET Framework: Mono's build throws
' NotImplementedException in ChartAreas.Add, Series.Add, Points.AddY and SaveImage and
' NullReferenceException in Legends.Add and Titles.Add, and no package serves it for net48.
' These classes are compiled into the program under the same full names and so hide the
' framework's ones. They have only the members the program calls (frm_Grafik and its designer)
' and paint the series plainly with GDI+: columns, horizontal bars, lines or pie slices in the
' colours of the palette, the titles, a simple legend and the points' axis labels. SaveImage
' writes that picture in the format asked for; Printing previews, sets up and prints it.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    ''' <summary>The chart types the program sets (with the framework's values).</summary>
    Public Enum SeriesChartType
        Line = 3
        Bar = 7
        Column = 10
        Pie = 17
    End Enum

    ''' <summary>The palettes; frm_Grafik steps through the twelve after None by number.</summary>
    Public Enum ChartColorPalette
        None = 0
        Bright
        Grayscale
        Excel
        Light
        Pastel
        EarthTones
        SemiTransparent
        Berry
        Chocolate
        Fire
        SeaGreen
        BrightPastel
    End Enum

    ''' <summary>The image formats; frm_Grafik passes them by number.</summary>
    Public Enum ChartImageFormat
        Jpeg = 0
        Png = 1
        Bmp = 2
        Tiff = 3
        Gif = 4
        Emf = 5
    End Enum

    ''' <summary>A part of a chart: a change to it repaints the chart it belongs to.</summary>
    Public MustInherit Class ChartElement
        Friend Owner As Chart

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>A list of chart parts; adding, removing or clearing repaints the chart.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartElement)
        Inherits Collection(Of T)
        Friend ReadOnly Owner As Chart

        Friend Sub New(owner As Chart)
            Me.Owner = owner
        End Sub

        ''' <summary>
        ''' No name is checked here, so an element whose Name is already in the list is added
        ''' anyway; the framework's collection throws an ArgumentException for a duplicate name.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.Owner = Owner
            MyBase.InsertItem(index, item)
            Owner.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            item.Owner = Owner
            MyBase.SetItem(index, item)
            Owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Owner.Invalidate()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Public Overloads Function Add(name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function
    End Class

    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
        Friend Sub New(owner As Chart)
            MyBase.New(owner)
        End Sub

        Public Overloads Function Add(text As String) As Title
            Dim t As New Title With {.Text = text}
            Add(t)
            Return t
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartElement
        Public Property Name As String = ""
        Public ReadOnly Property AxisX As New Axis(Me)
    End Class

    ''' <summary>The category axis; Interval n labels every n-th point (0: as many as fit).</summary>
    Public Class Axis
        Private ReadOnly Area As ChartArea
        Private mInterval As Double

        Friend Sub New(area As ChartArea)
            Me.Area = area
        End Sub

        Public Property Interval As Double
            Get
                Return mInterval
            End Get
            Set(value As Double)
                mInterval = value
                Area.Changed()
            End Set
        End Property
    End Class

    Public Class Legend
        Inherits ChartElement
        Public Property Name As String = ""
    End Class

    Public Class Title
        Inherits ChartElement
        Private mText As String = ""

        Public Property Text As String
            Get
                Return mText
            End Get
            Set(value As String)
                mText = value
                Changed()
            End Set
        End Property
    End Class

    Public Class Series
        Inherits ChartElement
        Private mChartType As SeriesChartType = SeriesChartType.Column
        Private mBorderWidth As Integer = 1
        Private mLegendText As String = ""

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Property Name As String = ""
        ''' <summary>
        ''' ChartArea and Legend are only stored and never read by the drawing, which puts every
        ''' series into one plot and one legend; the framework draws each series in the chart area
        ''' and the legend that these names give.
        ''' </summary>
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public ReadOnly Property Points As DataPointCollection

        Public Property ChartType As SeriesChartType
            Get
                Return mChartType
            End Get
            Set(value As SeriesChartType)
                mChartType = value
                Changed()
            End Set
        End Property

        ''' <summary>The width of a line series' line.</summary>
        Public Property BorderWidth As Integer
            Get
                Return mBorderWidth
            End Get
            Set(value As Integer)
                mBorderWidth = value
                Changed()
            End Set
        End Property

        ''' <summary>The series' text in the legend; empty shows its Name.</summary>
        Public Property LegendText As String
            Get
                Return mLegendText
            End Get
            Set(value As String)
                mLegendText = value
                Changed()
            End Set
        End Property
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly Series As Series

        Friend Sub New(series As Series)
            Me.Series = series
        End Sub

        ''' <summary>Adds a point with the value given; returns its index.</summary>
        Public Function AddY(yValue As Object) As Integer
            Add(New DataPoint With {.YValues = {Convert.ToDouble(yValue)}})
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            item.Series = Series
            MyBase.InsertItem(index, item)
            Series.Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Series.Changed()
        End Sub
    End Class

    Public Class DataPoint
        Friend Series As Series
        Private mAxisLabel As String = ""

        Public Property YValues As Double() = {0.0}

        ''' <summary>The point's text on the category axis (on its slice for a pie).</summary>
        Public Property AxisLabel As String
            Get
                Return mAxisLabel
            End Get
            Set(value As String)
                mAxisLabel = value
                If Series IsNot Nothing Then Series.Changed()
            End Set
        End Property
    End Class

    ''' <summary>Prints the chart's picture, fitted into the page's margins.</summary>
    Public Class PrintingManager
        Private ReadOnly Chart As Chart

        Friend Sub New(chart As Chart)
            Me.Chart = chart
            AddHandler PrintDocument.PrintPage, AddressOf PrintPage
        End Sub

        Public Property PrintDocument As New PrintDocument

        Public Sub PrintPreview()
            Using dlg As New PrintPreviewDialog With {.Document = PrintDocument}
                dlg.ShowDialog()
            End Using
        End Sub

        Public Sub PageSetup()
            Using dlg As New PageSetupDialog With {.Document = PrintDocument}
                dlg.ShowDialog()
            End Using
        End Sub

        Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
            Using bmp = Chart.Picture()
                Dim m = e.MarginBounds
                Dim scale = Math.Min(m.Width / bmp.Width, m.Height / bmp.Height)
                e.Graphics.DrawImage(bmp, m.Left, m.Top, CSng(bmp.Width * scale), CSng(bmp.Height * scale))
            End Using
            e.HasMorePages = False
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private mPalette As ChartColorPalette = ChartColorPalette.BrightPastel

        Public Sub New()
            ChartAreas = New ChartAreaCollection(Me)
            Legends = New LegendCollection(Me)
            Series = New SeriesCollection(Me)
            Titles = New TitleCollection(Me)
            Printing = New PrintingManager(Me)
            BackColor = Color.White
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        End Sub

        Public ReadOnly Property ChartAreas As ChartAreaCollection
        Public ReadOnly Property Legends As LegendCollection
        Public ReadOnly Property Series As SeriesCollection
        Public ReadOnly Property Titles As TitleCollection
        Public ReadOnly Property Printing As PrintingManager

        Public Property Palette As ChartColorPalette
            Get
                Return mPalette
            End Get
            Set(value As ChartColorPalette)
                mPalette = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>Writes the chart's picture to the file in the format given.</summary>
        Public Sub SaveImage(imageFileName As String, format As ChartImageFormat)
            Using bmp = Picture()
                ' The Emf file holds only a bitmap copy of the picture, whereas the framework
                ' records the chart's drawing as vector metafile commands.
                If format = ChartImageFormat.Emf Then
                    WriteEmf(bmp, imageFileName)
                Else
                    bmp.Save(imageFileName, {ImageFormat.Jpeg, ImageFormat.Png, ImageFormat.Bmp, ImageFormat.Tiff, ImageFormat.Gif}(format))
                End If
            End Using
        End Sub

        ''' <summary>
        ''' Writes the picture as an enhanced metafile (libgdiplus records none): a header, one
        ''' StretchDIBits record with the picture as a 32-bit bottom-up bitmap, and the end record.
        ''' </summary>
        Private Shared Sub WriteEmf(bmp As Bitmap, fileName As String)
            Dim w = bmp.Width, h = bmp.Height, bits = w * h * 4
            Dim rows = bmp.LockBits(New Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb)
            Dim pixels(bits - 1) As Byte
            For y = 0 To h - 1
                Runtime.InteropServices.Marshal.Copy(rows.Scan0 + y * rows.Stride, pixels, (h - 1 - y) * w * 4, w * 4)
            Next
            bmp.UnlockBits(rows)
            Using o As New IO.BinaryWriter(IO.File.Create(fileName))
                ' EMR_HEADER: bounds in pixels, frame in 0.01 mm at 96 dpi, a 1920x1080 reference device.
                For Each v In {1, 108, 0, 0, w - 1, h - 1, 0, 0, CInt(w * 2540 / 96) - 1, CInt(h * 2540 / 96) - 1, &H464D4520, &H10000, 108 + 120 + bits + 20, 3}
                    o.Write(v)
                Next
                o.Write(CShort(1)) : o.Write(CShort(0))
                For Each v In {0, 0, 0, 1920, 1080, 508, 286, 0, 0, 0, 508000, 285750}
                    o.Write(v)
                Next
                ' EMR_STRETCHDIBITS with SRCCOPY, its BITMAPINFOHEADER at 80 and the bits at 120.
                For Each v In {81, 120 + bits, 0, 0, w - 1, h - 1, 0, 0, 0, 0, w, h, 80, 40, 120, bits, 0, &HCC0020, w, h}
                    o.Write(v)
                Next
                For Each v In {40, w, h}
                    o.Write(v)
                Next
                o.Write(CShort(1)) : o.Write(CShort(32))
                For Each v In {0, bits, 3780, 3780, 0, 0}
                    o.Write(v)
                Next
                o.Write(pixels)
                ' EMR_EOF
                For Each v In {14, 20, 0, 16, 20}
                    o.Write(v)
                Next
            End Using
        End Sub

        ''' <summary>The chart painted on a bitmap of the control's size.</summary>
        Friend Function Picture() As Bitmap
            Dim bmp As New Bitmap(Math.Max(Width, 1), Math.Max(Height, 1))
            Using g = Graphics.FromImage(bmp)
                Draw(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End Using
            Return bmp
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Draw(e.Graphics, ClientRectangle)
        End Sub

        Private Function Colors() As Color()
            Select Case mPalette
                Case ChartColorPalette.Bright : Return {Color.Green, Color.Blue, Color.Purple, Color.Lime, Color.Fuchsia, Color.Teal, Color.Yellow, Color.Gray, Color.Aqua, Color.Navy, Color.Maroon, Color.Red}
                Case ChartColorPalette.Grayscale : Return {Color.FromArgb(200, 200, 200), Color.FromArgb(128, 128, 128), Color.FromArgb(64, 64, 64), Color.FromArgb(160, 160, 160), Color.FromArgb(96, 96, 96), Color.FromArgb(32, 32, 32)}
                Case ChartColorPalette.Excel : Return {Color.FromArgb(153, 153, 255), Color.FromArgb(153, 51, 102), Color.FromArgb(255, 255, 204), Color.FromArgb(204, 255, 255), Color.FromArgb(102, 0, 102), Color.FromArgb(255, 128, 128), Color.FromArgb(0, 102, 204), Color.FromArgb(204, 204, 255)}
                Case ChartColorPalette.Light : Return {Color.Lavender, Color.LavenderBlush, Color.PeachPuff, Color.LemonChiffon, Color.MistyRose, Color.Honeydew, Color.AliceBlue, Color.WhiteSmoke, Color.AntiqueWhite, Color.LightCyan}
                Case ChartColorPalette.Pastel : Return {Color.SkyBlue, Color.LimeGreen, Color.MediumOrchid, Color.LightCoral, Color.SteelBlue, Color.YellowGreen, Color.Turquoise, Color.HotPink, Color.Khaki, Color.Tan}
                Case ChartColorPalette.EarthTones : Return {Color.FromArgb(255, 128, 0), Color.DarkGoldenrod, Color.FromArgb(192, 64, 0), Color.OliveDrab, Color.Peru, Color.FromArgb(192, 192, 0), Color.ForestGreen, Color.Chocolate, Color.Olive, Color.LightSeaGreen}
                Case ChartColorPalette.SemiTransparent : Return {Color.FromArgb(150, 255, 0, 0), Color.FromArgb(150, 0, 255, 0), Color.FromArgb(150, 0, 0, 255), Color.FromArgb(150, 255, 255, 0), Color.FromArgb(150, 0, 255, 255), Color.FromArgb(150, 255, 0, 255)}
                Case ChartColorPalette.Berry : Return {Color.BlueViolet, Color.MediumOrchid, Color.RoyalBlue, Color.MediumVioletRed, Color.Blue, Color.Orchid, Color.MediumSlateBlue, Color.FromArgb(192, 0, 192), Color.MediumBlue, Color.Purple}
                Case ChartColorPalette.Chocolate : Return {Color.Sienna, Color.Chocolate, Color.DarkRed, Color.Peru, Color.Brown, Color.SandyBrown, Color.SaddleBrown, Color.FromArgb(192, 64, 0), Color.Firebrick, Color.FromArgb(182, 92, 58)}
                Case ChartColorPalette.Fire : Return {Color.Gold, Color.Red, Color.DeepPink, Color.Crimson, Color.DarkOrange, Color.Magenta, Color.Yellow, Color.OrangeRed, Color.MediumVioletRed, Color.FromArgb(221, 226, 33)}
                Case ChartColorPalette.SeaGreen : Return {Color.SeaGreen, Color.MediumAquamarine, Color.SteelBlue, Color.DarkCyan, Color.CadetBlue, Color.MediumSeaGreen, Color.MediumTurquoise, Color.LightSteelBlue, Color.DarkSeaGreen, Color.SkyBlue}
                Case Else : Return {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10), Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105), Color.FromArgb(255, 227, 130), Color.FromArgb(18, 156, 221), Color.FromArgb(202, 107, 75), Color.FromArgb(0, 92, 219)}
            End Select
        End Function

        ''' <summary>Paints titles, legend and series into the rectangle given.</summary>
        Private Sub Draw(g As Graphics, bounds As Rectangle)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.Clear(BackColor)
            Dim pal = Colors()
            Dim area As RectangleF = Rectangle.Inflate(bounds, -6, -6)
            Using titleFont As New Font(Font.FontFamily, Font.Size + 3, Global.System.Drawing.FontStyle.Bold)
                For Each t In Titles
                    Dim sz = g.MeasureString(t.Text, titleFont, CInt(area.Width))
                    g.DrawString(t.Text, titleFont, Brushes.Black, New RectangleF(area.Left, area.Top, area.Width, sz.Height), New StringFormat With {.Alignment = StringAlignment.Center})
                    area = RectangleF.FromLTRB(area.Left, area.Top + sz.Height + 4, area.Right, area.Bottom)
                Next
            End Using
            If Series.Count = 0 Then Exit Sub
            Dim pie = Series(0).ChartType = SeriesChartType.Pie

            ' The legend: one entry per series (per point for a pie), on the right.
            If Legends.Count > 0 Then
                Dim items As New List(Of String)
                If pie Then
                    items.AddRange(Series(0).Points.Select(Function(p) p.AxisLabel))
                Else
                    items.AddRange(Series.Select(Function(s) If(s.LegendText <> "", s.LegendText, s.Name)))
                End If
                Dim lineH = Font.GetHeight(g) + 4
                Dim w = Math.Min(items.Select(Function(s) g.MeasureString(s, Font).Width).DefaultIfEmpty(0).Max() + 22, area.Width / 3)
                Dim y = area.Top + Math.Max(0, (area.Height - lineH * items.Count) / 2)
                For i = 0 To items.Count - 1
                    Using b As New SolidBrush(pal(i Mod pal.Length))
                        g.FillRectangle(b, area.Right - w, y + 2, 12, lineH - 6)
                    End Using
                    g.DrawString(items(i), Font, Brushes.Black, New RectangleF(area.Right - w + 16, y, w - 16, lineH))
                    y += lineH
                Next
                area = RectangleF.FromLTRB(area.Left, area.Top, area.Right - w - 8, area.Bottom)
            End If

            If pie Then
                DrawPie(g, Series(0), area, pal)
            Else
                DrawAxes(g, area, pal)
            End If
        End Sub

        Private Sub DrawPie(g As Graphics, s As Series, area As RectangleF, pal As Color())
            Dim total = s.Points.Sum(Function(p) Math.Abs(p.YValues(0)))
            Dim d = Math.Min(area.Width, area.Height) - 4
            If total = 0 OrElse d <= 0 Then Exit Sub
            Dim r As New RectangleF(area.Left + (area.Width - d) / 2, area.Top + (area.Height - d) / 2, d, d)
            Dim start As Single = -90
            Dim centre As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            For i = 0 To s.Points.Count - 1
                Dim sweep = CSng(360 * Math.Abs(s.Points(i).YValues(0)) / total)
                Using b As New SolidBrush(pal(i Mod pal.Length))
                    g.FillPie(b, r.X, r.Y, r.Width, r.Height, start, sweep)
                End Using
                g.DrawPie(Pens.White, r.X, r.Y, r.Width, r.Height, start, sweep)
                If sweep > 0 Then
                    Dim a = (start + sweep / 2) * Math.PI / 180
                    g.DrawString(s.Points(i).AxisLabel, Font, Brushes.Black, CSng(r.X + d / 2 + Math.Cos(a) * d / 3), CSng(r.Y + d / 2 + Math.Sin(a) * d / 3), centre)
                End If
                start += sweep
            Next
        End Sub

        ''' <summary>Columns, bars and lines over one category axis and one value axis.</summary>
        Private Sub DrawAxes(g As Graphics, area As RectangleF, pal As Color())
            Dim n = Series.Max(Function(s) s.Points.Count)
            If n = 0 Then Exit Sub
            Dim values = Series.SelectMany(Function(s) s.Points).Select(Function(p) p.YValues(0)).ToList()
            Dim lo = Math.Min(0, values.Min()), hi = Math.Max(0, values.Max())
            If hi = lo Then hi = lo + 1
            ' A step of 1, 2 or 5 times a power of ten giving about five grid lines.
            Dim raw = (hi - lo) / 5, mag = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim stepV = {1, 2, 5, 10}.Select(Function(f) f * mag).First(Function(v) v >= raw)
            lo = Math.Floor(lo / stepV) * stepV
            hi = Math.Ceiling(hi / stepV) * stepV

            Dim horizontal = Series(0).ChartType = SeriesChartType.Bar
            Dim labels = Enumerable.Range(0, n).Select(Function(i) If(Series(0).Points.Count > i AndAlso Series(0).Points(i).AxisLabel <> "", Series(0).Points(i).AxisLabel, CStr(i + 1))).ToList()
            Dim interval = If(ChartAreas.Count > 0, CInt(ChartAreas(0).AxisX.Interval), 0)
            Dim valueTexts = Enumerable.Range(0, CInt((hi - lo) / stepV) + 1).Select(Function(k) (lo + k * stepV).ToString("N0")).ToList()
            Dim lineH = Font.GetHeight(g)
            Dim labelW = labels.Max(Function(l) g.MeasureString(l, Font).Width)
            Dim valueW = valueTexts.Max(Function(l) g.MeasureString(l, Font).Width)

            ' The plot: left of it the value or category texts, below it the other.
            Dim plot As RectangleF, rotate = False
            If horizontal Then
                plot = RectangleF.FromLTRB(area.Left + Math.Min(labelW, area.Width / 3) + 6, area.Top + 4, area.Right - valueW / 2, area.Bottom - lineH - 6)
            Else
                Dim slot = (area.Width - valueW - 6) / n * Math.Max(interval, 1)
                rotate = labelW > slot
                Dim below = If(rotate, Math.Min(labelW, area.Height / 3), lineH)
                plot = RectangleF.FromLTRB(area.Left + valueW + 6, area.Top + 4, area.Right - 4, area.Bottom - below - 6)
            End If
            If plot.Width <= 0 OrElse plot.Height <= 0 Then Exit Sub
            Dim valueLen = If(horizontal, plot.Width, plot.Height)
            Dim catLen = If(horizontal, plot.Height, plot.Width) / n
            Dim pos = Function(v As Double) CSng((v - lo) / (hi - lo) * valueLen)

            ' Grid lines with their values.
            Dim nearFar As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            Dim centre As New StringFormat With {.Alignment = StringAlignment.Center}
            For k = 0 To valueTexts.Count - 1
                Dim p = pos(lo + k * stepV)
                If horizontal Then
                    g.DrawLine(Pens.Gainsboro, plot.Left + p, plot.Top, plot.Left + p, plot.Bottom)
                    g.DrawString(valueTexts(k), Font, Brushes.Black, plot.Left + p, plot.Bottom + 3, centre)
                Else
                    g.DrawLine(Pens.Gainsboro, plot.Left, plot.Bottom - p, plot.Right, plot.Bottom - p)
                    g.DrawString(valueTexts(k), Font, Brushes.Black, plot.Left - 3, plot.Bottom - p, nearFar)
                End If
            Next

            ' Category texts at the middle of each slot.
            For i = 0 To n - 1 Step Math.Max(interval, 1)
                Dim c = (i + 0.5F) * catLen
                If horizontal Then
                    g.DrawString(labels(i), Font, Brushes.Black, New RectangleF(area.Left, plot.Top + c - lineH / 2, plot.Left - area.Left - 4, lineH), nearFar)
                ElseIf rotate Then
                    Dim st = g.Save()
                    g.TranslateTransform(plot.Left + c, plot.Bottom + 3)
                    g.RotateTransform(-90)
                    g.DrawString(labels(i), Font, Brushes.Black, New RectangleF(-(area.Bottom - plot.Bottom), -lineH / 2, area.Bottom - plot.Bottom - 3, lineH), nearFar)
                    g.Restore(st)
                Else
                    g.DrawString(labels(i), Font, Brushes.Black, plot.Left + c, plot.Bottom + 3, centre)
                End If
            Next

            ' The series: bars side by side in each slot, lines through the slots' middles.
            Dim barred = Series.Where(Function(s) s.ChartType <> SeriesChartType.Line).ToList()
            Dim zero = pos(0)
            For si = 0 To Series.Count - 1
                Dim s = Series(si)
                Dim col = pal(si Mod pal.Length)
                If s.ChartType = SeriesChartType.Line Then
                    Dim pts = s.Points.Select(Function(p, i) New PointF(plot.Left + (i + 0.5F) * catLen, plot.Bottom - pos(p.YValues(0)))).ToArray()
                    Using pen As New Pen(col, Math.Max(s.BorderWidth, 1))
                        If pts.Length > 1 Then g.DrawLines(pen, pts)
                    End Using
                    Using b As New SolidBrush(col)
                        If pts.Length = 1 Then g.FillEllipse(b, pts(0).X - 4, pts(0).Y - 4, 8, 8)
                    End Using
                Else
                    Dim w = catLen * 0.8F / barred.Count
                    Dim offset = catLen * 0.1F + barred.IndexOf(s) * w
                    Using b As New SolidBrush(col)
                        For i = 0 To s.Points.Count - 1
                            Dim v = pos(s.Points(i).YValues(0))
                            Dim a = Math.Min(v, zero), len = Math.Max(Math.Abs(v - zero), 1)
                            If horizontal Then
                                g.FillRectangle(b, plot.Left + a, plot.Top + i * catLen + offset, len, w)
                            Else
                                g.FillRectangle(b, plot.Left + i * catLen + offset, plot.Bottom - a - len, w, len)
                            End If
                        Next
                    End Using
                End If
            Next
            g.DrawRectangle(Pens.DimGray, plot.X, plot.Y, plot.Width, plot.Height)
        End Sub
    End Class

End Namespace
