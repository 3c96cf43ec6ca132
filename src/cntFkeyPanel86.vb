''' <summary>
''' The function-key panel: 24 key buttons (F1-F12, then Shift+F1-F12 as 13-24), a message line and
''' a progress bar. A key raises cntFkey_Down only while it is usable.
''' </summary>
Namespace Global.cntFkeyPanel86

    Public Class cntFkeyPanel86
        Inherits UserControl

        Public Event cntFkey_Down(ByVal e As Integer)

        ''' <summary>
        ''' Indexed 1-24 by key number. Slot 0 is reset by mcntFP_Init but has no button.
        ''' </summary>
        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String
        ''' <summary>0 the number of steps, 1 the step reached.</summary>
        Public mcntFPintPbar(1) As Integer

        Private ReadOnly mbtnFKEY(24) As Button
        Private ReadOnly mlblMsg As New Label
        Private ReadOnly mpbrBar As New ProgressBar

        Public Sub New()
            Me.Size = New Size(796, 99)
            For i As Integer = 1 To 24
                ' There are twelve buttons per row, 66 pixels apart. Key 13 gives (13-1) Mod 12 =
                ' 0 and (13-1) \ 12 = 1, so it sits at x 4, y 60, under F1. The Tag holds the key
                ' number for btnFKEY_Click.
                mbtnFKEY(i) = New Button With {.Tag = i, .Size = New Size(64, 34), .TabStop = False,
                                               .Location = New Point(4 + ((i - 1) Mod 12) * 66, 24 + ((i - 1) \ 12) * 36)}
                AddHandler mbtnFKEY(i).Click, AddressOf btnFKEY_Click
                Me.Controls.Add(mbtnFKEY(i))
            Next
            mlblMsg.SetBounds(4, 4, 580, 18)
            mpbrBar.SetBounds(590, 4, 200, 16)
            Me.Controls.Add(mlblMsg)
            Me.Controls.Add(mpbrBar)
            ' Runs last so that every array slot holds a value before the first redraw.
            mcntFP_Init()
        End Sub

        Public Sub mcntFP_Init()
            For i As Integer = 0 To 24
                mcntFPintF_FUNC(i) = False
                mcntFPstrL_NAME(i) = ""
                mcntFPstrB_NAME(i) = ""
                mcntFPcolBColor(i) = SystemColors.Control
                mcntFPcolFColor(i) = SystemColors.ControlText
            Next
            mcntFPstrMsg = ""
            mcntFPintPbar(0) = 0
            mcntFPintPbar(1) = 0
        End Sub

        ''' <summary>1 redraws the keys, 5 shows the message, 6 shows the progress.</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1
                    For i As Integer = 1 To 24
                        mbtnFKEY(i).Text = mcntFPstrL_NAME(i) & vbCrLf & mcntFPstrB_NAME(i)
                        mbtnFKEY(i).BackColor = mcntFPcolBColor(i)
                        mbtnFKEY(i).ForeColor = mcntFPcolFColor(i)
                        ' A disabled button cannot be clicked, but keyboard input reaches
                        ' cntFkey_Down_Chk directly, and that method tests the same flag. A flag
                        ' changed without a redraw already takes effect for keys, but not for
                        ' buttons.
                        mbtnFKEY(i).Enabled = mcntFPintF_FUNC(i)
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    ' Maximum is set first and is at least 1, and Value is clamped into
                    ' 0..Maximum, because ProgressBar throws for a value outside its range. With
                    ' 10 steps, a step of 12 shows as 10 and -3 shows as 0.
                    mpbrBar.Maximum = Math.Max(mcntFPintPbar(0), 1)
                    mpbrBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpbrBar.Maximum)
            End Select
        End Sub

        ''' <summary>Raises cntFkey_Down for key intKey when it is usable.</summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            ' AndAlso tests the range before indexing, so a key of 0, 25 or a negative number is
            ' ignored instead of throwing.
            If intKey >= 1 AndAlso intKey <= 24 AndAlso mcntFPintF_FUNC(intKey) Then
                RaiseEvent cntFkey_Down(intKey)
            End If
        End Sub

        Private Sub btnFKEY_Click(ByVal sender As Object, ByVal e As EventArgs)
            cntFkey_Down_Chk(CInt(CType(sender, Button).Tag))
        End Sub
    End Class

End Namespace
