''' <summary>
''' A dialog that shows localized texts on load, then stores the chosen type in mApp.TypeEO
''' according to the button pressed and closes itself.
''' </summary>
Public Class FSelect
#Region " 宣言 "


#End Region


    ''' <summary>
    ''' Each caption comes from mApp.GetCulcString, given an English text and a jpn_ key for that
    ''' control.
    ''' </summary>
    Private Sub SetLanguage()
        Me.Text = mApp.GetCulcString("Early Observer Pegasus Type Selection", "jpn_EarlyObserverPegasusタイプ選択")
        Label1.Text = mApp.GetCulcString("Early Observer Pegasus", "jpn_EarlyObserverPegasus")
        Label2.Text = mApp.GetCulcString("Please select the type you want to use.", "jpn_タイプを選択")
        btnUno.Text = mApp.GetCulcString("Pegasus", "jpn_Uno")
        btnQuattro.Text = mApp.GetCulcString("Pegasus Plus", "jpn_Quattro")
        btnExit.Text = mApp.GetCulcString("Exit", "jpn_終了")
    End Sub

    Private Sub FSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Runs on Load, so these texts replace those applied from resources.
        SetLanguage()
    End Sub

    Private Sub BtnUno_Click(sender As Object, e As EventArgs) Handles btnUno.Click
        ' 0 is btnUno, 1 btnQuattro, -1 Exit; closing by the title bar leaves TypeEO unchanged.
        mApp.TypeEO = mApp.TypePEGASUS
        Close()
    End Sub

    Private Sub BtnQuattro_Click(sender As Object, e As EventArgs) Handles btnQuattro.Click
        ' The value is assigned before Close, so TypeEO already holds the choice once the form has
        ' closed.
        mApp.TypeEO = mApp.TypePLUS
        Close()
    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' Exit stores -1 rather than a type constant before closing.
        mApp.TypeEO = -1
        Close()
    End Sub
End Class
