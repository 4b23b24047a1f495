''' <summary>
''' Shows a fixed-size dialog with a caller-supplied text and two buttons, and reports which button
''' closed it. The caller sets Message before showing the form, and Load copies it into the label.
''' After the dialog closes, the caller reads Activation. It is True after the license-key button
''' and False after OK.
''' </summary>
Public Class frmMessage
    Inherits System.Windows.Forms.Form

    '***********************************************************************************/
    '* モジュール名   : frmMessage
    '* 機能           : 期限付きライセンスの残り日数表示フォーム
    '***********************************************************************************/

    Public Message As String = String.Empty         '表示する文字列
    ''' <summary>
    ''' Only the two click handlers write this. Closing with the title-bar box leaves the value it
    ''' already had, which is False on a new form.
    ''' </summary>
    Public Activation As Boolean = False            'ライセンスキー入力を選んだ場合 True

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnActivation As System.Windows.Forms.Button

    Sub New()
        Me.lblMessage = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnActivation = New System.Windows.Forms.Button
        Me.lblMessage.Location = New System.Drawing.Point(16, 16)
        Me.lblMessage.Size = New System.Drawing.Size(360, 40)
        Me.btnActivation.Location = New System.Drawing.Point(96, 64)
        Me.btnActivation.Size = New System.Drawing.Size(176, 28)
        Me.btnActivation.Text = "ライセンスキーを入力する"
        Me.btnOK.Location = New System.Drawing.Point(280, 64)
        Me.btnOK.Size = New System.Drawing.Size(96, 28)
        Me.btnOK.Text = "OK"
        Me.ClientSize = New System.Drawing.Size(392, 104)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnOK, Me.btnActivation, Me.lblMessage})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        ' Pressing Enter acts as OK, so the default answer is not activation.
        Me.AcceptButton = Me.btnOK
        Me.Text = "ライセンス認証"
    End Sub

    Private Sub frmMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Message is copied only here, once. Changing it after the form has loaded does not update
        ' the label.
        lblMessage.Text = Message
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Activation = False
        Me.Close()
    End Sub

    Private Sub btnActivation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivation.Click
        'ライセンスキーの入力へ戻る
        Activation = True
        Me.Close()
    End Sub
End Class
