Public Class ChartTests
    ''' <summary>
    ''' Grafik > Speichern: a chart of two rows, filled as the statistics forms fill it, is written
    ''' through the save dialog in the format of the filter chosen, showing both series.
    ''' </summary>
    Public Sub TestGrafikSavesTheChartOfTwoRows()
        InMain(Sub()
                   myfrmGrafik = New frm_Grafik
                   Dim f = myfrmGrafik
                   f.Show()
                   f.MyTitleSet = "Kreuztabelle"
                   f.MyPointsCountSet(2, 3)
                   For Y As Short = 1 To 3
                       f(1, Y) = 10 * Y
                       f(2, Y) = 40 - 10 * Y
                       f.MyLabelSet(Y) = "Monat " & Y
                   Next
                   f.MyLegendSet(1) = "Mitglieder"
                   f.MyLegendSet(2) = "Gäste"
                   f.MyChartShow()
                   Check.AreEqual("Mitglieder:10;20;30|Gäste:30;20;10", String.Join("|", f.MSChart.Series.Select(Function(s) s.LegendText & ":" & String.Join(";", s.Points.Select(Function(p) p.YValues(0))))), "series")

                   Dim file = Path.Combine(TempDir(), "Grafik.bmp")
                   f.SaveFileDialog1.FileName = file
                   f.SaveFileDialog1.FilterIndex = 1
                   Answering(Sub() f.btnSave.PerformClick())
                   Using img As New Bitmap(file)
                       Check.IsTrue(img.RawFormat.Equals(Imaging.ImageFormat.Bmp), "a bitmap as the filter chose")
                       Dim colours As New HashSet(Of Integer)
                       For x = 0 To img.Width - 1 Step 2
                           For y = 0 To img.Height - 1 Step 2
                               colours.Add(img.GetPixel(x, y).ToArgb())
                           Next
                       Next
                       ' The first two colours of the chart's palette: one per series.
                       Check.IsTrue(colours.Contains(Color.FromArgb(65, 140, 240).ToArgb()) AndAlso colours.Contains(Color.FromArgb(252, 180, 65).ToArgb()), "both series painted")
                   End Using
                   f.Close()
               End Sub)
    End Sub
End Class
