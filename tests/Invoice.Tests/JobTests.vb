''' <summary>
''' One test for each job of the window, with its refusals.
''' </summary>
Public Class JobTests
    ''' <summary>
    ''' Expected list rows for the two rows WithTwoRows adds. Each row is the tax ID, the
    ''' registration number, the eight quantities right-aligned in five-character columns, and the
    ''' name, all separated by single spaces.
    ''' </summary>
    Const Acme = "12345678 111111111    5    3    0    0    0    0    0    0 ACME"
    Const Beta = "87654321 222222222    7    0    0    0    0    0    0    0 BETA CO"

    ''' <summary>
    ''' Builds on the form passed in, or on a fresh Ready(True) form. This lets a test check a
    ''' refusal on an empty list first and fill the list afterwards. Any message boxes AddRow meets
    ''' are closed unanswered and their texts are dropped.
    ''' </summary>
    Private Shared Function WithTwoRows(Optional form As Form1 = Nothing) As Form1
        form = If(form, Ready(True))
        AddRow(form, "12345678", "111111111", {5, 3, 0, 0, 0, 0, 0, 0}, "ACME")
        AddRow(form, "87654321", "222222222", {7, 0, 0, 0, 0, 0, 0, 0}, "BETA CO")
        Return form
    End Function

    <Theory>
    <InlineData("OK", "代理人代號欄位大小=8", True)>
    <InlineData("Cancel", "代理人代號欄位大小=10", False)>
    Public Sub StartOpensTheWindowAndAsksTheWidth(answer As String, width As String, toggle As Boolean)
        Dim shown As CheckBox = Nothing
        ' Polls for the main window that MyApplication.Run creates, because the test has no
        ' reference to it. The labels only begin with 代理人 after the width question is answered, so
        ' the first match comes after that answer.
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick, Sub()
                                    Dim main = Application.OpenForms.OfType(Of Form1).FirstOrDefault()
                                    If main Is Nothing OrElse Not main.CheckBox8.Text.StartsWith("代理人") Then Return
                                    ' Disposing the timer inside its own Tick stops any further
                                    ' ticks. Text and Enabled are copied to a detached CheckBox
                                    ' because Close disposes the form. Closing the main window
                                    ' ends MyApplication.Run, and that lets Run return.
                                    closer.Dispose()
                                    shown = New CheckBox With {.Text = main.CheckBox8.Text, .Enabled = main.CheckBox8.Enabled}
                                    main.Close()
                                End Sub
        closer.Start()
        ' Both timers tick on this thread while MyApplication.Run pumps messages. Run's timer
        ' answers the width question, and the closer's timer shuts the window.
        Assert.Equal({"購買人代號欄位大小=8 是否確定?"}, Run(Sub() Call New Global.Invoice.My.MyApplication().Run({}), Press(answer)))
        Assert.Equal(width, shown.Text)
        Assert.Equal(toggle, shown.Enabled)
    End Sub

    <Fact>
    Public Sub WidthToggleFollowsTheBoxAndLocksOnAValidAgentCode()
        Using form = Open(True)
            ' With the window opened on OK, the label still follows the box both ways.
            form.CheckBox8.Checked = True
            Assert.Equal("代理人代號欄位大小=8", form.CheckBox8.Text)
            form.CheckBox8.Checked = False
            Assert.Equal("代理人代號欄位大小=10", form.CheckBox8.Text)
            form.TextBoxINVO_YM.Text = "06"
            form.TextBoxAGT_CD.Focus()
            ' The box is unchecked, so the width is 10. A ten-character code then passes the Leave
            ' check with no message, and the toggle is locked.
            form.TextBoxAGT_CD.Text = "AB12345678"
            Assert.Empty(Run(Sub() Tab(form)))
            Assert.False(form.CheckBox8.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub NewFileClearsListTotalsAndBoxes()
        Using form = WithTwoRows()
            ' A selected row must not keep anything in the boxes after 新檔.
            form.ListBox1.SelectedIndex = 0
            Assert.Empty(Run(Sub() form.ButtonCreate.PerformClick()))
            Assert.Empty(form.ListBox1.Items)
            Assert.Equal(Enumerable.Repeat("0", 8), Totals(form))
            Assert.Equal("0", form.TextBoxInvTotal.Text)
            Assert.Equal({"", "", "0", "0", "0", "0", "0", "0", "0", "0", ""}, Boxes(form))
            Assert.Equal("", form.TextBoxINVO_YM.Text)
            ' All eight quantity boxes go back to "0" while the text boxes go empty. Focus returns
            ' to the period box so entry starts again there.
            Assert.Same(form.TextBoxINVO_YM, form.ActiveControl)
        End Using
    End Sub

    <Fact>
    Public Sub PeriodAndAgentCodeAreChecked()
        Using form = Open(True)
            form.TextBoxINVO_YM.Focus()
            form.TextBoxINVO_YM.Text = "7"
            ' A one-digit period is zero-padded to "07" and still gets the first period message.
            Assert.Equal({"1格式錯誤，請輸入二位數期別 例：02,04~12"}, Run(Sub() Enter(form.TextBoxINVO_YM)))
            Assert.Equal("07", form.TextBoxINVO_YM.Text)
            form.TextBoxAGT_CD.Focus()
            form.TextBoxAGT_CD.Text = "1122334"
            ' At width 8, a seven-digit code is refused when the box is left.
            Assert.Equal({"購買人代號欄位大小錯誤,您目前選擇的是8位"}, Run(Sub() Tab(form)))
            form.TextBoxAGT_CD.Text = "11223344"
            ' Once the code is valid, leaving the box still reports that the period "07" is
            ' refused, and the tax ID box stays disabled.
            Assert.Equal({"2格式錯誤，請輸入二位數期別 例：02,04~12"}, Run(Sub() Tab(form)))
            Assert.False(form.TextBoxBAN.Enabled)
            form.TextBoxINVO_YM.Text = "6"
            Assert.Empty(Run(Sub() Enter(form.TextBoxINVO_YM)))
            Assert.Equal("06", form.TextBoxINVO_YM.Text)
            ' "06" passes on Enter. After ButtonINVO_YM, leaving the agent code box raises nothing
            ' and unlocks the tax ID box.
            form.ButtonINVO_YM.PerformClick()
            form.TextBoxAGT_CD.Focus()
            Assert.Empty(Run(Sub() Tab(form)))
            Assert.True(form.TextBoxBAN.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub AddRowAppendsTheFixedLayoutAndRefusesBadInput()
        Using form = Ready(True)
            Assert.Empty(AddRow(form, "12345678", "111111111", {5, 3, 0, 0, 0, 0, 0, 0}, "ACME"))
            ' "123" is zero-padded to "00000123" in the list.
            Assert.Empty(AddRow(form, "123", "222222222", {7, 0, 0, 0, 0, 0, 0, 1}, "BETA CO"))
            Assert.Equal({Acme, "00000123 222222222    7    0    0    0    0    0    0    1 BETA CO"}, form.ListBox1.Items.Cast(Of String))
            ' Each total is its column's sum over all rows, e.g. 5 + 7 = 12 in the first column.
            ' TextBoxInvTotal counts rows, not quantities.
            Assert.Equal({"12", "3", "0", "0", "0", "0", "0", "1"}, Totals(form))
            Assert.Equal("2", form.TextBoxInvTotal.Text)

            ' A row whose quantities are all zero is refused and the list stays at two rows.
            Assert.Equal({"尚未輸入任何數量"}, AddRow(form, "11111111", "333333333", {0, 0, 0, 0, 0, 0, 0, 0}, "NONE"))
            Assert.Equal(2, form.ListBox1.Items.Count)
            form.TextBoxLOSN.Text = "33333333"
            ' An eight-digit registration number is refused on Enter.
            Assert.Equal({"稅籍編號格式錯誤"}, Run(Sub() Enter(form.TextBoxLOSN)))
            form.ButtonIns.PerformClick()
            ' After 插入列, Enter in the tax ID box with whatever it then holds gives the tax-ID
            ' message, and the registration box stays disabled.
            Assert.Equal({"統編格式錯誤"}, Run(Sub() Enter(form.TextBoxBAN)))
            Assert.False(form.TextBoxLOSN.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub EnteringAListedTaxIdAgainReplacesItsRow()
        Using form = WithTwoRows()
            ' Re-enters ACME's tax ID with new quantities. The answers array goes to AddRow's
            ' ParamArray as it stands.
            Dim edit = Function(answers As Action(Of Form)()) AddRow(form, "12345678", "111111111", {0, 0, 4, 0, 0, 0, 0, 0}, "ACME LTD", answers)
            Assert.Equal({"是否確定修改此筆資料?"}, edit({Press("Cancel")}))
            Assert.Equal({Acme, Beta}, form.ListBox1.Items.Cast(Of String))
            ' Confirming shows a second message box whose text is "OK". The edited row moves to
            ' the end of the list.
            Assert.Equal({"是否確定修改此筆資料?", "OK"}, edit({Press("OK"), Press("OK")}))
            Assert.Equal({Beta, "12345678 111111111    0    0    4    0    0    0    0    0 ACME LTD"}, form.ListBox1.Items.Cast(Of String))
            ' ACME's old 5 and 3 are taken off and its new 4 is added, so the totals become 7, 0,
            ' 4. The row count stays at 2.
            Assert.Equal({"7", "0", "4", "0", "0", "0", "0", "0"}, Totals(form))
            Assert.Equal("2", form.TextBoxInvTotal.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingARowFillsTheBoxesFromItsColumns()
        Using form = Ready(True)
            ' Four-digit quantities check that each box is filled from its own column, in box
            ' order, and not from a fixed-width guess.
            AddRow(form, "12345678", "111111111", {1001, 1002, 1003, 1004, 1005, 1006, 1007, 1008}, "SOME NAME")
            AddRow(form, "87654321", "222222222", {7, 0, 0, 0, 0, 0, 0, 0}, "BETA CO")
            form.ListBox1.SelectedIndex = 0
            Assert.Equal({"12345678", "111111111", "1001", "1002", "1003", "1004", "1005", "1006", "1007", "1008", "SOME NAME"}, Boxes(form))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheSelectedRowFromListAndTotals()
        Using form = WithTwoRows()
            form.ListBox1.SelectedIndex = 0
            ' Deleting ACME takes its 5 and 3 off, so 12 becomes 7 and 3 becomes 0.
            form.ButtonDel.PerformClick()
            Assert.Equal({Beta}, form.ListBox1.Items.Cast(Of String))
            Assert.Equal({"7", "0", "0", "0", "0", "0", "0", "0"}, Totals(form))
            Assert.Equal("1", form.TextBoxInvTotal.Text)
            ' A row added while Beta stays selected clears the boxes; deleting Beta still takes its own amounts off.
            Assert.Empty(Run(Sub()
                                 form.TextBoxBAN.Text = "11111111"
                                 Enter(form.TextBoxBAN)
                                 form.TextBoxInv20.Text = "2"
                                 Enter(form.TextBoxBAN_NM)
                             End Sub))
            ' Beta is still the selected row. Removing its 7 leaves only the new row's 2.
            form.ButtonDel.PerformClick()
            Assert.Equal({"2", "0", "0", "0", "0", "0", "0", "0"}, Totals(form))
        End Using
    End Sub

    <Fact>
    Public Sub SearchSelectsTheFirstRowStartingWithTheTaxId()
        Using form = WithTwoRows()
            Dim search = Sub() form.ButtonQuery.PerformClick()
            ' The search dialog's text box gets the tax ID, and the second row becomes selected.
            Assert.Empty(Run(search, Fill("87654321", "OK")))
            Assert.Equal(1, form.ListBox1.SelectedIndex)
            ' A four-digit search value is refused with this message.
            Assert.Equal({"格式錯誤MOD"}, Run(search, Fill("1234", "OK")))
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesALinePerNonzeroQuantity()
        Using form = Ready(True)
            Dim path = TempFile()
            Dim save = Sub() form.ButtonSave.PerformClick()
            ' Saving an empty list is refused before any file dialog opens.
            Assert.Equal({"請輸入資料"}, Run(save))
            WithTwoRows(form)
            Assert.Equal({"輸出：產生Text檔案，共2 筆"}, Run(save, Fill(path, "Save")))
            ' One line is written per nonzero quantity: ACME's 5 and 3 give two lines, and Beta's
            ' 7 gives one. Each line is the tax ID, a two-digit type code, a four-digit quantity,
            ' the period and the agent code, then ";registration;name". For example, 12345678 + 20
            ' + 0005 + 06 + 11223344.
            Assert.Equal({"123456782000050611223344;111111111;ACME", "123456782100030611223344;111111111;ACME",
                          "876543212000070611223344;222222222;BETA CO"}, IO.File.ReadAllLines(path))
        End Using
    End Sub

    <Fact>
    Public Sub ImportMergesACompanysLinesIntoOneRow()
        Using form = Ready(True)
            Dim path = TempFile()
            ' Three lines from two companies with period 04. The first company's lines carry 10
            ' under code 20 and 2 under code 21.
            IO.File.WriteAllText(path, "111111112000100411223344;111111111;A" & vbCrLf &
                                       "111111112100020411223344;111111111;A" & vbCrLf &
                                       "222222221000040411223344;222222222;LONGERNAME CORP" & vbCrLf)
            Assert.Empty(Run(Sub() form.ButtonRead.PerformClick(), Fill(path, "Open")))
            ' Lines sharing a tax ID merge into one row with each quantity in its column. The
            ' longer name is kept whole.
            Assert.Equal({"11111111 111111111   10    2    0    0    0    0    0    0 A",
                          "22222222 222222222    0    0    4    0    0    0    0    0 LONGERNAME CORP"}, form.ListBox1.Items.Cast(Of String))
            Assert.Equal("04", form.TextBoxINVO_YM.Text)
            Assert.Equal("11223344", form.TextBoxAGT_CD.Text)
            Assert.Equal({"10", "2", "4", "0", "0", "0", "0", "0"}, Totals(form))
            Assert.Equal("2", form.TextBoxInvTotal.Text)
            ' Importing also sets the period and agent code from the file and locks the width
            ' toggle.
            Assert.False(form.CheckBox8.Enabled)

            Dim again = TempFile()
            ' The save dialog gets the path and the message box afterwards gets OK. Run asserts
            ' that both answers were used.
            Run(Sub() form.ButtonSave.PerformClick(), Fill(again, "Save"), Press("OK"))
            Assert.Equal(IO.File.ReadAllLines(path), IO.File.ReadAllLines(again))

            IO.File.AppendAllText(path, "too short" & vbCrLf)
            ' Any line too short for the layout makes the whole import fail with this message.
            Assert.Equal({"檔案格式錯誤3"}, Run(Sub() form.ButtonRead.PerformClick(), Fill(path, "Open")))
        End Using
    End Sub

    <Fact>
    Public Sub PrintSendsTheListAndStampBlocks()
        Using form = Ready(True)
            Dim print = Sub() form.ButtonPrint.PerformClick()
            ' Printing an empty list is refused before any dialog opens.
            Assert.Equal({"請輸入資料"}, Run(print))
            WithTwoRows(form)
            ' The first OK answers the hint message box. The second answers a dialog that has no
            ' message text, since only one text is collected.
            Dim pages = Printed(form, Sub() Assert.Equal({"提示：可選擇[印表機]直接列印，或選擇[Print to PDF]列印到檔案，儲存成PDF檔案"}, Run(print, Press("OK"), Press("OK"))))
            Dim page = Assert.Single(pages)
            Assert.Contains("12345678 111111111    5    3    0    0    0    0    0    0 ACME", page)
            ' Stamp blocks put two companies on one line, in list order.
            Assert.Contains("營業人統編：12345678 稅籍編號：111111111    營業人統編：87654321 稅籍編號：222222222", page)
        End Using
    End Sub

    <Fact>
    Public Sub ExitClosesTheWindow()
        Dim form = Open(True)
        ' The form is not in a Using block because Exit itself disposes it.
        form.ButtonExit.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
