Partial Public Class F_STrend

    ''' <summary>The colour given to each security's curve (key: its id), kept between two drawings of the chart.</summary>
    Private slColorSecurity As New SortedList
    Private oRandomColorSecurity As New Random

    ''' <summary>The sector button that Translate_F_STrend names; the designer places none.</summary>
    Friend SectorButton As New ToolStripButton

End Class
