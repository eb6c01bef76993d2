Module Bioinfo
    ' One line of a UCSC refFlat table.
    Structure UCSCrefFlatFormat
        Dim geneName As String
        Dim name As String
        Dim chr As String
        Dim strand As String
        Dim txStart As Integer
        Dim txEnd As Integer
        Dim cdsStart As Integer
        Dim cdsEnd As Integer
        Dim exonCount As Integer
        Dim exonStarts() As Integer
        Dim exonEnds() As Integer
    End Structure

    ' One line of a UCSC refLink table.
    Structure UCSCrefLinkStru
        Dim name As String
        Dim product As String
        Dim mrnaAcc As String
        Dim protAcc As String
        Dim geneName As String
        Dim prodName As String
        Dim locusLinkId As String
        Dim omimId As String
    End Structure

    ' Files are read and tables written in the invariant culture, so numbers keep "." as decimal point.
    Sub BioinfoStartUp()
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
    End Sub

    ' The fields of each non-empty line of a tab-separated file, in file order.
    Private Function ReadTable(ByVal fileName As String) As String()()
        Return IO.File.ReadAllLines(fileName).Where(Function(line) line <> "").Select(Function(line) line.Split(vbTab)).ToArray
    End Function

    ' A comma-separated list of positions with a trailing comma, such as "100,300,".
    Private Function ReadPositions(ByVal field As String) As Integer()
        Return field.TrimEnd(","c).Split(","c).Select(Function(s) CInt(s)).ToArray
    End Function

    Function refFlatRead(ByVal fileName As String) As UCSCrefFlatFormat()
        Return ReadTable(fileName).Select(Function(f) New UCSCrefFlatFormat With {
            .geneName = f(0), .name = f(1), .chr = f(2), .strand = f(3),
            .txStart = CInt(f(4)), .txEnd = CInt(f(5)), .cdsStart = CInt(f(6)), .cdsEnd = CInt(f(7)),
            .exonCount = CInt(f(8)), .exonStarts = ReadPositions(f(9)), .exonEnds = ReadPositions(f(10))}).ToArray
    End Function

    Function refLinkRead(ByVal fileName As String) As UCSCrefLinkStru()
        Return ReadTable(fileName).Select(Function(f) New UCSCrefLinkStru With {
            .name = f(0), .product = f(1), .mrnaAcc = f(2), .protAcc = f(3),
            .geneName = f(4), .prodName = f(5), .locusLinkId = f(6), .omimId = f(7)}).ToArray
    End Function

    ' Visual Basic's Left, which inside a form is hidden by Form.Left.
    Function VBLeft(ByVal s As String, ByVal n As Integer) As String
        Return Strings.Left(s, n)
    End Function

    ' The path with its folder, less its extension.
    Function GetFileNameWithPathWOExt(ByVal path As String) As String
        Return IO.Path.ChangeExtension(path, Nothing)
    End Function
End Module
