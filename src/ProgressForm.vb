Public Class ProgressForm
    Dim _ps As PiecingSetting
    Dim _continueRun As Boolean = True
    ''' <summary>
    ''' Work runs on a background thread so the dialog stays responsive, and IsBackground keeps it
    ''' from holding the process open on exit.
    ''' </summary>
    Public Sub Preview(ByVal ps As PiecingSetting)
        Dim th As New System.Threading.Thread(AddressOf run)
        _ps = ps
        _continueRun = True
        th.IsBackground = True
        th.Start()
    End Sub

    Private Sub run()
        Dim pptDoc As New PPT
        ' This callback runs on the worker thread and returns _continueRun, so a cancel click is
        ' seen at the next progress report.
        pptDoc.CreatePiecing(_ps, Function(pt As ProgressType, sumCount As Integer, count As Integer, img As Image) As Boolean
                                      If pt = ProgressType.Finished Then
                                          ' Finished closes the dialog through Invoke because a
                                          ' form may only be closed on its UI thread.
                                          Me.Invoke(Sub()
                                                        Me.Close()
                                                    End Sub)
                                          Return True
                                      End If

                                      Call set_progress(pt, sumCount, count)
                                      Return _continueRun
                                  End Function)
    End Sub

    Private Sub set_progress(ByVal pt As ProgressType, ByVal max As Integer, ByVal value As Integer)
        ' Invoke blocks the worker until the bars are updated on the UI thread.
        Me.Invoke(Sub()
                      If pt = ProgressType.Slide Then
                          ' Maximum is set before Value so that a new Value above the old Maximum
                          ' is not rejected as out of range.
                          Me.pb.Maximum = max
                          Me.pb.Value = value
                      End If
                      If pt = ProgressType.File Then
                          Me.sum_pb.Maximum = max
                          Me.sum_pb.Value = value
                      End If
                  End Sub)
    End Sub

    Private Sub exitRun_Click(sender As Object, e As EventArgs) Handles exitRun.Click
        _continueRun = False
        exitRun.Enabled = False
    End Sub
End Class
