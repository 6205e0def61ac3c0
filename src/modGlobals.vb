''' <summary>
''' Settings and helpers shared by all windows.
''' </summary>
Public Module modGlobals

    ''' <summary>
    ''' Font of the axis, legend and label text of every graph.
    ''' </summary>
    Public PlotFont As New Font(FontFamily.GenericSansSerif, 8.25F)

    ''' <summary>
    ''' Shading of light and dark records in the graphs and grids.
    ''' </summary>
    Public ColorLight As Color = Color.LightYellow
    Public ColorDark As Color = Color.LightSlateGray

    ''' <summary>
    ''' A data file's key is its name without the extension, so the files of one experiment
    ''' (run1.CDTA, run1.MDTA, ...) share it. A path keeps its folder.
    ''' </summary>
    Public Function MakeFileKey(ByVal strFilename As String) As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(strFilename), IO.Path.GetFileNameWithoutExtension(strFilename))
    End Function

End Module
