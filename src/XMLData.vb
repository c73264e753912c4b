Imports System.IO
Imports System.Text
Imports System.Xml.Serialization

''' <summary>設定ファイル（BlogSettings.xml, snsTemplate.xml, blogStatus.xml）の読み書き</summary>
Public Module XMLData
    ''' <summary>認証設定読み込み。パスワードは復号して返す。ファイルがない・読めない場合は Nothing</summary>
    Public Function XMLReader(path As String) As XMLDatablg()
        ' An empty path means BlogSettings.xml under DirName, which must end with a separator
        ' because the name is joined by concatenation.
        If path = "" Then path = frmBlogMain.DirName & "BlogSettings.xml"
        Dim data As XMLDatablg() = ReadFile(Of XMLDatablg())(path)
        ' If the file is missing or cannot be read, data is Nothing; CryptPasswords skips it, so
        ' the caller gets Nothing rather than an exception.
        CryptPasswords(data, AddressOf Encryption.TripleDecryptString)
        Return data
    End Function

    ''' <summary>認証設定書き込み。渡されたデータは変えず、パスワードを暗号化した写しを書く</summary>
    Public Function XMLWriter(data As XMLDatablg()) As Boolean
        Dim copy As XMLDatablg()
        Try
            ' Serializing and then deserializing builds new objects, so the encryption below
            ' changes only the copy, and the caller's array keeps its plain passwords.
            Dim serializer As New XmlSerializer(GetType(XMLDatablg()))
            Using ms As New MemoryStream
                serializer.Serialize(ms, data)
                ms.Position = 0
                copy = CType(serializer.Deserialize(ms), XMLDatablg())
            End Using
        Catch ex As Exception
            ' A serialization failure returns False before the settings file is touched.
            Return False
        End Try
        CryptPasswords(copy, AddressOf Encryption.TripleEncryptString)
        Return WriteFile(frmBlogMain.DirName & "BlogSettings.xml", copy)
    End Function

    ''' <summary>テンプレート読み込み。ファイルがない・読めない場合は Nothing</summary>
    Public Function TempReader(path As String) As XMLTemplate()
        If path = "" Then path = frmBlogMain.DirName & "snsTemplate.xml"
        Return ReadFile(Of XMLTemplate())(path)
    End Function

    ''' <summary>テンプレート書き込み</summary>
    Public Function TempWriter(data As XMLTemplate()) As Boolean
        Return WriteFile(frmBlogMain.DirName & "snsTemplate.xml", data)
    End Function

    ''' <summary>空のテンプレートを追加する（ファイルがなければ作る）</summary>
    Public Function NewTempWriter(serviceName As String, settingName As String) As Boolean
        Dim templates As XMLTemplate() = TempReader("")
        ' A missing or unreadable template file starts an empty array, so the write below replaces
        ' it with a file holding only the new entry.
        If templates Is Nothing Then templates = New XMLTemplate() {}
        ' This grows the array by one slot: with two existing templates, the length becomes 3 and
        ' index 2 receives the new entry.
        ReDim Preserve templates(templates.Length)
        templates(templates.Length - 1) = New XMLTemplate With {.ServiceName = serviceName, .SettingName = settingName, .Tempcontent = ""}
        Return TempWriter(templates)
    End Function

    ''' <summary>ブログサービス情報読み込み（exe と同じフォルダの blogStatus.xml）</summary>
    Public Function ReadServSt() As ServStatus()
        ' Unlike the other two files, this one is read from the exe folder via FilePathSet rather
        ' than from DirName, and this module never writes it.
        Return ReadFile(Of ServStatus())(frmBlogMain.FilePathSet(Application.StartupPath) & "blogStatus.xml")
    End Function

    Private Function ReadFile(Of T)(path As String) As T
        Try
            Using sr As New StreamReader(path, Encoding.UTF8)
                Return CType(New XmlSerializer(GetType(T)).Deserialize(sr), T)
            End Using
        Catch ex As Exception
            ' Any failure, whether a missing file, bad XML or the wrong root type, returns the
            ' default of T, which is Nothing for these array types, so callers cannot tell the
            ' cases apart.
            Return Nothing
        End Try
    End Function

    Private Function WriteFile(Of T)(path As String, data As T) As Boolean
        Try
            ' Append is False, so the whole file is replaced; it is written as UTF-8, the encoding
            ' ReadFile expects.
            Using sw As New StreamWriter(path, False, Encoding.UTF8)
                Dim serializer As New XmlSerializer(GetType(T))
                serializer.Serialize(sw, data)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>空でないパスワードをすべて変換する</summary>
    Private Sub CryptPasswords(data As XMLDatablg(), crypt As Func(Of String, String))
        If data Is Nothing Then Exit Sub
        For Each setting As XMLDatablg In data
            ' The loops use the actual array lengths, so a file with more or fewer blogs or
            ' password slots than the declared sizes is still handled.
            If setting Is Nothing OrElse setting.BlgPerData Is Nothing Then Continue For
            For Each blog As PersonalData In setting.BlgPerData
                If blog Is Nothing OrElse blog.Password Is Nothing Then Continue For
                For cnt As Integer = 0 To blog.Password.Length - 1
                    ' Empty passwords are left empty, so an unset slot is never passed to the
                    ' encrypt or decrypt function and reads back as empty.
                    If Not String.IsNullOrEmpty(blog.Password(cnt)) Then blog.Password(cnt) = crypt(blog.Password(cnt))
                Next
            Next
        Next
    End Sub
End Module
