''' <summary>
''' Loads, edits and saves a signed whole-number adjustment under the "blog" section of an ini file
''' named for the current machine and user, with the save path re-checking the input before writing
''' through frmBlogMain's ini helpers.
''' </summary>
Public Class frmJugemAdjust


    '半角数字と、バックスペース・マイナス記号のみ入力できるようにする
    Private Sub TxtJugemAdjust_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtJugemAdjust.KeyPress
        ' Lets "-" through at any position, so text such as "1-2" can be typed, and pasted text
        ' skips this filter; the save check catches both.
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c)) And e.KeyChar <> vbBack And e.KeyChar <> "-"c Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reads "0" when the key is absent.
    ''' </summary>
    Private Sub FrmJugemAdjust_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '前回の設定を復元
        txtJugemAdjust.Text = frmBlogMain.GetIni("blog",
                        "JugemAdjust", "0", frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        '入力チェック
        Try
            ' Throws on empty text, a lone "-", misplaced minus signs or values beyond Integer
            ' range, all reported below.
            Dim check As Integer = CInt(txtJugemAdjust.Text)
        Catch ex As Exception
            MsgBox("保存できませんでした。" & vbCrLf & "数字を入力してください。", vbExclamation, "エラー")
            Exit Sub
        End Try
        '窓の設定を保存
        Try
            ' Stores the typed text itself, not the parsed number.
            frmBlogMain.PutIni("blog",
            "JugemAdjust", txtJugemAdjust.Text, frmBlogMain.DirName & Environment.MachineName & "-" & Environment.UserName & "sns.ini")
        Catch ex As Exception
            MsgBox("保存できませんでした。", vbExclamation, "エラー")
            Exit Sub
        End Try

        MsgBox("保存しました。", vbInformation, "保存完了")
        Me.Close()
    End Sub
End Class
