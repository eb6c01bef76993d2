''' <summary>
''' Counts sequencing reads per RefSeq transcript and reports expression as reads per kilobase per
''' million, first per transcript and then merged per gene name. Button1 loads a refFlat annotation
''' into refflat, which Button2 requires, and Button3 loads refLink records into reflink. Button2
''' reads one or more read files and matches each read's ID against refFlat names. The match uses a
''' binary search narrowed to a short linear scan, and the counts go into an array parallel to
''' refflat. It then fills TextBox1 with per-transcript rows and TextBox2 with per-gene rows, and
''' can save both beside the first read file.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' One row of the merged table: rc is summed over all transcripts sharing a gene name, len is
    ''' the longest of their exon lengths, and ID is the name of that longest transcript.
    ''' </summary>
    Structure mergedStru
        Dim GeneName As String
        Dim ID As String
        Dim len As Integer
        Dim rc As Integer
        Dim rpkm As Single
        Dim NP As String
        Dim func As String
        Dim chromosome As String
        Dim strand As String
        Dim txStart As Integer
        Dim txEnd As Integer
        Dim tlStart As Integer
        Dim tlEnd As Integer
    End Structure
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BioinfoStartUp()
    End Sub
    ''' <summary>
    ''' refflatN and reflinkN hold the last valid index, not the count; the lookup in Button2_Click
    ''' relies on refflat being ordered by name.
    ''' </summary>
    Dim refflat() As UCSCrefFlatFormat, refflatN As Integer
    Dim reflink() As UCSCrefLinkStru, reflinkN As Integer
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            refflat = refFlatRead(OpenFileDialog1.FileName)
            refflatN = refflat.GetUpperBound(0)
            Label2.Text = (refflatN + 1).ToString + " refFlat reads loaded."
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If refflat Is Nothing OrElse refflat.Length = 0 Then
            Label4.Text = "Load a refFlat file first."
            Exit Sub
        End If
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' rc and len run parallel to refflat, index for index; rc is created once before the
            ' file loop, so counts from every selected file add together.
            Dim rc() As Integer = New Integer(refflatN) {}, len() As Integer = New Integer(refflatN) {}
            TextBox1.Clear()
            TextBox2.Clear()

            Dim j As Integer
            For j = 0 To OpenFileDialog1.FileNames.Count - 1
                Dim fs As New IO.FileStream(OpenFileDialog1.FileNames(j), IO.FileMode.Open, IO.FileAccess.Read)
                Dim sr As New IO.StreamReader(fs)
                Try
                    Dim i As Integer, bCount As Integer, subCount As Integer
                    i = 0
                    bCount = 0
                    subCount = 0

                    While Not sr.EndOfStream
                        Dim line2() As String
                        sr.ReadLine()
                        ' Each record spans two lines: the first is skipped, and the second is split
                        ' on tabs with its second field holding the reference ID. A last line without
                        ' its second line ends the file.
                        If sr.EndOfStream Then Exit While
                        line2 = sr.ReadLine.Split(vbTab)
                        i = i + 1
                        subCount = subCount + 1
                        Dim ID As String, p As Integer
                        Dim lower As Integer, upper As Integer

                        Dim middle As Integer
                        ' Only a space at position 2 or later cuts the field; for example "NM_001
                        ' extra" gives "NM_001", while a field with no space, or a space at
                        ' position 0 or 1, is used whole.
                        p = line2(1).IndexOf(" ")
                        If p > 1 Then
                            ID = VBLeft(line2(1), p)
                        Else
                            ID = line2(1)
                        End If

                        'Search  -- but the refflat need to be presorted!
                        upper = refflatN
                        lower = 0
                        ' Each step keeps names below ID at or before lower and names at or above
                        ' ID from upper onward, so a matching name stays inside lower..upper once
                        ' the window is narrower than eight.
                        Do
                            ' The result of / is rounded back to Integer. For example, upper = 100 and
                            ' lower = 0 give middle = 50.
                            middle = (upper + lower) / 2
                            If ID > refflat(middle).name Then
                                lower = middle
                            Else
                                upper = middle
                            End If
                        Loop While upper - lower >= 8

                        Dim i2 As Integer
                        ' Only the first matching entry in the window gets the read; a read whose
                        ' ID is not found raises i but not bCount.
                        For i2 = lower To upper
                            If ID = refflat(i2).name Then
                                rc(i2) += 1
                                bCount = bCount + 1
                                Exit For
                            End If
                        Next

                        ' Every 100,000 reads the progress label is refreshed, and DoEvents lets
                        ' the form repaint during long files.
                        If subCount = 100000 Then
                            subCount = 0
                            Label4.Text = "File #" & (j + 1).ToString & ": " & i.ToString + " reads processed. " + bCount.ToString + " assigned."
                            Application.DoEvents()
                        End If
                    End While
                Finally
                    ' The streams are closed even when a line with fewer than two tab fields
                    ' throws.
                    sr.Close()
                    fs.Close()
                End Try
            Next

            Dim sb As New System.Text.StringBuilder(1000000)
            ' totalRC counts only reads that were assigned to a transcript, summed across all
            ' files.
            Dim totalRC As Integer = rc.Sum
            sb.AppendLine("GeneName" & vbTab & "RefSeqID" & vbTab & "Length" & vbTab & "Read count" & vbTab & "rpkM")
            Dim i1 As Integer
            For i1 = 0 To refflatN
                Dim exonL As Integer
                exonL = 0
                ' Transcript length is the sum of the exon spans from exonStarts and exonEnds,
                ' taken for the first exonCount exons.
                For j = 0 To refflat(i1).exonCount - 1
                    exonL = exonL + Math.Abs(refflat(i1).exonEnds(j) - refflat(i1).exonStarts(j))
                Next
                len(i1) = exonL
                sb.Append(refflat(i1).geneName & vbTab & refflat(i1).name & vbTab & exonL.ToString & vbTab & rc(i1).ToString)
                If exonL > 0 Then
                    Dim rpkm As Single
                    ' Example: 10 reads, totalRC 1,000,000 and exonL 2,000 give 10 / 1,000,000 /
                    ' 2,000 * 1,000,000,000 = 5; a transcript with zero exon length gets no rpkM
                    ' column.
                    rpkm = rc(i1) / totalRC / exonL * 1000000000  'Exon length
                    sb.Append(vbTab + rpkm.ToString)
                End If
                sb.AppendLine()
            Next
            TextBox1.Text = sb.ToString
            Application.DoEvents()

            'Merge isoforms

            Dim merged(refflatN) As Boolean, nMerged As Integer, genes As mergedStru() = New mergedStru(refflatN) {}
            Dim i3 As Integer
            ' Starting at -1 makes the first gene index 0. The array genes is sized for the case where
            ' nothing merges.
            nMerged = -1
            For i3 = 0 To refflatN
                ' Each transcript not yet merged starts a new gene, and its coordinates,
                ' chromosome and strand are kept. Later transcripts with the same geneName are
                ' marked merged so they never start a gene of their own.
                If merged(i3) = False Then
                    nMerged = nMerged + 1
                    merged(i3) = True
                    Dim geneName As String
                    geneName = refflat(i3).geneName
                    genes(nMerged).GeneName = geneName
                    genes(nMerged).ID = refflat(i3).name
                    genes(nMerged).txStart = refflat(i3).txStart
                    genes(nMerged).txEnd = refflat(i3).txEnd
                    genes(nMerged).tlStart = refflat(i3).cdsStart
                    genes(nMerged).tlEnd = refflat(i3).cdsEnd
                    genes(nMerged).chromosome = refflat(i3).chr
                    genes(nMerged).strand = refflat(i3).strand
                    Dim mlen As Integer, mrc As Integer
                    mlen = len(i3)
                    mrc = rc(i3)
                    For j = i3 + 1 To refflatN
                        If geneName = refflat(j).geneName Then
                            merged(j) = True
                            mrc += rc(j)
                            ' A tie in length keeps the earlier ID, since only a strictly longer
                            ' isoform replaces it.
                            If mlen < len(j) Then
                                mlen = len(j)
                                genes(nMerged).ID = refflat(j).name
                            End If
                        End If
                    Next
                    genes(nMerged).len = mlen
                    genes(nMerged).rc = mrc
                    ' This uses the same rpkM formula as the per-transcript table, but with the
                    ' gene's summed reads and longest length.
                    genes(nMerged).rpkm = mrc / totalRC / mlen * 1000000000
                End If
            Next

            sb = New System.Text.StringBuilder(10000000)
            sb.AppendLine("GeneName" & vbTab & "RefSeqID" & vbTab & "Length" & vbTab & "Read count" & vbTab & "rpkM" & vbTab & "chromosome" & vbTab & "strand" & " " & vbTab & "txStart" & vbTab & "txEnd")
            ' Only indices 0 to nMerged hold genes; the rest of genes stays at default values.
            For i3 = 0 To nMerged
                sb.AppendLine(genes(i3).GeneName & vbTab & genes(i3).ID & vbTab & genes(i3).len.ToString & vbTab & genes(i3).rc.ToString & vbTab & genes(i3).rpkm.ToString & vbTab & genes(i3).chromosome & vbTab & genes(i3).strand & vbTab & genes(i3).txStart.ToString & vbTab & genes(i3).txEnd.ToString)
            Next
            TextBox2.Text = sb.ToString
            If CheckBox1.Checked Then
                Dim fn As String
                ' Both output files are named after the first selected read file, with its
                ' extension replaced.
                fn = GetFileNameWithPathWOExt(OpenFileDialog1.FileNames(0)) & "-rpkm.txt"
                IO.File.WriteAllText(fn, TextBox1.Text)

                fn = GetFileNameWithPathWOExt(OpenFileDialog1.FileNames(0)) & "-rpkm-SVmerge.txt"
                IO.File.WriteAllText(fn, TextBox2.Text)
            End If
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' refLink records load on their own and do not depend on the refFlat load.
            reflink = refLinkRead(OpenFileDialog1.FileName)
            reflinkN = reflink.GetUpperBound(0)
            Label8.Text = (reflinkN + 1).ToString + " refLink records loaded. "
        End If
    End Sub
End Class
