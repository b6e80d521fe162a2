''' <summary>
''' Shows a grid of integer values as a chart, with one series per row, per-row legend texts and
''' per-point axis labels, and lets the user switch the chart type, preview and set up printing, and
''' save the chart as an image. Callers must call MyPointsCountSet first, because it sizes the
''' arrays and clears old series. They then fill values, legends and labels through the write-only
''' members, which take 1-based indices and store them 0-based, and finally call MyChartShow. The
''' type buttons only work after MyChartShow, since they loop over the series it created.
''' </summary>
Public Class frm_Grafik

    Private Points(,) As Integer
    Private PointsX As Integer
    Private PointsY As Integer
    Private LegendX() As String
    Private LabelY() As String

    '--- Property für den Titel der grafischen Darstellung ---
    Friend WriteOnly Property MyTitleSet() As String
        Set(ByVal Value As String)
            ' Each assignment adds another title; earlier titles are kept.
            MSChart.Titles.Add(Value)
        End Set
    End Property

    '--- Sub für die Anzahl der Daten ---
    '    Point=Values
    '    0: X
    '    0: Y
    Friend Sub MyPointsCountSet(ByVal Px As Short, ByVal Py As Short)
        ' Counts become highest 0-based indices, e.g. Px=3, Py=12 gives PointsX=2, PointsY=11, so
        ' arrays hold 3 rows of 12 values.
        PointsX = Px - 1
        PointsY = Py - 1
        ReDim Points(PointsX, PointsY)
        ReDim LegendX(PointsX)
        ReDim LabelY(PointsY)
        ' Clearing stops a later MyChartShow from adding to series left over from a previous data
        ' set.
        MSChart.Series.Clear()
        '--- Nur 1 Valuereihe => Kreis möglich ---
        radType4.Enabled = (PointsX = 0)
    End Sub

    '--- Property für die Values ---
    Default Friend WriteOnly Property MyPointSet(ByVal Px As Short, ByVal Py As Short) As Integer
        Set(ByVal Value As Integer)
            ' Indices are 1-based, so MyPointSet(1, 1) fills Points(0, 0). Calling this before
            ' MyPointsCountSet fails because the array does not exist yet.
            Points(Px - 1, Py - 1) = Value
        End Set
    End Property

    '--- Property für die Legenden ---
    Friend WriteOnly Property MyLegendSet(ByVal Px As Short) As String
        Set(ByVal Value As String)
            LegendX(Px - 1) = Value
        End Set
    End Property

    '--- Property für die Beschriftungen ---
    Friend WriteOnly Property MyLabelSet(ByVal Py As Short) As String
        Set(ByVal Value As String)
            LabelY(Py - 1) = Value
        End Set
    End Property

    '--- Grafik anzeigen ---
    Friend Sub MyChartShow()
        Dim X, Y As Short

        '--- Chart erstellen ---
        For X = 0 To PointsX
            ' Str$ gives non-negative numbers a leading space, so series are named " 0", " 1", and
            ' so on.
            MSChart.Series.Add(Str$(X))
            '--- Legende definieren ---
            If PointsX > 0 Then _
            MSChart.Series(X).LegendText = LegendX(X)
            ' Each row becomes one series, with one point per column.
            For Y = 0 To PointsY
                '--- Einträge zuweisen ---
                MSChart.Series(X).Points.AddY(Points(X, Y))
            Next Y
        Next X

        '--- Beschriftung Y-Achse ---
        For Y = 0 To PointsY
            ' An empty label is replaced by a space so every point gets an explicit axis label.
            If LabelY(Y) = "" Then LabelY(Y) = " "
            ' Labels are set only on the first series, whose point positions label the shared X
            ' axis.
            MSChart.Series(0).Points(Y).AxisLabel = LabelY(Y)
        Next Y

        '--- Legende bei einem Diagramm ausblenden ---
        If PointsX = 0 Then MSChart.Legends.Clear()

    End Sub

    '--- ESC ---
    Private Sub MyBtnCancel_MyClick() Handles MyBtnCancel.MyClick
        Me.Close()
    End Sub

    '---- ESC drücken ---
    Private Sub frm_Grafik_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar = Chr(27) Then Me.Close()

    End Sub

    '--- Initialisieren des Formulars ---
    Private Sub frmGrafik_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        SetHelpTopic(Me, "Grafische Darstellung")

        ' An interval of 1 lets every point's axis label show, not just every few.
        MSChart.ChartAreas(0).AxisX.Interval = 1

    End Sub

    '--- Vorschau anzeigen ---
    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnPreview.Click
        ' The form stops being topmost so the preview window is not hidden behind it; topmost is
        ' restored afterwards.
        TopMost = False
        MSChart.Printing.PrintPreview()
        TopMost = True
    End Sub

    '--- Seite einrichten ---
    Private Sub btnPageSetUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnPageSetUp.Click
        MSChart.Printing.PageSetup()
    End Sub

    '--- Grafik als Bild abspeichern ---
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles btnSave.Click
        Dim ImageForm As Short
        SaveFileDialog1.Filter = _
        "Bitmaps (*.bmp)|*.bmp|GIF (*.gif)|*.gif|JPEG (*.jpg)|*.jpg|TIFF (*.tiff)|*.tiff|Metafiles (*.emf)|*.emf"
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso _
        Not SaveFileDialog1.FileName = "" Then
            ' FilterIndex is 1-based in the order of the filter string. Each entry maps to the
            ' matching ChartImageFormat value, e.g. entry 1 (bmp) gives 2 (Bmp).
            Select Case SaveFileDialog1.FilterIndex
                Case Is = 1
                    ImageForm = 2
                Case Is = 2
                    ImageForm = 4
                Case Is = 3
                    ImageForm = 0
                Case Is = 4
                    ImageForm = 3
                Case Is = 5
                    ImageForm = 5
            End Select
            MSChart.SaveImage(SaveFileDialog1.FileName, ImageForm)
        End If
    End Sub

    '--- Typ des Diagramms ändern ---
    Private Sub radType_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles radType3.Click, radType2.Click, radType1.Click, radType4.Click
        ' This touches series 0 to PointsX, which exist only after MyChartShow has run.
        Dim XCount As Short
        For XCount = 0 To PointsX
            If radType1.Checked Then
                MSChart.Series(XCount).ChartType = DataVisualization.Charting.SeriesChartType.Column
            End If
            If radType2.Checked Then  'Standard
                MSChart.Series(XCount).ChartType = DataVisualization.Charting.SeriesChartType.Line
            End If
            ' The line type also gets a thicker border so the lines stand out.
            If radType2.Checked Then MSChart.Series(XCount).BorderWidth = 6
            If radType3.Checked Then _
            MSChart.Series(XCount).ChartType = DataVisualization.Charting.SeriesChartType.Bar
            If radType4.Checked Then _
            MSChart.Series(XCount).ChartType = DataVisualization.Charting.SeriesChartType.Pie
        Next XCount
    End Sub

    '--- Palette ändern ---
    Private Sub btnPalette_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPalette.Click
        ' Wechselt durch die zwölf Paletten durch
        MSChart.Palette = MSChart.Palette Mod 12 + 1

    End Sub

End Class
