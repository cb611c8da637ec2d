' Builds a preview of the first finished sheet on a background thread and shows it in imgBox. The
' callback clones that sheet, because CreatePiecing disposes it afterwards. It returns False
' before the sheet is saved, so no file is written and the run stops. The result is passed back
' with Invoke and stays Nothing when no sheet was produced.
Imports System.Threading

Public Class PreviewForm

    Private _ps As PiecingSetting

    Public Sub Preview(ps As PiecingSetting)
        Dim th = New Thread(AddressOf run)
        ' Set before Start, so run reads these settings on the worker thread.
        _ps = ps
        th.IsBackground = True
        th.Start()
    End Sub
    Private Sub run()
        Dim ppt As New PPT
        Dim img As Image = Nothing
        Try
            ppt.CreatePiecing(_ps, Function(pt, sum, c, tmpImg) As Boolean
                                       If pt = ProgressType.File Then

                                           img = tmpImg.Clone()
                                           Return False
                                       End If
                                       Return True
                                   End Function)
        Catch ex As Exception
            ' A folder that cannot be read gives an empty preview, as one without presentations does.
        End Try
        If Me.IsDisposed = False Then
            Me.Invoke(Sub()
                          setImage(img)
                      End Sub)
        End If
    End Sub
    Private Sub setImage(img As Image)
        Try
            imgBox.Image = img
            imgBox.Location = New Point(0, 0)
            loading.Dispose()
            imgBox.Visible = True
        Catch ex As Exception

        End Try
    End Sub
End Class
