' Reads and writes INI settings through the Windows profile-string API, mapping a flat Hashtable
' onto sections and entries. Each key has the form section.item.type, split on dots: the first
' part names the INI section, the second the entry and the third the value type (int, str or
' bool), and any further parts are ignored. write_ini_file stores booleans as 1 or 0, which
' read_ini_file's bool path turns back into True or False. read_ini_int and read_ini_str wrap
' read_ini_file for a single key, and bool2int and int2bool convert between the same two forms.
Imports System
Imports Microsoft.VisualBasic
Imports System.Text
Imports System.IO

Module lib_common
    'declare function
    Declare Auto Function GetPrivateProfileString Lib "KERNEL32.DLL" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Declare Auto Function GetPrivateProfileInt Lib "KERNEL32.DLL" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    ' ブールから整数に変換
    Public Function bool2int(ByVal flag As Boolean) As Integer
        Dim ret As Integer = 0
        If flag Then
            ret = 1
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Any nonzero value counts as True, for example -1 or 2, while bool2int gives 1 for True.
    ''' </summary>
    Public Function int2bool(ByVal v As Integer) As Boolean
        Dim ret As Boolean = False
        If v <> 0 Then
            ret = True
        End If
        Return ret
    End Function

    'INIファイル書き込み
    Public Function write_ini_file(ByVal fname As String, ByVal ht As Hashtable) As Boolean
        Dim ret As Boolean = False
        Dim res As Integer
        Dim key As String
        Dim sep As String
        Dim sections() As String
        Dim sec, item, type As String
        Dim w As Object
        Dim e As Exception
        If ht Is Nothing Then
            Return ret
        End If
        If ht.Count > 0 Then
            Dim itm As IEnumerator
            itm = ht.Keys.GetEnumerator
            Dim v As Boolean
            Do While itm.MoveNext
                'セクションタイプチェック
                key = itm.Current
                sep = "."
                sections = Split(key, sep)
                ' Keys with fewer than three dot-separated parts are skipped without writing; for
                ' example, camera.name.str writes the entry name in section camera. ret becomes
                ' True once any key qualifies, even if its write then fails.
                If sections.Length >= 3 Then
                    ret = True
                    sec = sections(0)
                    item = sections(1)
                    type = sections(2)

                    ' Any exception, such as a bool-typed value that does not convert to Boolean,
                    ' is swallowed so the remaining keys are still written.
                    Try
                        If type = "bool" Then
                            v = ht.Item(key)
                            If v = True Then
                                w = 1
                            Else
                                w = 0
                            End If
                        Else
                            w = ht.Item(key)
                        End If
                        ' Non-bool values are converted to a string for the call, so int values
                        ' are stored as their decimal text.
                        res = WritePrivateProfileString(sec, item, w, fname)
                    Catch e
                    End Try
                End If
            Loop
        End If

        Return ret
    End Function

    'INIファイル読み込み to int
    Public Function read_ini_int(ByVal fname As String, ByVal str As String) As Integer
        Dim v As Integer
        Dim ht As Hashtable = New Hashtable
        Dim key() As String = New String(0) {}
        key(0) = str
        ' A missing file returns 0. A key without a type segment is never added to ht, so the
        ' Nothing read back converts to 0.
        If read_ini_file(fname, key, ht) = False Then
            Return 0
        End If
        v = ht.Item(str)

        Return v
    End Function
    'INIファイル読み込み to string
    Public Function read_ini_str(ByVal fname As String, ByVal str As String) As String
        Dim v As String
        Dim ht As Hashtable = New Hashtable
        Dim key() As String = New String(0) {}
        key(0) = str
        ' A missing file gives an empty string, but a key with fewer than three parts gives
        ' Nothing, because no entry is added for it.
        If read_ini_file(fname, key, ht) = False Then
            Return ""
        End If
        v = ht.Item(str)

        Return v
    End Function

    'INIファイル読み込み
    Public Function read_ini_file(ByVal fname As String, ByVal key() As String, ByRef ht As Hashtable) As Boolean
        Dim ret As Boolean = False
        Dim i, res As Integer
        Dim key2 As String
        Dim sep As String
        Dim sections() As String
        Dim sec, item, type As String
        Dim w As Object
        Dim sb As StringBuilder

        If key Is Nothing Then
            Return ret
        End If
        If key.Length <= 0 Then
            Return ret
        End If
        ' ht is ByRef, so a Nothing table is replaced with a new one that the caller sees.
        If ht Is Nothing Then
            ht = New Hashtable
        End If

        'ファイルの有無チェック
        If File.Exists(fname) = False Then
            Return ret
        End If

        res = 0
        sb = New StringBuilder
        ' Values longer than this 256-character buffer are cut short by GetPrivateProfileString.
        sb.Capacity = 256

        'INIファイルからキーの値を取得する
        For i = 0 To key.Length - 1
            'セクションタイプチェック
            key2 = key(i)
            sep = "."
            sections = Split(key2, sep)
            If sections.Length >= 3 Then
                sec = sections(0)
                item = sections(1)
                type = sections(2)
                w = Nothing
                ' Missing entries fall back to 0 for int and bool and to an empty string for str,
                ' while an unknown type leaves w Nothing so the key is not stored.
                If type = "int" Then
                    w = GetPrivateProfileInt(sec, item, 0, fname)
                ElseIf type = "str" Then
                    res = GetPrivateProfileString(sec, item, "", sb, sb.Capacity, fname)
                    w = sb.ToString
                ElseIf type = "bool" Then
                    w = GetPrivateProfileInt(sec, item, 0, fname)
                    If w <> 0 Then
                        w = True
                    Else
                        w = False
                    End If
                Else
                    'ignore
                End If
                If Not w Is Nothing Then
                    ' Entries already in ht for the requested keys are overwritten, and entries
                    ' for any other keys are left as they were.
                    If ht.ContainsKey(key(i)) Then
                        ht.Item(key(i)) = w
                    Else
                        ht.Add(key(i), w)
                    End If
                End If
            End If
        Next

        Return True
    End Function
End Module
