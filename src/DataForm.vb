''' <summary>
''' Base form for data windows. The constructor makes each one an MDI child of Bench and adds it to
''' Bench.DataForms. It also disables Bench.Main's file and subject-editing controls, and the user
''' closing the last data form turns them back on. Derived forms get a shared print document, grid
''' export to the clipboard or a delimited file, and image copying.
''' </summary>
Public Class DataForm
    ''' <summary>
    ''' WithEvents lets derived forms handle its PrintPage event. It is created in the constructor.
    ''' </summary>
    Protected WithEvents myDoc As System.Drawing.Printing.PrintDocument
#Region "Properties"
    Public Overridable ReadOnly Property TypeCount() As Integer
        Get
            'Override this by returning the number of measurement types in your form
            Return 0
        End Get
    End Property

#End Region
#Region "Constructor/Destructor"
    'Constructor
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        myDoc = New Drawing.Printing.PrintDocument
        MdiParent = Bench
        Bench.DataForms.Add(Me)
        ' These controls stay disabled while any data form is in Bench.DataForms. DataForm_Closing
        ' re-enables them only when the list becomes empty.
        With Bench.Main
            .tbRemoveFile.Enabled = False
            .tbAddFile.Enabled = False
            .grpLightDark.Enabled = False
            .grpSubjectInfo.Enabled = False
            .grpCustomMeasurement.Enabled = False
        End With
        Show()
    End Sub

    Private Sub DataForm_Closing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user removes the form from the list. Closes for other reasons leave
        ' the list and Bench.Main's controls unchanged.
        If e.CloseReason = CloseReason.UserClosing Then
            Bench.DataForms.Remove(Me)
            If Bench.DataForms.Count = 0 Then
                ' The remove-file button comes back only if the measurements tab is not selected.
                Bench.Main.tbRemoveFile.Enabled = Not Bench.Main.tabsData.SelectedTab.Equals(Bench.Main.tabMeasurements)
                Bench.Main.tbAddFile.Enabled = True
                Bench.Main.grpLightDark.Enabled = True
                Bench.Main.grpSubjectInfo.Enabled = True
                Bench.Main.grpCustomMeasurement.Enabled = True
            End If
        End If
    End Sub
#End Region
#Region "Copy/Save"
    ''' <summary>
    ''' Builds tab-separated text: a header row, then one line per grid row, using only visible
    ''' non-image columns. Every field is followed by a tab, and null values give empty fields. For
    ''' example, columns A and B with a row (1, Nothing) give "A\tB\t" and then "1\t\t".
    ''' </summary>
    Protected Sub CopyGrid(ByVal Grid As DataGridView)
        Dim strClipboard As String = ""
        For Each tmpCol As DataGridViewColumn In Grid.Columns
            ' Image columns are excluded by matching the cell type's name.
            If tmpCol.Visible And tmpCol.CellType.Name <> "DataGridViewImageCell" Then
                If tmpCol.HeaderCell.Value IsNot Nothing Then
                    strClipboard &= tmpCol.HeaderCell.Value.ToString & vbTab
                Else
                    strClipboard &= vbTab
                End If
            End If
        Next
        strClipboard &= vbCrLf
        For Each tmpRow As DataGridViewRow In Grid.Rows
            For Each tmpCol As DataGridViewColumn In Grid.Columns
                If tmpCol.Visible And tmpCol.CellType.Name <> "DataGridViewImageCell" Then
                    If tmpRow.Cells(tmpCol.Name).Value IsNot Nothing Then
                        strClipboard &= tmpRow.Cells(tmpCol.Name).Value.ToString & vbTab
                    Else
                        strClipboard &= vbTab
                    End If
                End If
            Next
            strClipboard &= vbCrLf
        Next
        My.Computer.Clipboard.SetText(strClipboard)
    End Sub

    ''' <summary>
    ''' Puts a graph on the clipboard. Under Mono the clipboard keeps the bitmap itself and reads it
    ''' when something pastes, so the last one copied is disposed only when the next replaces it.
    ''' </summary>
    Protected Sub CopyImage(ByVal Image As Bitmap)
        My.Computer.Clipboard.SetImage(Image)
        If imgCopied IsNot Nothing Then imgCopied.Dispose()
        imgCopied = Image
    End Sub
    ''' <summary>
    ''' Shared, so a copy from any data form disposes the bitmap copied from another.
    ''' </summary>
    Private Shared imgCopied As Bitmap

    ''' <summary>
    ''' The filter index picks the delimiter: 1 comma, 2 tab, 3 semicolon, and anything else keeps
    ''' the comma. FileMode.Create overwrites an existing file.
    ''' </summary>
    Protected Sub SaveGrid(ByVal Grid As DataGridView)
        Dim strDelimiter As String = ","
        'Use SaveFile dialog box here
        If saveGridDialog.ShowDialog() = DialogResult.OK Then
            'Create Stream
            Dim SaveStream As System.IO.FileStream = New System.IO.FileStream(saveGridDialog.FileName, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite, System.IO.FileShare.None)
            Dim StreamWriter As System.IO.StreamWriter = New System.IO.StreamWriter(SaveStream)
            Select Case saveGridDialog.FilterIndex
                Case 1
                    strDelimiter = ","
                Case 2
                    strDelimiter = vbTab
                Case 3
                    strDelimiter = ";"
            End Select
            Dim strExport As String = ""
            For Each tmpCol As DataGridViewColumn In Grid.Columns
                If tmpCol.Visible And tmpCol.CellType.Name <> "DataGridViewImageCell" Then
                    If tmpCol.HeaderCell.Value IsNot Nothing Then
                        strExport &= tmpCol.HeaderCell.Value.ToString & strDelimiter
                    Else
                        strExport &= strDelimiter
                    End If
                End If
            Next
            StreamWriter.WriteLine(strExport)
            'Work through all the visible rows
            For Each tmpRow As DataGridViewRow In Grid.Rows
                strExport = ""
                For Each tmpCol As DataGridViewColumn In Grid.Columns
                    If tmpCol.Visible And tmpCol.CellType.Name <> "DataGridViewImageCell" Then
                        If tmpRow.Cells(tmpCol.Name).Value IsNot Nothing Then
                            ' Delimiter characters are removed from each cell rather than quoted,
                            ' so "1,5" saved with commas becomes "15". Header text is not stripped
                            ' this way.
                            strExport &= Replace(tmpRow.Cells(tmpCol.Name).Value.ToString, strDelimiter, "") & strDelimiter
                        Else
                            strExport &= strDelimiter
                        End If
                    End If
                Next
                StreamWriter.WriteLine(strExport)
            Next
            ' The writer is closed before the stream so its buffered text is flushed to the file.
            StreamWriter.Close()
            SaveStream.Close()
            SaveStream = Nothing
            StreamWriter = Nothing
        End If
    End Sub
#End Region


End Class
