' Example: runs each job of modPathFileControl on a path and a byte width from the command line.
Module modExample
    Sub Main(ByVal strArgs() As String)
        ' Expects the path as the first argument and the byte width as the second. Missing
        ' arguments raise IndexOutOfRangeException, and CInt throws InvalidCastException on
        ' non-numeric text.
        Dim strPathName As String = strArgs(0)
        Dim intDispPathNameSize As Integer = CInt(strArgs(1))
        Dim strDispPathName As String = FP_GetDispPathName(strPathName, intDispPathNameSize)
        Console.WriteLine("FP_GetDispPathName:  " & strDispPathName)
        Console.WriteLine("FP_GetByteLength:    " & FP_GetByteLength(strPathName))
        Console.WriteLine("FP_GetFileName:      " & FP_GetFileName(strPathName))
        Console.WriteLine("FP_GetPathName:      " & FP_GetPathName(strPathName))
        Console.WriteLine("FP_GetFileExtension: " & FP_GetFileExtension(strPathName))
        ' The grid has one column, and its width is set to each test width in turn so the grid
        ' count can be compared with the text-box count.
        Dim objDGV As New DataGridView
        objDGV.Columns.Add("col1", "col1")
        For Each intWidth As Integer In {100, 200}
            Console.WriteLine("FP_GetLengthShowable, width " & intWidth & ":    " & FP_GetLengthShowable(New TextBox With {.Width = intWidth}))
            objDGV.Columns(0).Width = intWidth
            Console.WriteLine("FP_GetLengthShowableDGV, width " & intWidth & ": " & FP_GetLengthShowableDGV(objDGV))
        Next
        MessageBox2.Show(strDispPathName)
    End Sub
End Module
