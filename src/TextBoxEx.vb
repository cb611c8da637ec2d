' A TextBox that paints its BlankWarning text in gray over the box while it is empty and
' unfocused, and shows the same text as a tooltip. WndProc lets the base control paint first and
' draws the hint after each WM_PAINT. OnLostFocus forces a repaint so the hint comes back as soon
' as focus leaves.
Imports System.Windows.Forms
Imports System.Drawing

Public Class TextBoxEx
    Inherits TextBox

    Const WM_PAINT As Integer = &HF&
    Const WM_SETFOCUS As Integer = &H7&

    Dim sb As Brush = Brushes.Gray

    Dim tinfo As New ToolTip

    Public Sub New()
        With tinfo
            .AutomaticDelay = 100
            .AutoPopDelay = 10000
        End With
    End Sub

    Dim bw As String = ""
    Public Property BlankWarning() As String
        Get
            Return bw
        End Get
        Set(ByVal value As String)
            bw = value
            ' Setting the property also replaces the tooltip, so the hint and the tooltip always
            ' match.
            tinfo.SetToolTip(Me, value)
        End Set
    End Property

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        If (m.Msg = WM_PAINT) Then
            If (Me.TextLength = 0 AndAlso Not Me.Focused) Then
                Using g As Graphics = Graphics.FromHwnd(Me.Handle)
                    g.DrawString(BlankWarning, Me.Font, sb, New Rectangle(0, 2, Me.Width, Me.Height - 2))
                End Using
            End If
        End If
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As System.EventArgs)
        MyBase.OnLostFocus(e)
        Me.Refresh()
    End Sub

End Class
