''' <summary>
''' Shows a version dialog that sets its caption and labels on load and closes itself on the first
''' mouse press over the form, its picture or a label, or on a key press. Caption and sensor label
''' pass through mApp.GetCulcString with an English and a jpn_-prefixed text.
''' </summary>
Public Class FVersion

    Private Sub FVersion_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        Me.Close()
    End Sub

    Private Sub FVersion_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles Me.PreviewKeyDown
        Me.Close()
    End Sub

    Private Sub FVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = mApp.GetCulcString("Version", "jpn_バージョン")
        lblTitle.Text = Application.ProductName     'バージョン情報から取得する
        lblSensor.Text = mApp.GetCulcString("Compass for Early Observer Pegasus", "jpn_EarlyObserverPegasusCompass")
        ' The version comes from the running application's product version, so it changes only
        ' when the build's version does.
        lblVer.Text = String.Format($"Ver.{Application.ProductVersion}")    'アセンブリーのバージョン
    End Sub

    Private Sub LblTitle_MouseDown(sender As Object, e As MouseEventArgs) Handles lblTitle.MouseDown
        Me.Close()
    End Sub

    Private Sub LblSensor_MouseDown(sender As Object, e As MouseEventArgs) Handles lblSensor.MouseDown
        Me.Close()
    End Sub

    Private Sub LblVer_MouseDown(sender As Object, e As MouseEventArgs) Handles lblVer.MouseDown, lblCopyRight.MouseDown
        Me.Close()
    End Sub

    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        Me.Close()
    End Sub
End Class
