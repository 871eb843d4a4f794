' Stand-in for the chart control of System.Windows.Forms.DataVisualization.Charting (outside code: Mono's Chart throws
' NotImplementedException when created, and no package registry serves a working one for net48). A small working
' replacement with only what 028_MainStateClassif calls: a Chart with its chart areas, series of data points and titles
' (each area and title at its ElementPosition, in percent of the chart), palettes, HitTest, SaveImage and Printing. It
' draws each pie series as slices of the points' shares (start angle and label style from the custom properties
' "PieStartAngle" and "PieLabelStyle" Inside/Outside), every other series as bars (Bar: horizontal, else vertical), and
' HitTest answers from the shapes of the last drawing: a label, a point, a title or a chart area.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Printing

Namespace System.Windows.Forms.DataVisualization.Charting

    ''' <summary>
    ''' This stub has only three chart types, with the same numbers as the library's enum, which has
    ''' many more (Line, Point, Area and others).
    ''' </summary>
    Public Enum SeriesChartType
        Bar = 7
        Column = 10
        Pie = 17
    End Enum

    Public Enum ChartColorPalette
        None = 0
        Pastel = 5
        BrightPastel = 12
    End Enum

    Public Enum ChartElementType
        [Nothing] = 0
        Title = 1
        PlottingArea = 2
        DataPoint = 16
        DataPointLabel = 17
    End Enum

    Public Enum Docking
        Top = 0
        Right = 1
        Bottom = 2
        Left = 3
    End Enum

    ''' <summary>A place in the chart in percent of its size (X, Y, Width, Height); Auto until one is given.</summary>
    Public Class ElementPosition
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single
        Public Property Height As Single
        ''' <summary>
        ''' In this stub Auto is read-only and is false only after the four-value constructor, and
        ''' X, Y, Width and Height accept any number. The library's ElementPosition lets Auto be set
        ''' and rejects values outside 0 to 100.
        ''' </summary>
        Public ReadOnly Property Auto As Boolean

        Public Sub New()
            Auto = True
        End Sub

        Public Sub New(ByVal fX As Single, ByVal fY As Single, ByVal fWidth As Single, ByVal fHeight As Single)
            X = fX : Y = fY : Width = fWidth : Height = fHeight
        End Sub

        Friend Function ToRectangle(ByVal oBounds As RectangleF) As RectangleF
            Return New RectangleF(oBounds.X + oBounds.Width * X / 100, oBounds.Y + oBounds.Height * Y / 100, oBounds.Width * Width / 100, oBounds.Height * Height / 100)
        End Function
    End Class

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = String.Empty
    End Class

    ''' <summary>The chart areas, series or titles of a chart, by index or by name; a change redraws the chart.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collection(Of T)

        Private ReadOnly oChart As Chart

        Friend Sub New(ByVal oOwner As Chart)
            oChart = oOwner
        End Sub

        ''' <summary>
        ''' An unknown name gives IndexOf -1, so Collection's indexer throws
        ''' ArgumentOutOfRangeException. The library's collection instead throws an
        ''' ArgumentException saying no element has that name.
        ''' </summary>
        Default Public Overloads Property Item(ByVal stName As String) As T
            Get
                Return Me(IndexOf(stName))
            End Get
            Set(ByVal value As T)
                Me(IndexOf(stName)) = value
            End Set
        End Property

        ''' <summary>The index of the element named stName; -1 when none.</summary>
        Public Overloads Function IndexOf(ByVal stName As String) As Integer
            For i As Integer = 0 To Count - 1
                If Me(i).Name = stName Then Return i
            Next
            Return -1
        End Function

        ''' <summary>
        ''' The library's collection gives an unnamed element a unique name (Series1, ChartArea1...)
        ''' and throws on a duplicate name. This stub adds the element as it is, so several elements
        ''' can share a name or keep an empty one, and lookups by name find only the first.
        ''' </summary>
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            MyBase.InsertItem(index, item)
            oChart.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As T)
            MyBase.SetItem(index, item)
            oChart.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            oChart.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            oChart.Invalidate()
        End Sub
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property BackColor As Color = Color.Empty
        Public Property Position As New ElementPosition
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Property Text As String = String.Empty
        Public Property Visible As Boolean = True
        Public Property ForeColor As Color = Color.Black
        Public Property Font As Font = Control.DefaultFont
        Public Property Docking As Docking = Docking.Top
        Public Property Position As New ElementPosition
    End Class

    ''' <summary>The custom properties of a series or a point, by name ("PieLabelStyle"...); a point without its own gives its series'.</summary>
    Public MustInherit Class DataPointCustomProperties
        Inherits ChartNamedElement

        Private ReadOnly oProperties As New Dictionary(Of String, String)

        Friend Overridable ReadOnly Property Parent As DataPointCustomProperties
            Get
                Return Nothing
            End Get
        End Property

        Default Public Property Item(ByVal stName As String) As String
            Get
                Dim stValue As String = Nothing
                If oProperties.TryGetValue(stName, stValue) Then Return stValue
                Return If(Parent Is Nothing, String.Empty, Parent(stName))
            End Get
            Set(ByVal value As String)
                oProperties(stName) = value
            End Set
        End Property
    End Class

    Public Class Series
        Inherits DataPointCustomProperties
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public Property ChartArea As String = String.Empty
        Public Property Font As Font = Control.DefaultFont
        Public Property Palette As ChartColorPalette = ChartColorPalette.None
        Public ReadOnly Property Points As DataPointCollection

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub
    End Class

    Public Class DataPoint
        Inherits DataPointCustomProperties
        Friend oSeries As Series
        Public Property YValues As Double() = {0}
        Public Property Tag As Object
        Public Property Label As String = String.Empty
        Public Property LabelForeColor As Color = Color.Black
        Public Property ToolTip As String = String.Empty
        Public Property Color As Color = Color.Empty

        Friend Overrides ReadOnly Property Parent As DataPointCustomProperties
            Get
                Return oSeries
            End Get
        End Property

        Public Sub SetValueY(ParamArray aoValues As Object())
            YValues = Array.ConvertAll(aoValues, Function(o) Convert.ToDouble(o, Globalization.CultureInfo.InvariantCulture))
        End Sub
    End Class

    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)

        Private ReadOnly oSeries As Series

        Friend Sub New(ByVal oOwner As Series)
            oSeries = oOwner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DataPoint)
            item.oSeries = oSeries
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    ''' <summary>What is under a point of the chart: its kind, and for a data point or its label the series and the point's index.</summary>
    Public Class HitTestResult
        Public Property ChartElementType As ChartElementType = ChartElementType.Nothing
        Public Property Series As Series
        Public Property PointIndex As Integer = -1
        Public Property [Object] As Object
    End Class

    ''' <summary>The printing of the chart: its document (one page, the chart in the margins), page setup, preview and print.</summary>
    Public Class PrintingManager
        Public ReadOnly Property PrintDocument As New PrintDocument

        Friend Sub New(ByVal oChart As Chart)
            AddHandler PrintDocument.PrintPage, Sub(sender As Object, e As PrintPageEventArgs) oChart.Render(e.Graphics, e.MarginBounds, New List(Of ChartHit))
        End Sub

        Public Sub PageSetup()
            Using oDialog As New PageSetupDialog With {.Document = PrintDocument}
                oDialog.ShowDialog()
            End Using
        End Sub

        Public Sub PrintPreview()
            Using oDialog As New PrintPreviewDialog With {.Document = PrintDocument}
                oDialog.ShowDialog()
            End Using
        End Sub

        Public Sub Print(ByVal bShowPrintDialog As Boolean)
            If bShowPrintDialog Then
                Using oDialog As New PrintDialog With {.Document = PrintDocument}
                    If oDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
                End Using
            End If
            PrintDocument.Print()
        End Sub
    End Class

    ''' <summary>A shape drawn: what HitTest answers for a point inside it.</summary>
    Friend Class ChartHit
        Public eType As ChartElementType
        Public oSeries As Series
        Public iPoint As Integer = -1
        Public oObject As Object
        Public oPath As GraphicsPath
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Private oHits As New List(Of ChartHit)

        Public ReadOnly Property ChartAreas As ChartNamedElementCollection(Of ChartArea)
        Public ReadOnly Property Series As ChartNamedElementCollection(Of Series)
        Public ReadOnly Property Titles As ChartNamedElementCollection(Of Title)
        Public ReadOnly Property Printing As PrintingManager

        Public Sub New()
            ChartAreas = New ChartNamedElementCollection(Of ChartArea)(Me)
            Series = New ChartNamedElementCollection(Of Series)(Me)
            Titles = New ChartNamedElementCollection(Of Title)(Me)
            Printing = New PrintingManager(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim oNewHits As New List(Of ChartHit)
            Render(e.Graphics, ClientRectangle, oNewHits)
            oHits = oNewHits
            MyBase.OnPaint(e)
        End Sub

        ''' <summary>A click may change what is drawn (a label moved inside or outside): the chart is drawn again.</summary>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Invalidate()
        End Sub

        ''' <summary>What is drawn at (iX, iY): the last shape drawn there (labels over points over areas).</summary>
        Public Function HitTest(ByVal iX As Integer, ByVal iY As Integer) As HitTestResult
            If oHits.Count = 0 AndAlso Width > 0 AndAlso Height > 0 Then
                Using oBitmap As New Bitmap(Width, Height), oGraphics As Graphics = Graphics.FromImage(oBitmap)
                    Render(oGraphics, ClientRectangle, oHits)
                End Using
            End If
            For i As Integer = oHits.Count - 1 To 0 Step -1
                If oHits(i).oPath.IsVisible(iX, iY) Then
                    Return New HitTestResult With {.ChartElementType = oHits(i).eType, .Series = oHits(i).oSeries, .PointIndex = oHits(i).iPoint, .Object = oHits(i).oObject}
                End If
            Next
            Return New HitTestResult
        End Function

        Public Sub SaveImage(ByVal oStream As IO.Stream, ByVal oFormat As ImageFormat)
            Using oBitmap As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
                Using oGraphics As Graphics = Graphics.FromImage(oBitmap)
                    Render(oGraphics, New Rectangle(0, 0, oBitmap.Width, oBitmap.Height), New List(Of ChartHit))
                End Using
                oBitmap.Save(oStream, oFormat)
            End Using
        End Sub

        Friend Sub Render(ByVal g As Graphics, ByVal oBounds As Rectangle, ByVal oNewHits As List(Of ChartHit))
            ChartDrawing.Draw(Me, g, oBounds, oNewHits)
        End Sub

        Protected Overrides Sub OnInvalidated(ByVal e As InvalidateEventArgs)
            oHits.Clear()
            MyBase.OnInvalidated(e)
        End Sub
    End Class

    ''' <summary>The drawing of a chart: areas, their series (pies or bars) with labels, then the titles.</summary>
    Friend Module ChartDrawing

        Private ReadOnly aoBrightPastel As Color() = Array.ConvertAll({"#418CF0", "#FCB441", "#E0400A", "#056492", "#BFBFBF", "#1A3B69", "#FFE382", "#129CDD", "#CA6B4B", "#005CDB", "#F3D288", "#506381", "#F1B9A8", "#E0830A", "#7893BE"}, AddressOf ColorTranslator.FromHtml)
        Private ReadOnly aoPastel As Color() = {Color.SkyBlue, Color.LimeGreen, Color.MediumOrchid, Color.LightCoral, Color.SteelBlue, Color.YellowGreen, Color.Turquoise, Color.HotPink, Color.Khaki, Color.Tan, Color.DarkSeaGreen, Color.CornflowerBlue, Color.Plum, Color.CadetBlue, Color.PeachPuff, Color.LightSalmon}

        Friend Sub Draw(ByVal oChart As Chart, ByVal g As Graphics, ByVal oBounds As Rectangle, ByVal oHits As List(Of ChartHit))
            g.SmoothingMode = SmoothingMode.AntiAlias
            Using oBrush As New SolidBrush(oChart.BackColor)
                g.FillRectangle(oBrush, oBounds)
            End Using
            Dim oLabels As New List(Of ChartHit)
            For i As Integer = 0 To oChart.ChartAreas.Count - 1
                Dim oArea As ChartArea = oChart.ChartAreas(i)
                Dim oRect As RectangleF = If(oArea.Position.Auto, New RectangleF(oBounds.X + oBounds.Width * i / oChart.ChartAreas.Count, oBounds.Y, oBounds.Width / oChart.ChartAreas.Count, oBounds.Height), oArea.Position.ToRectangle(oBounds))
                If Not oArea.BackColor.IsEmpty Then
                    Using oBrush As New SolidBrush(oArea.BackColor)
                        g.FillRectangle(oBrush, oRect)
                    End Using
                End If
                Add_Hit(oHits, ChartElementType.PlottingArea, Nothing, -1, oArea, oRect)
                For Each oSeries As Series In oChart.Series
                    If oSeries.ChartArea = oArea.Name OrElse (oSeries.ChartArea = String.Empty AndAlso i = 0) Then
                        If oSeries.ChartType = SeriesChartType.Pie Then Draw_Pie(g, oSeries, oRect, oHits, oLabels) Else Draw_Bars(g, oSeries, oRect, oHits, oLabels)
                    End If
                Next
            Next
            oHits.AddRange(oLabels)
            For Each oTitle As Title In oChart.Titles
                If Not oTitle.Visible OrElse String.IsNullOrEmpty(oTitle.Text) Then Continue For
                Dim fHeight As Single = oTitle.Font.GetHeight(g) + 4
                Dim oRect As RectangleF = If(oTitle.Position.Auto, New RectangleF(oBounds.X, If(oTitle.Docking = Docking.Bottom, oBounds.Bottom - fHeight, oBounds.Y), oBounds.Width, fHeight), oTitle.Position.ToRectangle(oBounds))
                Using oBrush As New SolidBrush(oTitle.ForeColor), oFormat As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    g.DrawString(oTitle.Text, oTitle.Font, oBrush, oRect, oFormat)
                End Using
                Add_Hit(oHits, ChartElementType.Title, Nothing, -1, oTitle, oRect)
            Next
        End Sub

        Private Function Get_Color(ByVal oSeries As Series, ByVal i As Integer) As Color
            If Not oSeries.Points(i).Color.IsEmpty Then Return oSeries.Points(i).Color
            Dim aoColors As Color() = If(oSeries.Palette = ChartColorPalette.Pastel, aoPastel, aoBrightPastel)
            Return aoColors(i Mod aoColors.Length)
        End Function

        Private Function Get_Value(ByVal oPoint As DataPoint) As Double
            Return If(oPoint.YValues.Length > 0, oPoint.YValues(0), 0)
        End Function

        ''' <summary>Each point a slice of its share of the sum of the points (their sizes), from the start angle clockwise.</summary>
        Private Sub Draw_Pie(ByVal g As Graphics, ByVal oSeries As Series, ByVal oRect As RectangleF, ByVal oHits As List(Of ChartHit), ByVal oLabels As List(Of ChartHit))
            Dim dTotal As Double = oSeries.Points.Sum(Function(p) Math.Abs(Get_Value(p)))
            If dTotal = 0 Then Exit Sub
            Dim fRadius As Single = Math.Min(oRect.Width, oRect.Height) * 0.33F
            Dim oCenter As New PointF(oRect.X + oRect.Width / 2, oRect.Y + oRect.Height / 2)
            Dim oPie As New RectangleF(oCenter.X - fRadius, oCenter.Y - fRadius, 2 * fRadius, 2 * fRadius)
            Dim fAngle As Single = 0
            Single.TryParse(oSeries("PieStartAngle"), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, fAngle)
            For i As Integer = 0 To oSeries.Points.Count - 1
                Dim oPoint As DataPoint = oSeries.Points(i)
                Dim fSweep As Single = CSng(360 * Math.Abs(Get_Value(oPoint)) / dTotal)
                If fSweep <= 0 Then Continue For
                Dim oPath As New GraphicsPath
                oPath.AddPie(oPie.X, oPie.Y, oPie.Width, oPie.Height, fAngle, fSweep)
                Using oBrush As New SolidBrush(Get_Color(oSeries, i)), oPen As New Pen(Color.White)
                    g.FillPath(oBrush, oPath)
                    g.DrawPath(oPen, oPath)
                End Using
                oHits.Add(New ChartHit With {.eType = ChartElementType.DataPoint, .oSeries = oSeries, .iPoint = i, .oObject = oPoint, .oPath = oPath})
                If oPoint.Label <> String.Empty Then
                    Dim dMiddle As Double = (fAngle + fSweep / 2) * Math.PI / 180
                    Dim bInside As Boolean = oPoint("PieLabelStyle") = "Inside"
                    Dim fDistance As Single = If(bInside, fRadius * 0.6F, fRadius * 1.12F)
                    Dim oSize As SizeF = g.MeasureString(oPoint.Label, oSeries.Font)
                    Dim fX As Single = oCenter.X + CSng(Math.Cos(dMiddle)) * fDistance
                    Dim fY As Single = oCenter.Y + CSng(Math.Sin(dMiddle)) * fDistance - oSize.Height / 2
                    ' Outside, the label lies away from the pie: on the left of a slice of the left half.
                    fX = If(bInside, fX - oSize.Width / 2, If(Math.Cos(dMiddle) < 0, fX - oSize.Width, fX))
                    Draw_Label(g, oSeries, i, New RectangleF(fX, fY, oSize.Width, oSize.Height), oLabels)
                End If
                fAngle += fSweep
            Next
        End Sub

        ''' <summary>Each point a bar from zero to its value (Bar: horizontal, else vertical), side by side in the area.</summary>
        Private Sub Draw_Bars(ByVal g As Graphics, ByVal oSeries As Series, ByVal oRect As RectangleF, ByVal oHits As List(Of ChartHit), ByVal oLabels As List(Of ChartHit))
            Dim iCount As Integer = oSeries.Points.Count
            If iCount = 0 Then Exit Sub
            Dim bHorizontal As Boolean = oSeries.ChartType = SeriesChartType.Bar
            Dim dMax As Double = Math.Max(0, oSeries.Points.Max(Function(p) Get_Value(p)))
            Dim dMin As Double = Math.Min(0, oSeries.Points.Min(Function(p) Get_Value(p)))
            If dMax = dMin Then dMax = dMin + 1
            Dim oPlot As RectangleF = RectangleF.Inflate(oRect, -oRect.Width * 0.08F, -oRect.Height * 0.1F)
            Dim fLength As Single = If(bHorizontal, oPlot.Width, oPlot.Height)
            Dim fSlot As Single = If(bHorizontal, oPlot.Height, oPlot.Width) / iCount
            For i As Integer = 0 To iCount - 1
                Dim dValue As Double = Get_Value(oSeries.Points(i))
                Dim fFrom As Single = CSng(fLength * (Math.Min(dValue, 0) - dMin) / (dMax - dMin))
                Dim fTo As Single = CSng(fLength * (Math.Max(dValue, 0) - dMin) / (dMax - dMin))
                Dim oBar As RectangleF = If(bHorizontal, New RectangleF(oPlot.X + fFrom, oPlot.Y + fSlot * (i + 0.15F), fTo - fFrom, fSlot * 0.7F),
                                                         New RectangleF(oPlot.X + fSlot * (i + 0.15F), oPlot.Bottom - fTo, fSlot * 0.7F, fTo - fFrom))
                Using oBrush As New SolidBrush(Get_Color(oSeries, i))
                    g.FillRectangle(oBrush, oBar)
                End Using
                Add_Hit(oHits, ChartElementType.DataPoint, oSeries, i, oSeries.Points(i), oBar)
                If oSeries.Points(i).Label <> String.Empty Then
                    Dim oSize As SizeF = g.MeasureString(oSeries.Points(i).Label, oSeries.Font)
                    Dim oLabel As RectangleF = If(bHorizontal, New RectangleF(oBar.Right + 2, oBar.Y + (oBar.Height - oSize.Height) / 2, oSize.Width, oSize.Height),
                                                               New RectangleF(oBar.X + (oBar.Width - oSize.Width) / 2, oBar.Y - oSize.Height - 2, oSize.Width, oSize.Height))
                    Draw_Label(g, oSeries, i, oLabel, oLabels)
                End If
            Next
        End Sub

        Private Sub Draw_Label(ByVal g As Graphics, ByVal oSeries As Series, ByVal i As Integer, ByVal oRect As RectangleF, ByVal oLabels As List(Of ChartHit))
            Using oBrush As New SolidBrush(oSeries.Points(i).LabelForeColor)
                g.DrawString(oSeries.Points(i).Label, oSeries.Font, oBrush, oRect.Location)
            End Using
            Add_Hit(oLabels, ChartElementType.DataPointLabel, oSeries, i, oSeries.Points(i), oRect)
        End Sub

        Private Sub Add_Hit(ByVal oHits As List(Of ChartHit), ByVal eType As ChartElementType, ByVal oSeries As Series, ByVal i As Integer, ByVal oObject As Object, ByVal oRect As RectangleF)
            Dim oPath As New GraphicsPath
            oPath.AddRectangle(oRect)
            oHits.Add(New ChartHit With {.eType = eType, .oSeries = oSeries, .iPoint = i, .oObject = oObject, .oPath = oPath})
        End Sub

    End Module

End Namespace
