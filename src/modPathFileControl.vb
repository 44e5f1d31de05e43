' Provides shared helpers for file paths and text fitting. It splits a path into its file name,
' folder or extension, shortens a long path until its byte-length width fits a limit, and measures
' how many characters a text box or grid column can show. FP_GetDispPathName calls
' FP_GetByteLength to test each shortened candidate. FP_GetLengthShowableDGV builds a temporary
' text box that matches the grid's first column and passes it to FP_GetLengthShowable. The module
' also holds shared font constants, read-only control colours and one shared message box object.
Imports System.IO

Module modPathFileControl
    '定数定義部=====================================================================
    '標準フォント値
    Friend Const g_cnsStdFontName As String = "ＭＳ ゴシック"
    Friend Const g_cnsStdFontNameP As String = "ＭＳ Ｐゴシック"
    Friend Const g_cnsFontSize900 As Single = 9
    Friend Const g_cnsFontSize975 As Single = 9.75
    ''' <summary>
    ''' The separator is kept as a String so it can be concatenated, and CChar turns it back into a
    ''' Char for Split.
    ''' </summary>
    Private ReadOnly g_cnsYen As String = Path.DirectorySeparatorChar

    '変数定義部=====================================================================
    'ReadOnlyコントロールの文字色,文字背景色
    Friend g_objReadOnlyForeColor As Color = Color.Blue
    Friend g_objReadOnlyBackColor As Color = Color.White

    'MessageBox2表示クラス
    Friend MessageBox2 As New clsMessageBox2R

    Friend Function FP_GetDispPathName(ByVal strPathName As String, ByVal intDispPathNameSize As Integer) As String
        ' The limit is measured in byte-length units rather than characters, so full-width text
        ' reaches it at about half the character count.
        If FP_GetByteLength(strPathName) <= intDispPathNameSize Then
            Return strPathName
        Else
            'パス名を分解する
            Dim bolNwIp As Boolean
            Dim strPoses() As String
            ' A network path starts with two separators, and removing them before splitting makes
            ' the server name the first segment instead of two empty ones.
            If strPathName.StartsWith(g_cnsYen & g_cnsYen) = True Then
                bolNwIp = True
                strPoses = strPathName.Substring(2).Split(CChar(g_cnsYen))
            Else
                bolNwIp = False
                strPoses = strPathName.Split(CChar(g_cnsYen))
            End If

            'テキスト作成
            Dim strDispPathName1 As String
            If bolNwIp = True Then
                strDispPathName1 = g_cnsYen & g_cnsYen & strPoses(0) & g_cnsYen
            Else
                strDispPathName1 = strPoses(0) & g_cnsYen
            End If
            Dim i As Integer
            Dim strDispPathName2 As String
            Dim j As Integer
            FP_GetDispPathName = strPathName
            ' Middle folders are dropped one at a time from the left, and the first segment is
            ' always kept. If nothing fits, the last try (head, "..." and separator, last segment) is returned.
            ' A path with no separator comes back unchanged.
            For i = 1 To strPoses.GetUpperBound(0)
                strDispPathName2 = strPoses(i)
                For j = i + 1 To strPoses.GetUpperBound(0)
                    strDispPathName2 &= g_cnsYen & strPoses(j)
                Next j
                FP_GetDispPathName = strDispPathName1 & "..." & g_cnsYen & strDispPathName2
                If FP_GetByteLength(FP_GetDispPathName) <= intDispPathNameSize Then
                    Exit For
                End If
            Next i
        End If
    End Function

    ''' <summary>
    ''' Asc converts each character through the system ANSI code page, and any code outside 0 to
    ''' 255, such as a double-byte character, counts as 2. An empty string gives 0.
    ''' </summary>
    Friend Function FP_GetByteLength(ByVal strTEXT As String) As Integer
        Dim intPos As Integer
        Dim intCode As Integer
        intPos = 0
        FP_GetByteLength = 0
        Do While intPos < strTEXT.Length
            intCode = Asc(strTEXT.Substring(intPos, 1))
            If intCode >= 0 AndAlso intCode <= 255 Then
                FP_GetByteLength += 1
            Else
                FP_GetByteLength += 2
            End If
            intPos += 1
        Loop
    End Function

    Friend Function FP_GetFileName(ByVal strFileName As String) As String
        If strFileName.Length = 0 Then Return String.Empty

        ' The upper-cased copy is used only for the prefix test, so the returned name keeps its
        ' original case.
        Dim strHead As String = strFileName.ToUpper
        If strHead.StartsWith("HTTP://") = True OrElse
           strHead.StartsWith("HTTPS://") = True OrElse
           strHead.StartsWith("FTP://") = True OrElse
           strHead.StartsWith("FTPS://") = True Then
            Dim intPos As Integer
            intPos = InStrRev(strFileName, "/")
            If intPos >= 1 Then
                Return strFileName.Substring(intPos)
            Else
                Return strFileName
            End If
        Else
            Try
                ' FileInfo throws on a malformed path, and the catch then returns the input
                ' unchanged.
                Dim objFileInfo As IO.FileInfo = New IO.FileInfo(strFileName)
                Return objFileInfo.Name
            Catch ex As Exception
                Return strFileName
            End Try
        End If
    End Function

    Friend Function FP_GetPathName(ByVal strFileName As String) As String
        If strFileName.Length = 0 Then Return String.Empty
        ' This has no Try, unlike FP_GetFileName, so a malformed path raises its exception to the
        ' caller.
        Dim objFileInfo As IO.FileInfo = New IO.FileInfo(strFileName)
        Return objFileInfo.DirectoryName
    End Function

    Friend Function FP_GetFileExtension(ByVal strFileName As String) As String
        If strFileName.Length = 0 Then Return String.Empty
        Dim objFileInfo As IO.FileInfo = New IO.FileInfo(strFileName)
        ' Extension includes the leading dot and is empty when the name has none.
        Return objFileInfo.Extension
    End Function

    Friend Function FP_GetLengthShowable(ByVal objTextBox As TextBox) As Integer
        Dim strText As String
        Dim intWidth As Integer
        ' 5000 characters run far past any visible width, so the scan finds the first character
        ' that starts at or beyond the box width.
        strText = New String("a"c, 5000)
        FP_GetLengthShowable = 0
        With objTextBox
            ' Creating the handle first makes GetPositionFromCharIndex return real layout
            ' positions.
            .CreateControl()
            intWidth = .Width
            .Text = strText
            While FP_GetLengthShowable <= .TextLength
                ' If character 20 is the first to start at or past the width, the result is 19.
                If .GetPositionFromCharIndex(FP_GetLengthShowable).X >= intWidth Then
                    FP_GetLengthShowable -= 1
                    Exit While
                End If
                FP_GetLengthShowable += 1
            End While
            .Text = String.Empty
        End With
    End Function

    Friend Function FP_GetLengthShowableDGV(ByVal objDGV As DataGridView) As Integer
        ' Only the column's font and its width less 6 pixels are copied to the temporary box,
        ' which is disposed after measuring.
        Dim intWidth As Integer = objDGV.Columns(0).Width - 6
        Dim objFont As Font = objDGV.Columns(0).DefaultCellStyle.Font
        Dim objTextBox As New TextBox With {.Font = objFont, .Width = intWidth}
        Dim intLength As Integer = FP_GetLengthShowable(objTextBox)
        objTextBox.Dispose()
        Return intLength
    End Function
End Module
