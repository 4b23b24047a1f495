Imports System
Imports System.Diagnostics
Imports System.Net.NetworkInformation
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

''' <summary>
''' Shows a product key derived from this machine and accepts a license key that must decrypt to
''' that same plain text followed by an expiry date. Both constructors load previously saved keys
''' from a per-user registry key named after the process, and the Load handler either shows them or
''' generates a fresh product key. The product key is the first active network adapter's address,
''' encrypted with the process name as password. Submit copies the text boxes into the Product and
''' License fields, runs Authentication, and only on success saves both keys and sets Status before
''' closing. EncryptString and DecryptString share GenerateKeyFromPassword, so text encrypted under
''' one process name decrypts only under that same name. The trial button builds a license locally
''' from the product key plus a date seven days ahead.
''' </summary>
Public Class frmActivation
    '***********************************************************************************/
    '* モジュール名   : frmActivation
    '* 機能           : プロダクトキー表示、ライセンスキー入力フォーム
    '* 作成日時       : 08/07/28
    '* Ver            : 1.0
    '***********************************************************************************/

    '*** 変数 ***
    Private ProcessName As String = String.Empty
    ''' <summary>
    ''' Holds the product key as stored or typed, which is Base64 ciphertext that Authentication
    ''' decrypts. A missing registry value comes back as Nothing, which VB string comparison treats
    ''' as equal to String.Empty, so it behaves as "no key".
    ''' </summary>
    Private Product As String = String.Empty        'プロダクトキー(復号)
    Private License As String = String.Empty        'ライセンスキー(復号)

    ''' <summary>
    ''' Becomes True only in btnSubmit_Click after Authentication succeeds, so the caller can read
    ''' it once the form has closed.
    ''' </summary>
    Public Status As Boolean = False                '認証結果格納用

    ''' <summary>
    ''' The current process name serves both as the registry subkey and as the encryption password.
    ''' As a result, keys saved under one executable name do not validate under another.
    ''' </summary>
    Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '現在実行中のプロセス情報を取得
        Dim pProcess As Process = Process.GetCurrentProcess

        'プロセス名をセット
        ProcessName = pProcess.ProcessName


        '*現在の環境で暗号化した復号キーが格納されているか確認
        'パスをセット
        Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\SELVENEX\" & ProcessName)

        'プロダクトキー確認
        Product = regKey.GetValue("ProductKey")

        'ライセンスキー確認
        License = regKey.GetValue("LicenseKey")

    End Sub
    
    ''' <summary>
    ''' Same as the default constructor, except the caller chooses the name used for the registry
    ''' subkey and the password.
    ''' </summary>
    Sub New(ByVal pProcessName As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '現在実行中のプロセス情報を取得
        Dim pProcess As Process = Process.GetCurrentProcess

        'プロセス名をセット
        ProcessName = pProcessName


        '*現在の環境で暗号化した復号キーが格納されているか確認
        'パスをセット
        Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\SELVENEX\" & ProcessName)

        'プロダクトキー確認
        Product = regKey.GetValue("ProductKey")

        'ライセンスキー確認
        License = regKey.GetValue("LicenseKey")

    End Sub

    ''' <summary>
    ''' The trial button is enabled only when neither key was found in the registry, that is, before
    ''' anything has been saved.
    ''' </summary>
    Private Sub frmActivation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        'プロダクトキーの表示
        If Product <> String.Empty Then

            'プロダクトキーが存在する場合
            txtProdKey.Text = Product
        Else

            '存在しない場合
            txtProdKey.Text = ViewProdactKey()
        End If

        'ライセンスキーの表示
        If License <> String.Empty Then

            'ライセンスキーが存在する場合
            txtLicKey.Text = License
        Else

            '存在しない場合
            txtLicKey.Text = String.Empty
        End If

        'お試し用ライセンスキー発行ボタンのコントロール
        If Product = String.Empty And License = String.Empty Then
            'お試し用ライセンスキー発行ボタンを有効化
            btnTrial.Enabled = True
        Else
            'お試し用ライセンスキー発行ボタンを無効化
            btnTrial.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Key and IV are derived deterministically from the process name, so the same adapter address
    ''' and process name always give the same product key text.
    ''' </summary>
    Private Function ViewProdactKey() As String
        '* 機能 : 暗号化したプロダクトキーを戻す

        Dim Fn_ret As String = String.Empty
        'プロダクトキーを生成する

        Fn_ret = EncryptString(GetMacAddress(), ProcessName)

        'プロダクトキーを戻す
        ViewProdactKey = Fn_ret
    End Function

    ''' <summary>
    ''' When any of the name or the two keys is empty, it returns False without touching the message
    ''' labels. Otherwise the labels are set to explain any rejection.
    ''' </summary>
    Public Function Authentication() As Boolean
        'プロダクトキーと入力されたライセンスキーを元にライセンス認証を行う
        Authentication = False

        'パラメータチェック
        If ProcessName = String.Empty Or Product = String.Empty Or License = String.Empty Then
            Return False
        End If

        Dim Blnf_Err As Boolean = False         '認証エラー事由格納フラグ
        Dim Strc_Check As String = String.Empty 'プロダクトキーからのチェック文字列
        Dim Strc_License As String = String.Empty
        Dim Strc_Date As String = String.Empty  '認証期限

        'プロダクトキーを復号
        Strc_Check = DecryptString(Product, ProcessName)

        'ライセンスキーの復号化
        Strc_License = DecryptString(License, ProcessName)

        ' The decrypted license must begin with the decrypted product text. For example, if the
        ' product decrypts to 00155D01A2B3, a license decrypting to 00155D01A2B3 followed by a
        ' yyyy/MM/dd date passes this check. DecryptString returns an empty string on failure.
        If Strc_License.IndexOf(Strc_Check) = 0 Then
            'ライセンスキーとプロダクトキーから生成した文字列が一致する場合

            'エラーメッセージをクリア
            lblMessage1.Text = ""
            lblMessage2.Text = ""

            '許可されている日付を取り出す
            Strc_Date = Strc_License.Replace(Strc_Check, String.Empty)

            ' This sentinel means the license never expires. It must be checked before TryParse,
            ' because it is not a parseable date.
            If Strc_Date = "9999/99/99" Then
                '無期限のキーである場合
                Return True
            End If
            Dim dt As Date

            ' TryParse uses the current culture. A date equal to today still counts as valid
            ' because the comparison uses >=. An expiry three days after today displays 3
            ' remaining days.
            If DateTime.TryParse(Strc_Date, dt) Then
                If dt >= Now.Date Then
                    '期限付きキーであって、期日内である場合

                    '残り日数を表示するメッセージフォーム
                    Dim MessageFrom As New frmMessage
                    'メッセージフォームに文字列を送る
                    MessageFrom.Message = "期限付きのライセンスです。(残り日数：" & DateDiff(DateInterval.Day, Now.Date, dt) & "日)"
                    'フォームの開始位置
                    MessageFrom.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
                    'フォームを最前面に表示
                    MessageFrom.TopMost = True
                    'メッセージ表示
                    MessageFrom.ShowDialog()

                    ' Even after the date check passes, a True Activation flag on the message form
                    ' turns the result into a failure.
                    If MessageFrom.Activation = True Then
                        'メッセージフォーム内でライセンスエラーが生じた場合
                        Return False

                    End If

                    Return True

                Else
                    '期間切れ
                    lblMessage1.Text = "認証に失敗しました。"
                    lblMessage2.Text = "有効期限が切れています。"
                    Return False
                End If
            Else
                'パース失敗
                lblMessage1.Text = "認証に失敗しました。"
                lblMessage2.Text = "入力したライセンスキーを確認し、再度、認証を行ってください。"
                Return False
            End If

        Else
            'エラーメッセージの設定

            lblMessage1.Text = "認証に失敗しました。"
            lblMessage2.Text = "入力したライセンスキーを確認し、再度、認証を行ってください。"
            Return False

        End If


    End Function

    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        'プロダクトキーコピー
        If txtProdKey.SelectionLength > 0 Then

            'プロダクトキーをコピー
            txtProdKey.Copy()

        End If

    End Sub

    Private Sub btnTrial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTrial.Click
        'お試し版用ライセンスキー取得ボタン
        Dim Sring_Check As String = String.Empty
        Dim NowDate As DateTime = Now.Date
        ' The trial license expires seven days from today, with the date in yyyy/MM/dd form so
        ' Authentication can parse it back.
        Dim EndDate As DateTime = NowDate.AddDays(7)

        'フォーム起動メッセージ
        MsgBox("試用期間７日のライセンスキーを発行します。" & vbCrLf & vbCrLf & "試用期間終了後のご利用につきましては、製品版のご購入お願いいたします。", MsgBoxStyle.SystemModal)

        'プロダクトキーの復号化
        Sring_Check = DecryptString(txtProdKey.Text, ProcessName)
        ' Appending the date to the decrypted product text produces exactly the prefix-plus-date
        ' shape that Authentication accepts for this product key.
        Sring_Check = Sring_Check & EndDate.ToString("yyyy/MM/dd")

        'ライセンスキー出力
        txtLicKey.Text = EncryptString(Sring_Check, ProcessName)

    End Sub

    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        'フォーム送信ボタン
        'レジストリの作成
        Dim regKey As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\SELVENEX\" & ProcessName)

        ' Authentication reads the fields, not the text boxes, so the fields must be refreshed
        ' from the boxes first.
        Product = txtProdKey.Text
        License = txtLicKey.Text

        '入力されたライセンスキーが適切である場合
        If Authentication() Then
            'レジストリに書き込み
            regKey.SetValue("ProductKey", txtProdKey.Text)
            ' The keys are written only after success, so the next time the form is constructed it
            ' reads them back and Load displays them.
            regKey.SetValue("LicenseKey", txtLicKey.Text)

            Status = True

            Me.Close()
        End If

    End Sub

    Private Sub btnCansel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCansel.Click
        'フォームキャンセルボタン
        Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the address of the first adapter, in enumeration order, whose status is Up, or an
    ''' empty string if no adapter is up. PhysicalAddress.ToString gives the hex digits without
    ''' separators.
    ''' </summary>
    Private Function GetMacAddress() As String
        'MACアドレスを取得する
        Dim FF_ret As String = String.Empty

        Dim adapters() As System.Net.NetworkInformation.NetworkInterface
        'アダプタの情報をすべて取得する
        adapters = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()

        For Each ni As System.Net.NetworkInformation.NetworkInterface In adapters

            'アクティブ チェック
            If ni.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up Then

                'アダプタのIPインターフェイスプロパティを取得
                Dim ipInheritance As System.Net.NetworkInformation.IPInterfaceProperties = ni.GetIPProperties()
                '物理アドレスを取得
                Dim adr As System.Net.NetworkInformation.PhysicalAddress = ni.GetPhysicalAddress()

                'Stringに変換する
                FF_ret = adr.ToString()
                Exit For
            End If
        Next

        '戻す
        Return FF_ret

    End Function

    ''' <summary>
    ''' Uses the RijndaelManaged defaults (CBC mode, PKCS7 padding), with the key and IV taken from
    ''' the password, and returns the ciphertext as Base64.
    ''' </summary>
    Public Shared Function EncryptString(ByVal sourceString As String, _
                                        ByVal password As String) As String
        'ADの準備をする
        Dim enc As New RijndaelManaged

        '鍵を作成する
        Dim key() As Byte
        Dim IV() As Byte
        GenerateKeyFromPassword(password, enc.KeySize, key, enc.BlockSize, IV)
        enc.Key = key
        enc.IV = IV

        '文字列をバイト型配列に変換する
        Dim strBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(sourceString)

        'covertする
        Dim encrypto As System.Security.Cryptography.ICryptoTransform = _
            enc.CreateEncryptor()
        Dim encBytes() As Byte = _
            encrypto.TransformFinalBlock(strBytes, 0, strBytes.Length)
        encrypto.Dispose()

        'Base64で文字列に変更して結果を返す
        Return System.Convert.ToBase64String(encBytes)
    End Function

    ''' <summary>
    ''' Any failure, such as invalid Base64, a different password, or a padding error, yields an
    ''' empty string instead of an exception. Callers therefore have to treat an empty result as
    ''' failure.
    ''' </summary>
    Public Shared Function DecryptString(ByVal sourceString As String, _
                                        ByVal password As String) As String
        '復号化後の文字列
        Dim DF_ret As String = String.Empty

        'ADの準備をする
        Dim enc As New System.Security.Cryptography.RijndaelManaged

        Try
            '鍵を作成する
            Dim key() As Byte
            Dim IV() As Byte
            GenerateKeyFromPassword(password, enc.KeySize, key, enc.BlockSize, IV)
            enc.Key = key
            enc.IV = IV

            'Base64で文字列をバイト型配列に変換する
            Dim strBytes() As Byte = System.Convert.FromBase64String(sourceString)

            Dim decrypto As System.Security.Cryptography.ICryptoTransform = enc.CreateDecryptor()

            Dim decBytes() As Byte = decrypto.TransformFinalBlock(strBytes, 0, strBytes.Length)
            decrypto.Dispose()

            'バイト型配列を文字列に戻して結果を返す
            DF_ret = System.Text.Encoding.UTF8.GetString(decBytes)
        Catch ex As Exception
            'エラーが発生した場合は、復号キーをブランクにすることで対応
            DF_ret = String.Empty
        End Try
        Return DF_ret
    End Function

    ''' <summary>
    ''' The same password with the fixed salt and 1000 iterations always yields the same key and IV.
    ''' The key is read first and the IV next from the same byte stream, so swapping the order would
    ''' change both. With the defaults, keySize 256 gives 32 key bytes and blockSize 128 gives 16 IV
    ''' bytes.
    ''' </summary>
    Private Shared Sub GenerateKeyFromPassword(ByVal password As String, _
                        ByVal keySize As Integer, ByRef key() As Byte, _
                        ByVal blockSize As Integer, ByRef iv() As Byte)
        'saltの文字列をbyte[]にする
        Dim salt() As Byte = _
            System.Text.Encoding.UTF8.GetBytes("saltは必ず8バイト以上")

        'Rfc2898DeriveBytesオブジェクトを作成する
        'PasswordDeriveBytesオブジェクトは.NET Frameworkのバグがあるため
        'String型とbyte[]型の引数を持つコンストラクタは使用しないこと
        Dim deriveBytes As _
            New System.Security.Cryptography.Rfc2898DeriveBytes(password, salt)
        'deriveBytes.IterationCountは、PKCS #5 v2.0で推奨されている値
        deriveBytes.IterationCount = 1000

        '256ビットの鍵を作成する
        key = deriveBytes.GetBytes(CInt(Fix(keySize / 8)))
        'CBCの初期化ベクタを作成する
        iv = deriveBytes.GetBytes(CInt(Fix(blockSize / 8)))
    End Sub
End Class
