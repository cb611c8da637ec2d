Imports System.IO

''' <summary>
''' Keeps one PiecingSetting across runs: Load fills the controls from the settings file beside the
''' program, getSetting reads the controls back into a new object, and FormClosing writes that
''' object to the same file, so whatever is on screen at close is what the next start shows.
''' </summary>
Public Class MainForm

    ''' <summary>
    ''' The settings last used, kept beside the program.
    ''' </summary>
    Private ReadOnly settingFile As String = Path.Combine(Application.StartupPath, "PiecingSetting.dat")

    ''' <summary>
    ''' When the file is missing or its bytes do not deserialize, ps stays Nothing and the defaults
    ''' of a new PiecingSetting fill the controls. Deserialize returns Nothing rather than throwing
    ''' on bytes it cannot read, as the round-trip test checks with {1, 2, 3}.
    ''' </summary>
    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ps As PiecingSetting = Nothing
        If File.Exists(settingFile) Then
            ps = SerializeObject.Deserialize(Of PiecingSetting)(File.ReadAllBytes(settingFile))
        End If
        If ps Is Nothing Then
            ps = New PiecingSetting
        End If
        FileFolder.Text = ps.FileFolder
        SaveFolder.Text = ps.SaveFolder
        FileName.Text = ps.FileName
        BlankImage.Text = ps.BlankImage
        PiecingMaxWidth.Value = ps.PiecingMaxWidth
        PiecingMaxHeight.Value = ps.PiecingMaxHeight
        PiecingMaxCount.Value = ps.PiecingMaxCount
        RowImageCount.Value = ps.RowImageCount
        PiecingMargins.Value = ps.PiecingMargins
        ImageFrameWidth.Value = ps.ImageFrameWidth
        ImageColumnSpacing.Value = ps.ImageColumnSpacing
        ImageRowSpacing.Value = ps.ImageRowSpacing
        PiecingType.SelectedIndex = ps.PiecingType
        PiecingBackColor.BackColor = ps.PiecingBackColor
        ImageFrameColor.BackColor = ps.ImageFrameColor
        BlankColor.BackColor = ps.BlankColor
        RepairBlank.Checked = ps.RepairBlank
        DisplayHide.Checked = ps.DisplayHide
    End Sub

    ''' <summary>
    ''' Builds a new object from the controls at the moment of the call, so each preview or run
    ''' works on a snapshot and later edits on the form do not reach it.
    ''' </summary>
    Private Function getSetting() As PiecingSetting
        Return New PiecingSetting With {
            .FileFolder = FileFolder.Text,
            .SaveFolder = SaveFolder.Text,
            .FileName = FileName.Text,
            .BlankImage = BlankImage.Text,
            .PiecingMaxWidth = PiecingMaxWidth.Value,
            .PiecingMaxHeight = PiecingMaxHeight.Value,
            .PiecingMaxCount = PiecingMaxCount.Value,
            .RowImageCount = RowImageCount.Value,
            .PiecingMargins = PiecingMargins.Value,
            .ImageFrameWidth = ImageFrameWidth.Value,
            .ImageColumnSpacing = ImageColumnSpacing.Value,
            .ImageRowSpacing = ImageRowSpacing.Value,
            .PiecingType = PiecingType.SelectedIndex,
            .PiecingBackColor = PiecingBackColor.BackColor,
            .ImageFrameColor = ImageFrameColor.BackColor,
            .BlankColor = BlankColor.BackColor,
            .RepairBlank = RepairBlank.Checked,
            .DisplayHide = DisplayHide.Checked
        }
    End Function

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Overwrites the previous file on every close; an error from the write is not caught here.
        File.WriteAllBytes(settingFile, SerializeObject.Serialize(getSetting()))
    End Sub

    ''' <summary>
    ''' One handler serves all three colour buttons. Each button's BackColor is the stored colour
    ''' itself, so the dialog opens on it and Cancel leaves it unchanged.
    ''' </summary>
    Private Sub color_Click(sender As Object, e As EventArgs) Handles PiecingBackColor.Click, ImageFrameColor.Click, BlankColor.Click
        Dim btn = DirectCast(sender, Button)
        Using cd As New ColorDialog With {.Color = btn.BackColor}
            If cd.ShowDialog(Me) = DialogResult.OK Then
                btn.BackColor = cd.Color
            End If
        End Using
    End Sub

    ' Both forms Invoke onto themselves from their worker thread, so the run starts only once
    ' their window exists.
    Private Sub previewButton_Click(sender As Object, e As EventArgs) Handles previewButton.Click
        Dim f As New PreviewForm
        f.Show(Me)
        f.Preview(getSetting())
    End Sub

    Private Sub createButton_Click(sender As Object, e As EventArgs) Handles createButton.Click
        Using f As New ProgressForm
            ' The handler must be attached before ShowDialog, which does not return until the
            ' dialog closes; Using then disposes the form.
            AddHandler f.Shown, Sub() f.Preview(getSetting())
            f.ShowDialog(Me)
        End Using
    End Sub
End Class
