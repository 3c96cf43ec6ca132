''' <summary>
''' The screen header: title, program name and version on the left, store, terminal and staff
''' label/value pairs, and the printer.
''' </summary>
Namespace Global.cntHaedPanel86

    Public Class cntHeadPanel86
        Inherits UserControl

        ''' <summary>0 title, 1 name, 2 version, 3-8 store, terminal and staff label/value pairs, 11 printer.</summary>
        Public mcntHP_NAME(11) As String
        Private ReadOnly mlblNAME(11) As Label

        Public Sub New()
            Me.Size = New Size(800, 80)
            Me.BackColor = Color.Navy
            For i As Integer = 0 To 11
                mlblNAME(i) = New Label With {.AutoSize = True, .ForeColor = Color.White}
                Me.Controls.Add(mlblNAME(i))
            Next
            mlblNAME(0).Font = New Font(Me.Font.FontFamily, 16, FontStyle.Bold)
            mlblNAME(0).Location = New Point(10, 10)
            mlblNAME(1).Location = New Point(10, 50)
            mlblNAME(2).Location = New Point(250, 50)
            For i As Integer = 3 To 8
                mlblNAME(i).Location = New Point(If(i Mod 2 = 1, 560, 650), 8 + ((i - 3) \ 2) * 20)
            Next
            mlblNAME(11).Location = New Point(560, 68)
            mcntHP_Init()
        End Sub

        Public Sub mcntHP_Init()
            For i As Integer = 0 To 11
                mcntHP_NAME(i) = ""
            Next
        End Sub

        Public Sub mcntHP_Disp()
            For i As Integer = 0 To 11
                mlblNAME(i).Text = mcntHP_NAME(i)
            Next
        End Sub
    End Class

End Namespace
