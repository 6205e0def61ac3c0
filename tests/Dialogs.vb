''' <summary>
''' Answers the modal dialogs that an action of the program opens, as a user would: the caption of
''' each one is kept, a file name is typed into a file dialog and accepted, and any other dialog is
''' closed with the given result.
''' </summary>
Public Module Dialogs

    Public Function Answer(ByVal Action As Action, Optional ByVal Result As DialogResult = DialogResult.OK, Optional ByVal FileName As String = "") As List(Of String)
        Dim Captions As New List(Of String)
        Dim Ticker As New Timer With {.Interval = 50}
        AddHandler Ticker.Tick, Sub()
                                    For Each Dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(F) F.Modal And F.Visible).ToList
                                        Captions.Add(Dialog.Text)
                                        Dim Name As ComboBox = AllControls(Dialog).OfType(Of ComboBox).FirstOrDefault(Function(C) C.DropDownStyle = ComboBoxStyle.DropDown)
                                        If FileName.Length > 0 And Name IsNot Nothing And Dialog.AcceptButton IsNot Nothing Then
                                            Name.Text = FileName
                                            Dialog.AcceptButton.PerformClick()
                                        Else
                                            Dialog.DialogResult = Result
                                        End If
                                    Next
                                End Sub
        Ticker.Start()
        Try
            Action()
        Finally
            Ticker.Dispose()
        End Try
        Return Captions
    End Function

    Private Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(C) {C}.Concat(AllControls(C)))
    End Function

End Module
