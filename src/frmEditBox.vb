''' <summary>
''' A text entry dialog. Callers set the label, title, initial text, warning text, banned strings,
''' banned characters, IME mode and empty-allowed flag through the properties before the form loads,
''' then read TextInput after it closes. Load copies these settings into the controls and clears
''' _textInput, so TextInput stays empty unless OK or Enter stores the trimmed box text. KeyPress
''' drops banned characters. TextChanged strips leading spaces and enables OK only when the trimmed
''' text matches no banned string and is not empty, unless empty input is allowed.
''' </summary>
Public Class frmEditBox
    Private _labelText As String = String.Empty
    Private _titleText As String = String.Empty
    Private _textInput As String = String.Empty
    Private _labelWarning As String = String.Empty
    Private _banStr() As String = {}
    Private _banChar() As Char = {}
    Private _txtImeMode As ImeMode = ImeMode.Alpha
    Private _emptyOKflg As Boolean = False

    Public WriteOnly Property LblTextSet() As String
        Set(value As String)
            _labelText = value
        End Set
    End Property

    Public WriteOnly Property TtlTextSet() As String
        Set(value As String)
            _titleText = value
        End Set
    End Property

    ''' <summary>
    ''' One field serves both as the prefill going in and as the result coming out, which is why
    ''' Load resets it after copying.
    ''' </summary>
    Public Property TextInput() As String
        Get
            Return _textInput
        End Get
        Set(value As String)
            _textInput = value
        End Set
    End Property

    Public WriteOnly Property LblWarningSet() As String
        Set(value As String)
            _labelWarning = value
        End Set
    End Property

    Public WriteOnly Property BanStrSet() As String()
        Set(value As String())
            _banStr = value
        End Set
    End Property

    Public WriteOnly Property BanCharSet() As Char()
        Set(value As Char())
            _banChar = value
        End Set
    End Property

    Public WriteOnly Property TxtImeMode() As ImeMode
        Set(value As ImeMode)
            _txtImeMode = value
        End Set
    End Property

    Public WriteOnly Property EmptyFlgSet() As Boolean
        Set(value As Boolean)
            _emptyOKflg = value
        End Set
    End Property

    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '入力内容を引き渡す
        _textInput = Trim(txtInput.Text)
        ' The stored text is trimmed at both ends, so a box holding "abc " hands on "abc".
        Close()
    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        '入力内容を引き渡す
        _textInput = ""
        Close()
    End Sub

    Private Sub FrmEditBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Not String.IsNullOrEmpty(_labelText) Then
            lblText.Text = _labelText
        End If

        If Not String.IsNullOrEmpty(_titleText) Then
            Me.Text = _titleText
        End If

        ' Clearing the field after moving the prefill into the box means closing by the title-bar
        ' button gives an empty TextInput, not the prefill.
        If Not String.IsNullOrEmpty(_textInput) Then
            txtInput.Text = _textInput
            _textInput = ""
        End If

        If Not String.IsNullOrEmpty(_labelWarning) Then
            lblWarning.Text = _labelWarning
        End If

        txtInput.ImeMode = _txtImeMode

        ' When empty input is not allowed and the box starts empty, OK starts disabled, and
        ' TextChanged enables it once text arrives.
        If Not _emptyOKflg And String.IsNullOrEmpty(txtInput.Text) Then
            btnOK.Enabled = False
        End If

        txtInput.Focus()
    End Sub

    Private Sub TxtInput_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtInput.KeyPress
        Try
            'エンター完了(OKボタンが有効なら)
            If e.KeyChar = ControlChars.Cr Then
                If (btnOK.Enabled) Then
                    '入力内容を引き渡す
                    _textInput = Trim(txtInput.Text)
                    Close()
                End If
            End If

            If _banChar.Count < 1 Then Exit Sub
            For count As Integer = 0 To _banChar.Count - 1
                ' Marking the key handled stops the character from reaching the box. With _banChar
                ' {"/"c}, typing "a/b" leaves "ab".
                If _banChar(count) = e.KeyChar Then
                    e.Handled = True
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ' Errors are shown in a message box rather than raised, and the dialog stays open.
            MsgBox("エラー：" & ex.Message, vbExclamation, "Sample Studio")
        End Try
    End Sub

    Private Sub TxtInput_TextChanged(sender As Object, e As EventArgs) Handles txtInput.TextChanged
        Try
            ' Writing the trimmed text back can run this handler again. A second LTrim changes
            ' nothing, so it stops there. Leading spaces never stay in the box; trailing ones stay
            ' while typing, so that a space can separate words, and are trimmed when handed on.
            txtInput.Text = LTrim(txtInput.Text)

            'BanStrリストに文字がない場合
            If _banStr.Count < 1 Then
                ' With no banned strings, any text enables OK. Empty text disables it only when
                ' empty input is not allowed; otherwise the previous state is kept. lblWarning is
                ' not touched on this path.
                If Not String.IsNullOrEmpty(txtInput.Text) Then
                    btnOK.Enabled = True
                ElseIf Not _emptyOKflg Then
                    btnOK.Enabled = False
                End If
                Exit Sub
            End If

            '一致した場合
            For count As Integer = 0 To _banStr.Count - 1
                ' Trailing spaces are ignored here, so with _banStr {"abc"} the text "abc " still
                ' disables OK and shows the warning.
                If (Trim(txtInput.Text) = _banStr(count)) Then
                    btnOK.Enabled = False
                    lblWarning.Visible = True
                    Exit Sub
                End If
            Next

            '何にも該当しなかったら
            btnOK.Enabled = True
            lblWarning.Visible = False

            ' This runs after the enable above, so clearing the box with empty input disallowed
            ' leaves OK disabled while the warning stays hidden.
            If Not _emptyOKflg And String.IsNullOrEmpty(txtInput.Text) Then
                btnOK.Enabled = False
            End If

        Catch ex As Exception
            MsgBox("エラー：" & ex.Message, vbExclamation, "Sample Studio")
        End Try
    End Sub

End Class
