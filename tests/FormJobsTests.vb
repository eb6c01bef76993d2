' The five jobs, each through Form1 as the program joins it, with its buttons clicked on small files.
Public Class FormJobsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own folder under the temp path, named by a fresh GUID, so files from one
    ''' test never meet another's.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())

    ' Ten records sorted by ID, so that the search narrows; gene B has two isoforms of one length.
    Private Shared ReadOnly refFlatLines As String() = {
        Tabbed("A|NM_000010|chr1|+|100|1300|150|1250|2|100,700,|500,1300,"),
        Tabbed("A|NM_000011|chr1|+|100|2100|150|2050|1|100,|2100,"),
        Tabbed("B|NM_000012|chr2|-|0|100|0|100|1|0,|100,"),
        Tabbed("B|NM_000013|chr2|-|0|100|0|100|1|0,|100,"),
        Tabbed("C|NM_000014|chr3|+|0|100|0|100|1|0,|100,"),
        Tabbed("D|NM_000015|chr3|+|0|100|0|100|1|0,|100,"),
        Tabbed("E|NM_000016|chr3|+|0|100|0|100|1|0,|100,"),
        Tabbed("F|NM_000017|chr3|+|0|100|0|100|1|0,|100,"),
        Tabbed("G|NM_000018|chr3|+|0|100|0|100|1|0,|100,"),
        Tabbed("Z|NR_000001|chrX|+|0|500|500|500|1|0,|500,")}

    ' A line of a tab-separated file, written with "|" between the fields.
    Private Shared Function Tabbed(fields As String) As String
        Return fields.Replace("|", vbTab)
    End Function

    ''' <summary>
    ''' xUnit disposes each test class instance after its test, so the folder and every file
    ''' MakeFile wrote into it are removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' Creates the folder on first use, which is why Dispose checks that it exists; a second file
    ''' of the same name overwrites the first.
    ''' </summary>
    Private Function MakeFile(name As String, lines As String()) As String
        Directory.CreateDirectory(folder)
        Dim fileName As String = Path.Combine(folder, name)
        File.WriteAllLines(fileName, lines)
        Return fileName
    End Function

    ' A FANSe result: two lines a read, the second with the reference ID in its second field.
    Private Function MakeFANSe(name As String, ParamArray ids As String()) As String
        ' Each ID yields a line "read" and then a tab-separated line whose second field is the ID,
        ' so n IDs give 2n lines.
        Return MakeFile(name, ids.SelectMany(Function(id) {"read", Tabbed("1|" & id & "|+|0")}).ToArray)
    End Function

    ' Clicks the button while a timer answers the file dialog that it opens, with OK or Cancel.
    Private Shared Sub ClickThroughDialog(button As Button, accept As Boolean)
        ' The button shows its dialog modally, so PerformClick blocks until the dialog closes; the
        ' timer's Tick still runs in the dialog's message loop and polls every 300 ms for an open
        ' form with an accept button.
        Dim timer As New Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.AcceptButton IsNot Nothing)
                                   If dialog Is Nothing Then Return
                                   ' Stopped before the click so that a later tick cannot press a
                                   ' second dialog.
                                   timer.Stop()
                                   If accept Then dialog.AcceptButton.PerformClick() Else dialog.CancelButton.PerformClick()
                               End Sub
        timer.Start()
        button.PerformClick()
        timer.Dispose()
    End Sub

    ''' <summary>
    ''' Loads the ten refFlat records by answering Button1's dialog with OK; the tests that need
    ''' loaded references start from here.
    ''' </summary>
    Private Function ShowFormWithRefFlat() As Form1
        Dim form As New Form1
        form.Show()
        form.OpenFileDialog1.FileName = MakeFile("refFlat.txt", refFlatLines)
        ClickThroughDialog(form.Button1, True)
        Return form
    End Function

    <Fact>
    Public Sub StartOpensTheMainWindow()
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GeneQuantRefSeq.exe")
        ' Runs the built program under mono; if it is still running after five seconds its window
        ' stayed up, so it is killed and the test passes, while an early exit fails it.
        Using program As Process = Process.Start("mono", """" & exe & """")
            Dim exited As Boolean = program.WaitForExit(5000)
            If Not exited Then program.Kill()
            Assert.False(exited, "the program ended instead of showing its window")
        End Using
    End Sub

    <Fact>
    Public Sub LoadRefFlatCountsRecordsAndCancelChangesNothing()
        Using form As Form1 = ShowFormWithRefFlat()
            Assert.Equal("10 refFlat reads loaded.", form.Label2.Text)
            form.OpenFileDialog1.FileName = MakeFile("short.txt", refFlatLines.Take(2).ToArray)
            ' Cancel must leave the ten loaded records and the label as they were, though the
            ' dialog names a two-line file.
            ClickThroughDialog(form.Button1, False)
            Assert.Equal("10 refFlat reads loaded.", form.Label2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LoadFANSeCountsFilesTogetherAndMergesIsoforms()
        ' The tables are written with "." as decimal point whatever the user's culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        ' Before a refFlat is loaded, the button asks for one and opens no file.
        Using early As New Form1
            early.Show()
            early.OpenFileDialog1.FileName = MakeFANSe("early.fanse", "NM_000010")
            ClickThroughDialog(early.Button2, True)
            Assert.Equal("Load a refFlat file first.", early.Label4.Text)
        End Using
        Using form As Form1 = ShowFormWithRefFlat()
            Dim a As String = MakeFANSe("a.fanse", "NM_000010 Homo sapiens A, variant 1", "NM_000011")
            Dim b As String = MakeFANSe("b.fanse", "NR_000001", "NM_999999")
            ' Two quoted paths separated by a space, the form a multi-select dialog returns, so
            ' both files are counted together; NM_999999 matches no record.
            form.OpenFileDialog1.FileName = """" & a & """ """ & b & """"
            ClickThroughDialog(form.Button2, True)

            Dim transcripts As String() = form.TextBox1.Lines
            Assert.Equal(Tabbed("GeneName|RefSeqID|Length|Read count|rpkM"), transcripts(0))
            ' NM_000010's exons 100 to 500 and 700 to 1300 give 1000; the expected rpkM values
            ' match count × 10^9 / (length × 3), here 10^9 / 3000 = 333333.3. The first read's ID
            ' counts for NM_000010 though text follows a space.
            Assert.Equal(Tabbed("A|NM_000010|1000|1|333333.3"), transcripts(1))
            Assert.Equal(Tabbed("A|NM_000011|2000|1|166666.7"), transcripts(2))
            Assert.Equal(Tabbed("B|NM_000012|100|0|0"), transcripts(3))
            ' Index 10 is the last of the ten records after the header.
            Assert.Equal(Tabbed("Z|NR_000001|500|1|666666.7"), transcripts(10))

            Dim genes As String() = form.TextBox2.Lines
            ' Gene A keeps its longer isoform, NM_000011 at 2000, and sums both reads: 2 × 10^9 /
            ' (2000 × 3) = 333333.3. Of B's equal isoforms the first stays, and genes A to G then
            ' Z put Z at index 8.
            Assert.Equal(Tabbed("A|NM_000011|2000|2|333333.3|chr1|+|100|1300"), genes(1))
            Assert.Equal(Tabbed("B|NM_000012|100|0|0|chr2|-|0|100"), genes(2))
            Assert.Equal(Tabbed("Z|NR_000001|500|1|666666.7|chrX|+|0|500"), genes(8))
        End Using
    End Sub

    <Fact>
    Public Sub DirectlySaveWritesBothTablesBesideTheFirstFile()
        Using form As Form1 = ShowFormWithRefFlat()
            form.CheckBox1.Checked = True
            form.OpenFileDialog1.FileName = MakeFANSe("run.1.fanse", "NM_000014")
            ClickThroughDialog(form.Button2, True)
            ' Only the last extension is dropped, so "run.1.fanse" gives "run.1" and the suffixes
            ' follow it; the saved text must equal the boxes exactly.
            Assert.Equal(form.TextBox1.Text, File.ReadAllText(Path.Combine(folder, "run.1-rpkm.txt")))
            Assert.Equal(form.TextBox2.Text, File.ReadAllText(Path.Combine(folder, "run.1-rpkm-SVmerge.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub LoadRefLinkCountsRecords()
        Using form As New Form1
            form.Show()
            ' Shown first, since PerformClick acts only on a button that can be selected.
            form.Button3.Visible = True
            form.OpenFileDialog1.FileName = MakeFile("refLink.txt", {
                Tabbed("A|protein A|NM_000010|NP_000001|||1|0"),
                Tabbed("B|protein B|NM_000012|NP_000002|||2|0")})
            ClickThroughDialog(form.Button3, True)
            ' The trailing space is part of the expected text.
            Assert.Equal("2 refLink records loaded. ", form.Label8.Text)
        End Using
    End Sub
End Class
