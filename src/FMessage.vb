''' <summary>
''' Shows the text in Mess as a dialog and reports the choice back through shared fields on FMain.
''' Load sizes and places the form, resets FMain.msgRet, and adds a second button when
''' FMain.msgButton is 1. Either button clears FMain.messflag before closing. Callers must set Mess,
''' and fTop and fLeft for manual placement, before the form loads.
''' </summary>
Public Class FMessage

#Region " 変数 "
    Public Mess As String
    Public fTop As Integer
    Public fLeft As Integer
#End Region

    Private Sub fMessage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Text = Application.ProductName

        ' fTop and fLeft are ignored unless StartPosition is Manual.
        If Me.StartPosition = FormStartPosition.Manual Then
            Me.Top = fTop
            Me.Left = fLeft
        End If

        Label1.Text = Mess
        ' Only ever widens: label Left 20 and Width 480 against form Width 460 gives 500 > 430, so
        ' Width becomes 530.
        If (Label1.Left + Label1.Width) > (Me.Width - 30) Then
            Me.Width = (Label1.Left + Label1.Width) + 30
        End If

        ' Closing through Button1 or the window frame leaves 0 here; only Button2 reports -1.
        FMain.msgRet = 0
        If Button1.Visible = True Then
            Select Case FMain.msgButton
                Case 1
                    Dim pt1 As Point
                    Dim pt2 As Point
                    ' The swap moves Button1 to Button2's former position, and Button2 takes
                    ' Button1's old spot.
                    pt1 = Button1.Location
                    pt2 = Button2.Location
                    Button1.Location = pt2
                    Button2.Location = pt1
                    Button2.Visible = True
            End Select
        End If
    End Sub

    Private Sub fMessage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Mess is cleared on every close, so it must be set again before the next show.
        Mess = ""
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FMain.messflag = False
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        FMain.messflag = False
        FMain.msgRet = -1
        Me.Close()
    End Sub
End Class
