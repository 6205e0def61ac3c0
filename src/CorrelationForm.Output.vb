' Draws the correlation graph on the picture box and on printed pages, and exports it to the
' clipboard, an image file or a printer. Graph_Paint and PrintPage each set the shared Space
' rectangle from their own surface first. Both then call SetupGraph, PlotData, DrawTrendline,
' DrawTitle and DrawCorrelativeInfo in that order. Copy and save capture the on-screen box as a
' bitmap, while printing goes through the inherited myDoc and its PrintPage handler.
Option Strict Off

Partial Public Class CorrelationForm
    Inherits DataForm

#Region "Supporting Classes"
    Private Enum DataType
        Subject
        Label
    End Enum

    Private Enum Colorization
        None
        Subject
        Deviance
        Time
        LightDark
    End Enum

    Private Enum TimerType
        Cropping
        Dot
    End Enum
#End Region

#Region "Private Constants"
    'Plot constants
#End Region

#Region "Class Variables"


#End Region
#Region "Graph Display"
    ''' <summary>
    ''' Space is reset on every paint because PrintPage overwrites it with page-margin values. X is
    ''' fixed at 75, while Width subtracts LEFT_BUFFER and RIGHT_BUFFER from the box width.
    ''' </summary>
    Private Sub Graph_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles picGraph.Paint
        Space.X = 75
        Space.Y = TOP_BUFFER
        Space.Width = picGraph.Width - LEFT_BUFFER - RIGHT_BUFFER
        Space.Height = picGraph.Height - TOP_BUFFER - BOTTOM_BUFFER - X_TICK - 1
        ' Drawing is skipped entirely when either span is zero or the plot area has no size. For
        ' example, a box shorter than the top and bottom buffers gives Height <= 0 and only the
        ' background shows.
        If xSpan > 0 And ySpan > 0 And Space.Width > 0 And Space.Height > 0 Then
            SetupGraph(e.Graphics)
            ' Points are plotted only when subjects are loaded and Thinking is False. The
            ' trendline, title and correlative info are still drawn without them.
            If _CurrentSubjects.Count > 0 And Not Thinking Then
                Me.Cursor = Cursors.WaitCursor
                PlotData(e.Graphics)
                Me.Cursor = Cursors.Default
            End If

            DrawTrendline(e.Graphics)
            DrawTitle(e.Graphics, False)
            DrawCorrelativeInfo(e.Graphics)
        End If
    End Sub

    Private Sub Graph_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picGraph.Resize
        ' Forces a repaint so Graph_Paint recomputes Space for the new size.
        picGraph.Refresh()
    End Sub
#End Region

#Region "Copy/Save/Print"
    Private Sub CopyGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuCopy.Click
        ' The bitmap is not disposed here because CopyImage keeps it and disposes it on the next
        ' copy.
        Dim tmpImg As New Bitmap(picGraph.Width, picGraph.Height)
        picGraph.DrawToBitmap(tmpImg, New Rectangle(0, 0, picGraph.Width, picGraph.Height))
        CopyImage(tmpImg)
    End Sub

    Private Sub SaveGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuSave.Click
        If saveGraphDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Using tmpImg As New Bitmap(picGraph.Width, picGraph.Height)
                picGraph.DrawToBitmap(tmpImg, New Rectangle(0, 0, picGraph.Width, picGraph.Height))
                ' FilterIndex is 1-based. Any index other than 1 to 3 writes no file.
                Select Case saveGraphDialog.FilterIndex
                    Case 1
                        tmpImg.Save(saveGraphDialog.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                    Case 2
                        tmpImg.Save(saveGraphDialog.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                    Case 3
                        tmpImg.Save(saveGraphDialog.FileName, System.Drawing.Imaging.ImageFormat.Png)
                End Select
            End Using
        End If
    End Sub

    Private Sub PageSetup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPageSetup.Click
        Dim dlgSetup As New PageSetupDialog()
        dlgSetup.Document = myDoc
        dlgSetup.ShowDialog()
    End Sub

    Private Sub PrintPreview(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPrintPreview.Click
        Using dlgPreview As New PrintPreviewDialog()
            dlgPreview.Document = myDoc
            ' StandardPrintController replaces the default controller, so no printing status
            ' dialog appears.
            myDoc.PrintController = New Drawing.Printing.StandardPrintController()
            dlgPreview.ShowDialog()
        End Using
    End Sub

    Private Sub PrintGraph(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmnuPrint.Click
        Dim dlgPrint As New PrintDialog()
        dlgPrint.Document = myDoc
        myDoc.PrintController = New Drawing.Printing.StandardPrintController()
        If dlgPrint.ShowDialog() = Windows.Forms.DialogResult.OK Then myDoc.Print()
    End Sub

    ''' <summary>
    ''' Same drawing sequence as Graph_Paint, but Space comes from the page margins with X shifted
    ''' by 4 + LEFT_BUFFER + 1. Data is plotted without checking Thinking, and DrawTitle gets True.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles myDoc.PrintPage
        Dim sf As New System.Drawing.StringFormat()
        sf.Alignment = StringAlignment.Far
        sf.LineAlignment = StringAlignment.Far
        Space.X = e.MarginBounds.Left + 4 + LEFT_BUFFER + 1
        Space.Y = e.MarginBounds.Top + TOP_BUFFER
        Space.Width = e.MarginBounds.Width - LEFT_BUFFER - RIGHT_BUFFER
        Space.Height = e.MarginBounds.Height - TOP_BUFFER - BOTTOM_BUFFER - X_TICK - 1

        ' Draw Graph
        SetupGraph(e.Graphics)
        If _CurrentSubjects.Count > 0 Then PlotData(e.Graphics)
        DrawTrendline(e.Graphics)
        DrawTitle(e.Graphics, True)
        DrawCorrelativeInfo(e.Graphics)
        ' Far alignment on both axes anchors the footer's bottom-right corner at the page corner.
        e.Graphics.DrawString(My.Application.Info.CompanyName & ", " & My.Application.Info.ProductName & " v" & My.Application.Info.Version.ToString(3), PlotFont, Brushes.Gray, e.PageBounds.Right, e.PageBounds.Bottom, sf)
    End Sub
#End Region

    'set a breakpoint here to check when stuff changes
    Private Sub Debug_Breakpoint(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
