''' <summary>
''' The rules the jobs rest on: the file's type codes, import at width 10, myGetINT, and the
''' printed text.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub SavedTypeCodesReadBackIntoTheSameColumns()
        Using form = Ready(True)
            Dim path = TempFile()
            ' Quantities 1 to 8 make each column's line identifiable by its quantity.
            AddRow(form, "12345678", "111111111", {1, 2, 3, 4, 5, 6, 7, 8}, "ACME")
            Dim row = form.ListBox1.Items(0)
            Run(Sub() form.ButtonSave.PerformClick(), Fill(path, "Save"), Press("OK"))
            ' Characters 8 to 14 hold the type code, the four-digit quantity and the first digit
            ' of period "06". The codes therefore map the columns, in box order, to 20, 21, 10,
            ' 11, 40, 30, 60 and 61.
            Assert.Equal({"2000010", "2100020", "1000030", "1100040", "4000050", "3000060", "6000070", "6100080"},
                         IO.File.ReadAllLines(path).Select(Function(line) line.Substring(8, 7)))
            Assert.Empty(Run(Sub() form.ButtonRead.PerformClick(), Fill(path, "Open")))
            ' The list holds only the original row after reading, so reading the saved file
            ' rebuilds the row rather than adding a copy of it.
            Assert.Equal({row}, form.ListBox1.Items.Cast(Of String))
        End Using
    End Sub

    <Fact>
    Public Sub OneLineFileAtWidth10ImportsAndSavesBackUnchanged()
        ' Width 10 with agent code "AB12345678". The line parses as 13579135, code 10, quantity
        ' 0009, period 08, then the ten-character agent code.
        Using form = Ready(False)
            Dim path = TempFile(), again = TempFile()
            IO.File.WriteAllLines(path, {"1357913510000908AB12345678;246802468;WIDE AGENT CO"})
            Run(Sub() form.ButtonRead.PerformClick(), Fill(path, "Open"))
            ' Code 10 lands in the third column, matching the save mapping.
            Assert.Equal({"13579135 246802468    0    0    9    0    0    0    0    0 WIDE AGENT CO"}, form.ListBox1.Items.Cast(Of String))
            Run(Sub() form.ButtonSave.PerformClick(), Fill(again, "Save"), Press("OK"))
            Assert.Equal(IO.File.ReadAllLines(path), IO.File.ReadAllLines(again))
        End Using
    End Sub

    <Fact>
    Public Sub MyGetIntRoundsDownAndGivesZeroForText()
        Using form As New Form1()
            Assert.Equal(12, form.myGetINT("12.7"))
            ' -1.5 gives -2, so the value is rounded down rather than truncated toward zero.
            Assert.Equal(-2, form.myGetINT("-1.5"))
            Assert.Equal(0, form.myGetINT(""))
            Assert.Equal(0, form.myGetINT("abc"))
        End Using
    End Sub

    <Fact>
    Public Sub PrintedTextHasTotalsAndTwoCompaniesToAStampBlock()
        Using form = Ready(True)
            For i = 1 To 21
                ' The first column takes i for rows 1 to 21 and the last column takes 1 each. The
                ' totals are therefore 1 + … + 21 = 231 and 21.
                AddRow(form, (10000000 + i).ToString, "111111111", {i, 0, 0, 0, 0, 0, 0, 1}, "CO " & i)
            Next
            Dim pages = Printed(form, Sub() Run(Sub() form.ButtonPrint.PerformClick(), Press("OK"), Press("OK")))
            Assert.True(pages.Count > 1)
            Dim lines = String.Concat(pages).Split({Environment.NewLine}, StringSplitOptions.None)
            Assert.Contains("            合 計： 231    0    0    0    0    0    0   21   營業人數：21", lines)
            Dim blocks = lines.Where(Function(line) line.StartsWith("營業人統編：")).ToList()
            ' Two companies per stamp line gives 11 lines for 21 rows, and the last line holds
            ' only the 21st company.
            Assert.Equal(11, blocks.Count)
            Assert.Equal("營業人統編：10000001 稅籍編號：111111111    營業人統編：10000002 稅籍編號：111111111", blocks(0))
            Assert.Equal("營業人統編：10000021 稅籍編號：111111111", blocks(10))
            ' The row count is second from the end of the split lines.
            Assert.Equal("            營業人數：21", lines(lines.Length - 2))
        End Using
    End Sub

    <Fact>
    Public Sub StampPreviewOfOneRowEndsAfterOnePage()
        Using form = Ready(True)
            AddRow(form, "12345678", "111111111", {5, 0, 0, 0, 0, 0, 0, 0}, "ACME")
            Dim pages = 0
            form.PrintDocument2.PrintController = New Drawing.Printing.PreviewPrintController()
            AddHandler form.PrintDocument2.PrintPage, Sub(sender, e)
                                                          pages += 1
                                                          ' Stopping at the third page keeps a runaway preview
                                                          ' from looping. With one row, only one PrintPage
                                                          ' occurs.
                                                          If pages = 3 Then e.HasMorePages = False
                                                      End Sub
            form.PrintDocument2.Print()
            Assert.Equal(1, pages)
        End Using
    End Sub
End Class
