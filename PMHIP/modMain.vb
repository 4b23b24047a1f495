''' <summary>
''' 起動: ライセンス認証を通ってからメイン画面を開く
''' </summary>
Module modMain

    Public Const ProgramName As String = "PMHIP"

    <STAThread()>
    Sub Main()
        Application.EnableVisualStyles()

        Dim frm As New Activation.frmActivation(ProgramName)
        ' A valid saved key skips the dialog and goes straight to FrmMain.
        If Not frm.Authentication() Then
            '保存されたキーが無効の場合は認証画面
            frm.ShowDialog()
            ' A false Status ends Main before Application.Run.
            If Not frm.Status Then Return
        End If

        Application.Run(New FrmMain)
    End Sub

End Module
