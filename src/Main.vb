''' <summary>
''' Keeps a memo hidden at the end of a .url or .lnk file as a fixed 1000-byte trailer: a header
''' plus seven text fields separated by Chr(2), encoded as ISO-2022-JP and zero-padded. main takes
''' the file path from the command-line arguments, reads any trailer through LoadCmt and fills
''' Form1, keeping the link targets in the shared Lnk array. SaveCmt rereads the trailer and
''' compares it with the form and Lnk. After confirmation it either appends a new trailer or
''' overwrites the last 1000 bytes. EraseCmt cuts the last 1000 bytes off the file.
''' </summary>
Module Main
    Public xFile As String
    Private Fm As Form1
    Private Const MemoLength As Integer = 1000 'ÉÅÉÇÇÃçÃÇÃí∑Ç≥
    Private Const xHedder As String = vbCrLf & "<Sht-Memo>" & vbCrLf 'ÉÅÉÇÇÃéØï ï∂éöóÒ
    Private Const Ver As String = "裏メモ Ver1.0.0"
    Public Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("ISO-2022-JP")
    ''' <summary>
    ''' Link targets shared with the form; indexes 0 to 2 pair with the LinkLabel1 to LinkLabel3
    ''' captions, and SaveCmt writes them back.
    ''' </summary>
    Public Lnk(2) As String
    Public Sub main(ByVal cmd() As String)
        Fm = New Form1
        Dim xEx As String
        Dim zLnk(2) As String, zLnkCm(2) As String, Cmt As String = ""
        ' The arguments are rejoined with spaces, so a path that the command line split at its
        ' spaces is restored.
        xFile = Join(cmd)
        ' Without an existing file the form opens with only the version title, and nothing is
        ' loaded.
        If System.IO.File.Exists(xFile) = False Then
            With Fm 'Ç±ÇÃÉuÉçÉbÉNê›íËÇãÛóÒÇ…Ç∑ÇÈ
                .Text = Ver
                .ShowDialog()
            End With
            Exit Sub
        End If
        xEx = StrConv(System.IO.Path.GetExtension(xFile), VbStrConv.Lowercase)
        If xEx <> ".url" And xEx <> ".lnk" Then Exit Sub
        LoadCmt(Cmt, zLnk, zLnkCm)
        With Fm
            .Text = "[ " & System.IO.Path.GetFileNameWithoutExtension(xFile) & " ] のメモ書き"
            .TextBox1.Text = Cmt
            .LinkLabel1.Text = zLnkCm(0)
            .LinkLabel2.Text = zLnkCm(1)
            .LinkLabel3.Text = zLnkCm(2)
            Lnk(0) = zLnk(0)
            Lnk(1) = zLnk(1)
            Lnk(2) = zLnk(2)
            .ShowDialog()
        End With
    End Sub

    Public Function LoadCmt(ByRef xCmt As String, ByRef xLnk() As String, ByRef xLnkCm() As String) As Boolean
        Dim xData() As Byte
        Dim xStr As String
        Dim xArv() As String
        Dim xSt As System.IO.FileStream
        Dim xPo As Long

        If System.IO.File.Exists(xFile) = False Then Return False

        ReDim xLnk(2), xLnkCm(2)
        ' The captions default to "Nothing" so the labels have text even when no memo is found.
        xLnkCm(0) = "Nothing"
        xLnkCm(1) = "Nothing"
        xLnkCm(2) = "Nothing"

        Try
            xSt = New System.IO.FileStream(xFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        Catch ex As Exception
            Return False
        End Try
        With xSt
            Try
                ReDim xData(MemoLength - 1)
                ' The trailer is the last MemoLength bytes. For example, a 1500-byte file gives
                ' xPo = 500, and bytes 500 to 1499 are read. A file of 1000 bytes or less returns
                ' False.
                xPo = .Length - xData.Length
                If xPo <= 0 Then Return False

                .Position = xPo
                .Read(xData, 0, xData.Length)

                xStr = Enc.GetChars(xData)
                xArv = xStr.Split(Chr(2))
                ' The header, the comment, three targets, three captions and the zero padding
                ' after the final Chr(2) make exactly 9 parts. Any other count is treated as no
                ' memo.
                If xArv.Length <> 9 Then Return False

                If xArv(0) = xHedder Then
                    xCmt = xArv(1)
                    xLnk(0) = xArv(2)
                    xLnk(1) = xArv(3)
                    xLnk(2) = xArv(4)
                    xLnkCm(0) = xArv(5)
                    xLnkCm(1) = xArv(6)
                    xLnkCm(2) = xArv(7)
                    Return True
                Else
                    Return False
                End If

            Catch ex As Exception
                Return False
            Finally
                .Close()
            End Try
        End With
    End Function

    Public Sub SaveCmt()
        Dim xCmt As String = ""
        Dim xLnk(2) As String, xLnkCm(2) As String
        With Fm
            ' xBl records whether a trailer already exists, and this later decides between
            ' appending and overwriting.
            Dim xBl As Boolean = LoadCmt(xCmt, xLnk, xLnkCm)
            Dim xFn As Boolean = False

            ' Saving is offered only when a target, a caption or the comment differs from the
            ' stored values.
            If Lnk(0) <> xLnk(0) OrElse Lnk(1) <> xLnk(1) OrElse Lnk(2) <> xLnk(2) Then
                xFn = True
            End If
            If .LinkLabel1.Text <> xLnkCm(0) Then xFn = True
            If .LinkLabel2.Text <> xLnkCm(1) Then xFn = True
            If .LinkLabel3.Text <> xLnkCm(2) Then xFn = True

            If .TextBox1.Text <> xCmt Then xFn = True

            If xFn Then
                If MsgBox("内容が編集されています。" & vbLf & "上書きしますか？", _
                          MsgBoxStyle.Question + MsgBoxStyle.YesNo, "確認") <> MsgBoxResult.Yes Then _
                    Exit Sub

                Dim xSt As System.IO.FileStream
                Try
                    If xBl = False Then
                        xSt = New System.IO.FileStream(xFile, System.IO.FileMode.Append, _
                                                       System.IO.FileAccess.Write)
                    Else
                        xSt = New System.IO.FileStream(xFile, System.IO.FileMode.Open, _
                                                       System.IO.FileAccess.Write)
                        ' Starting at Length - MemoLength overwrites the existing trailer in
                        ' place, so the file length stays the same.
                        xSt.Position = xSt.Length - MemoLength
                    End If
                Catch ex As Exception
                    ErrMsg(ex.Message)
                    Exit Sub
                End Try

                With xSt
                    Try
                        With Fm
                            xCmt = xHedder
                            xCmt &= Chr(2) & .TextBox1.Text
                            xCmt &= Chr(2) & Lnk(0)
                            xCmt &= Chr(2) & Lnk(1)
                            xCmt &= Chr(2) & Lnk(2)
                            xCmt &= Chr(2) & .LinkLabel1.Text
                            xCmt &= Chr(2) & .LinkLabel2.Text
                            xCmt &= Chr(2) & .LinkLabel3.Text
                            xCmt &= Chr(2)
                        End With
                        Dim xByte() As Byte = Enc.GetBytes(xCmt)
                        ' A memo over 1000 bytes is refused rather than cut. Shorter ones are
                        ' zero-padded to exactly MemoLength, so LoadCmt finds the header at the
                        ' start of the last 1000 bytes.
                        If xByte.Length > MemoLength Then
                            ErrMsg("文章が長すぎます。")
                        Else
                            ReDim Preserve xByte(MemoLength - 1)
                            .Write(xByte, 0, xByte.Length)
                        End If
                    Catch ex As Exception
                        ErrMsg(ex.Message)
                    Finally
                        .Close()
                    End Try
                End With
            End If
        End With
    End Sub

    Public Sub EraseCmt()
        Dim xSt As System.IO.FileStream
        Try
            xSt = New System.IO.FileStream(xFile, System.IO.FileMode.Open, System.IO.FileAccess.Write)
        Catch ex As Exception
            Exit Sub
        End Try
        Try
            ' Shrinks the file by MemoLength bytes to drop the trailer. Errors are ignored, and
            ' the stream is still closed.
            xSt.SetLength(xSt.Length - MemoLength)
        Catch ex As Exception
        Finally
            xSt.Close()
        End Try
    End Sub

    Public Sub ErrMsg(ByVal xData As String)
        MsgBox(xData, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "エラー")
    End Sub
End Module
