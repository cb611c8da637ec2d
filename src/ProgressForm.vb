''' <summary>
''' Runs a piecing job on a background thread, mirrors its progress in two bars, and lets the button
''' or the close box cancel it. Preview stores the setting, sets both flags and starts the thread.
''' run passes CreatePiecing a callback that routes Slide and File reports to set_progress and
''' returns _continueRun, which the UI thread writes and the worker reads at each report. _running
''' keeps the form open until Finished arrives or an error is shown.
''' </summary>
Public Class ProgressForm
    Dim _ps As PiecingSetting
    Dim _continueRun As Boolean = True
    Dim _running As Boolean = False
    Public Sub Preview(ByVal ps As PiecingSetting)
        Dim th As New System.Threading.Thread(AddressOf run)
        _ps = ps
        _continueRun = True
        _running = True
        ' A background thread does not keep the process alive once the foreground threads have
        ' ended.
        th.IsBackground = True
        th.Start()
    End Sub

    Private Sub run()
        Dim pptDoc As New PPT
        Try
            pptDoc.CreatePiecing(_ps, Function(pt As ProgressType, sumCount As Integer, count As Integer, img As Image) As Boolean
                                          If pt = ProgressType.Finished Then
                                              ' _running is cleared before Close so that
                                              ' FormClosing lets this close go through.
                                              Me.Invoke(Sub()
                                                            _running = False
                                                            Me.Close()
                                                        End Sub)
                                              Return True
                                          End If

                                          Call set_progress(pt, sumCount, count)
                                          Return _continueRun
                                      End Function)
        Catch ex As Exception
            ' A folder that cannot be read or a sheet that cannot be saved ends the run; the
            ' dialog says so and closes.
            Me.Invoke(Sub()
                          _running = False
                          MessageBox.Show(Me, ex.Message, Me.Text)
                          Me.Close()
                      End Sub)
        End Try
    End Sub

    Private Sub set_progress(ByVal pt As ProgressType, ByVal max As Integer, ByVal value As Integer)
        Me.Invoke(Sub()
                      ' Maximum is set before Value. For example, a report of File, 5, 2 shows 2
                      ' of 5 on sum_pb, and Invoke blocks the worker until the bar is set.
                      If pt = ProgressType.Slide Then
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

    Private Sub ProgressForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the window while the run goes on cancels it like 取消; the dialog then closes at
        ' Finished, so no progress report reaches a closed form.
        If _running Then
            e.Cancel = True
            exitRun_Click(sender, e)
        End If
    End Sub
End Class
