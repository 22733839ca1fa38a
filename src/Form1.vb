''' <summary>
''' Windows form for entering, loading, saving and printing invoice quantity requests, one list row
''' per company: an 8-digit tax ID, a 9-digit registration number, eight quantity columns and a
''' name, all in fixed columns. Rows are added from the Enter-driven edit boxes (period, then agent
''' code, tax ID, registration number, quantities, name) or by ButtonRead_Click, which folds
''' consecutive same-ID lines of a text file into one row. WriteLine expands each row back into one
''' file line per nonzero quantity. GetInvoice parses a row into shared fields that InvoiceSum,
''' InvoiceDelSum and the print builders then read, so the parse must come first. Printing fills
''' StringToPrint, which the PrintPage handlers consume page by page.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' Except AGT_CD, these strings are filled by GetInvoice or GetReadInvoice from whichever row
    ''' was parsed last, so any reader has to parse its row first.
    ''' </summary>
    Private BAN As String
    Private LOSN As String
    ''' <summary>
    ''' Set by WriteLine to the agent code padded or cut to exactly AGT_CD_SIZE characters, so the
    ''' file columns after it stay fixed.
    ''' </summary>
    Private AGT_CD As String
    Private INV20 As String
    Private INV21 As String
    Private INV30 As String
    Private INV31 As String
    Private INV23 As String
    Private INV33 As String
    Private INV60 As String
    Private INV61 As String
    Private BAN_NM As String
    ''' <summary>
    ''' Quantities for one row, in list-column order 20, 21, 30, 31, 33, 23, 60, 61. GetInvoice,
    ''' GetNowTextBoxiInv and SetiINV fill them; InvoiceSum, InvoiceDelSum, GetInvoiceSum and the
    ''' row builders read them.
    ''' </summary>
    Private iINV20 As Integer
    Private iINV21 As Integer
    Private iINV30 As Integer
    Private iINV31 As Integer
    Private iINV23 As Integer
    Private iINV33 As Integer
    Private iINV60 As Integer
    Private iINV61 As Integer
    ''' <summary>
    ''' Running totals over all list rows, shown in the TextBoxInv*c boxes. They stay correct only
    ''' while every added row passes through InvoiceSum and every removed row through InvoiceDelSum,
    ''' or while myReadLine rebuilds them from all rows.
    ''' </summary>
    Private iINV20c As Integer
    Private iINV21c As Integer
    Private iINV30c As Integer
    Private iINV31c As Integer
    Private iINV23c As Integer
    Private iINV33c As Integer
    Private iINV60c As Integer
    Private iINV61c As Integer
    Private PrintNum As Integer
    ''' <summary>
    ''' Text still to be printed. The PrintPage handlers cut off what fits on each page and keep the
    ''' rest here, so it must be rebuilt before every new preview or print.
    ''' </summary>
    Private StringToPrint As String
    ''' <summary>
    ''' Width of the agent code in the file layout. It shifts the registration number to AGT_CD_SIZE
    ''' + 18 and the name to AGT_CD_SIZE + 28 in each file line. Form1_Shown and CheckBox8 switch it
    ''' between 8 and 10.
    ''' </summary>
    Private AGT_CD_SIZE As Integer = 10 'default = 10 parameter


    ''' <summary>
    ''' Restarts entry at the tax ID: only that box stays open, and TextBoxBAN_KeyPress opens the
    ''' detail boxes once it accepts a value.
    ''' </summary>
    Private Sub ButtonIns_Click(sender As Object, e As EventArgs) Handles ButtonIns.Click
        '快速輸入憑證介面
        ClearEdit()
        TextBoxBAN.Enabled = True
        TextBoxLOSN.Enabled = False
        TextBoxInv20.Enabled = False
        TextBoxInv21.Enabled = False
        TextBoxInv30.Enabled = False
        TextBoxInv31.Enabled = False
        TextBoxInv33.Enabled = False
        TextBoxInv23.Enabled = False
        TextBoxInv60.Enabled = False
        TextBoxInv61.Enabled = False
        TextBoxBAN_NM.Enabled = False
        ListBox1.SelectedIndex = -1
        TextBoxBAN.Focus()
    End Sub

    Private Sub ButtonDel_Click(sender As Object, e As EventArgs) Handles ButtonDel.Click
        'List視窗反白刪除
        Dim sx As Integer
        ' -1 means no row is selected; in that case only the count box is refreshed.
        sx = ListBox1.SelectedIndex

        If sx >= 0 Then
            ' The amounts subtracted come from the selected row itself, not from the edit boxes,
            ' which may have been cleared or edited since the row was selected.
            GetInvoice(ListBox1.Items(sx))
            ' Takes that row's eight quantities off the running totals before the row disappears,
            ' because after RemoveAt its text can no longer be parsed.
            InvoiceDelSum()
            ListBox1.Items.RemoveAt(sx)
            ' Keeps a selection at the same index, or at the new last row when the last row was
            ' removed. For example, removing index 4 of 5 rows selects index 3. The new selection
            ' reloads the edit boxes through ListBox1_SelectedIndexChanged.
            If ListBox1.Items.Count > 0 Then
                If sx >= ListBox1.Items.Count Then
                    ListBox1.SelectedIndex = ListBox1.Items.Count - 1
                Else
                    ListBox1.SelectedIndex = sx
                End If
            End If
            TextBoxBAN.Enabled = True
            TextBoxLOSN.Enabled = False
            TextBoxInv20.Enabled = False
            TextBoxInv21.Enabled = False
            TextBoxInv30.Enabled = False
            TextBoxInv31.Enabled = False
            TextBoxInv33.Enabled = False
            TextBoxInv23.Enabled = False
            TextBoxInv60.Enabled = False
            TextBoxInv61.Enabled = False
            TextBoxBAN_NM.Enabled = False
            If ListBox1.Items.Count <= 0 Then TextBoxBAN.Focus() '將邏輯移入無資料時
        End If
        TextBoxInvTotal.Text = ListBox1.Items.Count.ToString
    End Sub

    Private Sub ButtonQuery_Click(sender As Object, e As EventArgs) Handles ButtonQuery.Click
        '搜尋List中的統一編號
        Dim prompt As String, title As String, defValue As String
        Dim myValue As String, ix As Integer
        Dim imix As Integer

        prompt = "請輸入營業人統一編號"
        title = "輸入"
        defValue = "1"
        ' InputBox returns an empty string on cancel, which myGetINT turns into 0.
        myValue = InputBox(prompt, title, defValue)

        imix = myGetINT(myValue)
        ' The accepted range 10000000-99999999 is exactly the 8-digit numbers whose first digit
        ' isn't zero.
        If imix > 99999999 Or imix < 10000000 Then
            MsgBox("格式錯誤MOD")
        End If
        ' FindString matches from the start of each row, so the typed text is compared with the
        ' leading tax ID. A partial ID such as 1234 selects the first row whose ID begins with
        ' those digits.
        ix = ListBox1.FindString(myValue)
        If ix >= 0 Then ListBox1.SelectedIndex = ix
    End Sub

    ''' <summary>
    ''' Enter in the name box commits the entry: it either replaces the existing row for this tax ID
    ''' after confirmation, or appends a new row if at least one quantity was given.
    ''' </summary>
    Private Sub TextBoxBAN_NM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxBAN_NM.KeyPress
        'Enter 下一欄
        Dim iBAN As Integer
        Dim ix As Integer
        Dim s1 As String

        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            ' The tax ID is rebuilt as an 8-digit string, for example 123 becomes 00000123, so it
            ' compares with the way rows begin.
            iBAN = myGetINT(TextBoxBAN.Text)

            s1 = Format(iBAN, "00000000")
            ' Loads the eight quantity boxes into iINV20..iINV61 before either branch uses them.
            GetNowTextBoxiInv()
            ' A hit means a row for this tax ID already exists, so Enter edits that row instead of
            ' adding a second one.
            ix = ListBox1.FindString(s1)
            If ix >= 0 Then
                ' myEDIT reads this index back from TextBoxRowIndex to know which row to remove.
                TextBoxRowIndex.Text = ix.ToString
                Dim Sel As MsgBoxResult

                Sel = MsgBox("是否確定修改此筆資料?", MsgBoxStyle.OkCancel)
                If Sel = MsgBoxResult.Ok Then
                    MsgBox("OK")
                    myEDIT(s1)
                End If
            Else
                ' A new row needs a positive quantity sum, so all zeros leave the list unchanged
                ' and show a message.
                If GetInvoiceSum() > 0 Then
                    '加入新資料
                    s1 &= Format(myGetINT(TextBoxLOSN.Text), " 000000000")
                    ' Builds the layout GetInvoice reads: ID at 1-8, a space and 9-digit
                    ' registration number at 9-18, eight 5-character right-aligned quantity fields
                    ' at 19-58, then a space and the name from 59. For example, registration 12345
                    ' and iINV20 = 10 start the row as 00000123 000012345 followed by three spaces
                    ' and 10. GetInvoice reads only the last four characters of each field, so a
                    ' stored quantity holds up to 9999.
                    s1 &= Strings.Right("     " + iINV20.ToString, 5)
                    s1 &= Strings.Right("     " + iINV21.ToString, 5)
                    s1 &= Strings.Right("     " + iINV30.ToString, 5)
                    s1 &= Strings.Right("     " + iINV31.ToString, 5)

                    s1 &= Strings.Right("     " + iINV33.ToString, 5)
                    s1 &= Strings.Right("     " + iINV23.ToString, 5)
                    s1 &= Strings.Right("     " + iINV60.ToString, 5)
                    s1 &= Strings.Right("     " + iINV61.ToString, 5)

                    s1 &= " " + TextBoxBAN_NM.Text

                    ListBox1.Items.Add(s1)
                    ' Adds only this row's quantities to the running totals, since iINV* still
                    ' hold the values just written into the row.
                    InvoiceSum()
                    TextBoxInvTotal.Text = ListBox1.Items.Count.ToString
                    ClearEdit()
                    ' With focus on ButtonIns, the next Enter starts a fresh entry through
                    ' ButtonIns_Click.
                    ButtonIns.Focus()
                Else
                    MsgBox("尚未輸入任何數量")
                End If
            End If
        End If
        ' Leaves TextBoxRowIndex at the current selection, or -1 when nothing is selected.
        TextBoxRowIndex.Text = ListBox1.SelectedIndex.ToString
    End Sub

    Private Sub TextBoxBAN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxBAN.KeyPress
        'Enter 下一欄
        Dim ix As Integer

        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            ' An empty ID is refused and focus stays here. Any other text is normalized by
            ' myGetINT, so non-numeric input becomes 00000000.
            If TextBoxBAN.Text = "" Then
                MsgBox("統編格式錯誤")
                TextBoxBAN.Focus()
            Else
                TextBoxBAN.Text = Format(myGetINT(TextBoxBAN.Text), "00000000")
                ix = ListBox1.FindString(TextBoxBAN.Text)
                ix = -1
                If ix >= 0 Then
                    ListBox1.SelectedIndex = ix
                    MsgBox("統一編號：" & TextBoxBAN.Text & "已存在")
                    TextBoxBAN.Text = ""
                    ListBox1.SelectedIndex = -1
                    TextBoxBAN.Focus()

                Else
                    ' Switches from ID entry to detail entry by locking the ID and period while
                    ' opening the registration number, quantities and name.
                    TextBoxBAN.Enabled = False
                    TextBoxINVO_YM.Enabled = False
                    TextBoxLOSN.Enabled = True
                    TextBoxInv20.Enabled = True
                    TextBoxInv21.Enabled = True
                    TextBoxInv30.Enabled = True
                    TextBoxInv31.Enabled = True
                    TextBoxInv33.Enabled = True
                    TextBoxInv23.Enabled = True
                    TextBoxInv60.Enabled = True
                    TextBoxInv61.Enabled = True
                    TextBoxBAN_NM.Enabled = True
                    TextBoxLOSN.Focus()
                End If

            End If
            ' Marking the key as handled stops the text box from processing the Enter character
            ' itself.
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxLOSN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxLOSN.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            ' Enter acts as Tab and moves to the next control in tab order.
            System.Windows.Forms.SendKeys.Send("{TAB}")
            ' Only the length is checked: the registration number must be exactly 9 characters,
            ' whether or not they are digits.
            If TextBoxLOSN.Text = "" Or Len(TextBoxLOSN.Text) <> 9 Then
                MsgBox("稅籍編號格式錯誤")
                TextBoxLOSN.Focus()
            End If
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Each quantity box turns Enter into Tab, so entry runs from box to box in tab order.
    ''' </summary>
    Private Sub TextBoxInv20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxInv20.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxInv21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxInv21.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxInv30_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxInv30.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxInv33_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxInv33.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxInv23_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxInv23.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxInv60_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxInv60.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxInv61_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxInv61.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    Private Sub TextBoxInv31_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxInv31.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' On leaving, the text is replaced by its integer value, for example 007 becomes 7 and
    ''' non-numeric text becomes 0. The box then shows what GetNowTextBoxiInv will read.
    ''' </summary>
    Private Sub TextBoxInv30_Leave(sender As Object, e As EventArgs) Handles TextBoxInv30.Leave
        TextBoxInv30.Text = myGetINT(TextBoxInv30.Text)
    End Sub

    Private Sub TextBoxInv31_Leave(sender As Object, e As EventArgs) Handles TextBoxInv31.Leave
        TextBoxInv31.Text = myGetINT(TextBoxInv31.Text)
    End Sub

    Private Sub TextBoxInv33_Leave(sender As Object, e As EventArgs) Handles TextBoxInv33.Leave
        TextBoxInv33.Text = myGetINT(TextBoxInv33.Text)
    End Sub

    Private Sub TextBoxInv23_Leave(sender As Object, e As EventArgs) Handles TextBoxInv23.Leave

        TextBoxInv23.Text = myGetINT(TextBoxInv23.Text)

    End Sub

    Private Sub TextBoxInv60_Leave(sender As Object, e As EventArgs) Handles TextBoxInv60.Leave
        TextBoxInv60.Text = myGetINT(TextBoxInv60.Text)
    End Sub

    Private Sub TextBoxInv61_Leave(sender As Object, e As EventArgs) Handles TextBoxInv61.Leave
        TextBoxInv61.Text = myGetINT(TextBoxInv61.Text)
    End Sub

    Private Sub TextBoxINVO_YM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxINVO_YM.KeyPress
        'Enter 下一欄
        Dim iINVO_YM As Integer
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            iINVO_YM = myGetINT(TextBoxINVO_YM.Text)
            ' Accepts only the even periods 2 to 12. For 7, Mod 2 gives 1 and the message appears;
            ' for 4 the check passes.
            If TextBoxINVO_YM.Text = "" Or iINVO_YM <= 0 Or iINVO_YM > 12 Or iINVO_YM Mod 2 > 0 Then
                MsgBox("1格式錯誤，請輸入二位數期別 例：02,04~12")
                TextBoxINVO_YM.Focus()
            End If
            ' Pads to two digits, for example 4 becomes 04. The normalized value is written even
            ' after a failed check, so unreadable text shows as 00.
            TextBoxINVO_YM.Text = Format(iINVO_YM, "00")
            e.Handled = True
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    End Sub

    Private Sub TextBoxAGT_CD_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxAGT_CD.KeyPress
        'Enter 下一欄
        If e.KeyChar = Chr(13) Then '按下enter鍵時執行
            System.Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the agent code first and then, once it passes, checks the period before opening tax
    ''' ID entry.
    ''' </summary>
    Private Sub TextBoxAGT_CD_Leave(sender As Object, e As EventArgs) Handles TextBoxAGT_CD.Leave
        Dim iINVO_YM As Integer

        iINVO_YM = myGetINT(TextBoxINVO_YM.Text)
        ' The agent code must be exactly AGT_CD_SIZE characters to keep the file columns fixed.
        ' With width 8, ABC12345 passes and ABC123 fails.
        If TextBoxAGT_CD.Text = "" Or Len(TextBoxAGT_CD.Text) <> AGT_CD_SIZE Then
            MsgBox("購買人代號欄位大小錯誤,您目前選擇的是" + AGT_CD_SIZE.ToString + "位")
            TextBoxAGT_CD.Focus()
        Else
            ' Locking the agent code and CheckBox8 fixes AGT_CD_SIZE for the rest of the session.
            ' ButtonRead_Click, ButtonCreate_Click and ButtonINVO_YM_Click reopen them.
            TextBoxAGT_CD.Enabled = False
            CheckBox8.Enabled = False
            If iINVO_YM <= 0 Or iINVO_YM > 12 Or iINVO_YM Mod 2 > 0 Then
                MsgBox("2格式錯誤，請輸入二位數期別 例：02,04~12")
                TextBoxINVO_YM.Focus()
            Else
                TextBoxBAN.Enabled = True
                TextBoxBAN.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads a text file in the line layout WriteLine produces and rebuilds the list and totals
    ''' from it, one row for each run of consecutive lines with the same tax ID.
    ''' </summary>
    Private Sub ButtonRead_Click(sender As Object, e As EventArgs) Handles ButtonRead.Click
        Dim FileContent As String
        Dim FieldContent As String
        Dim sBAN, sAGT_CD, sINVO_YM, sInvNo As String
        Dim sInvNum As String
        Dim iPrepare As Boolean = False
        Dim LASTLine As String
        Dim irep As Integer
        Dim iBanNmLine As Integer = 0
        Dim PreBAN As String

        ' The header boxes are cleared and then refilled from every parsed line, so the last line
        ' decides the period and agent code shown.
        TextBoxINVO_YM.Text = ""
        TextBoxAGT_CD.Text = ""
        OpenFileDialog1.FileName = TextBoxAGT_CD.Text
        OpenFileDialog1.Filter = "文字檔案(*.txt)|*.txt"
        TextBoxINVO_YM.Enabled = True
        TextBoxAGT_CD.Enabled = True
        CheckBox8.Enabled = True

        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Parsing uses the current AGT_CD_SIZE, which must equal the width the file was
            ' written with; otherwise the registration number and name are read from other
            ' columns.
            Dim MODreader As New System.IO.StreamReader(OpenFileDialog1.FileName)
            iPrepare = False
            '讀取檔頭
            FileContent = MODreader.ReadLine
            LASTLine = FileContent & "xx"
            ' Seeding sBAN from the first line makes that line compare equal to PreBAN. So the
            ' first record goes through the same-company branch, and no empty row is flushed
            ' before any data exists.
            sBAN = Mid(FileContent, 1, 8)
            FieldContent = ""
            ' Per-row quantities and running totals start at zero because the list is rebuilt from
            ' the file alone.
            ClearAlliINV()
            irep = 0
            ListBox1.Items.Clear()
            Do While FileContent IsNot Nothing
                ' Lines shorter than 16 characters are reported with their zero-based line index
                ' and skipped. The tax ID, type code, quantity and period all lie within the first
                ' 16 characters.
                If FileContent.Length >= 16 Then
                    PreBAN = sBAN '記錄前一筆統編是多少
                    sBAN = Mid(FileContent, 1, 8)
                    ' The columns here are the ones WriteLine produces. With AGT_CD_SIZE = 10, a
                    ' line is laid out as: tax ID at 1-8, type at 9-10, quantity at 11-14, period
                    ' at 15-16, agent code at 17-26, ";" at 27, tax registration number at 28-36,
                    ' ";" at 37, and the name from 38.
                    sInvNo = Mid(FileContent, 9, 2)
                    sInvNum = Mid(FileContent, 11, 4)
                    sINVO_YM = Mid(FileContent, 15, 2)
                    sAGT_CD = Mid(FileContent, 17, AGT_CD_SIZE)
                    TextBoxINVO_YM.Text = sINVO_YM
                    TextBoxAGT_CD.Text = sAGT_CD
                    '下面要檢查是否是同一家營業人若一樣統計進FieldContent
                    If StrComp(sBAN, PreBAN) = 0 Then
                        ' Consecutive lines with the same ID are folded into one row; lines for
                        ' one ID separated by another ID give separate rows. iPrepare records that
                        ' FieldContent already holds this company's ID and registration number, so
                        ' the flush at the next ID change only appends quantities and name.
                        iPrepare = True
                        FieldContent = Format(myGetINT(sBAN), "00000000")
                        If FileContent.Length >= 25 Then
                            FieldContent &= (" " + Mid(FileContent, AGT_CD_SIZE + 18, 9))
                        Else
                            FieldContent &= " 000000000"
                        End If
                        ' SetiINV assigns rather than adds, so if a company has two lines with the
                        ' same type code, the later quantity replaces the earlier one.
                        SetiINV(sInvNo, sInvNum) '將資料儲存於iINV20內以便後續make Sum
                    Else
                        '若導入1-W29檔案程式會停在這，因為下筆與前筆統編不相同
                        If iPrepare = False Then
                            ' Reached when the previous company had a single line and its ID and
                            ' registration number were never written into FieldContent. They are
                            ' built here from PreBAN and LASTLine, the previous line.
                            FieldContent = Format(myGetINT(PreBAN), "00000000")
                            If LASTLine.Length >= 25 Then
                                FieldContent &= " " & Mid(LASTLine, AGT_CD_SIZE + 18, 9)
                            Else
                                FieldContent &= " 000000000"
                            End If
                        End If
                        ' Appends the previous company's quantities in the same 5-character fields
                        ' as hand-entered rows, so GetInvoice parses both alike.
                        FieldContent &= Strings.Right("     " + iINV20.ToString, 5)
                        FieldContent &= Strings.Right("     " + iINV21.ToString, 5)
                        FieldContent &= Strings.Right("     " + iINV30.ToString, 5)
                        FieldContent &= Strings.Right("     " + iINV31.ToString, 5)

                        FieldContent &= Strings.Right("     " + iINV33.ToString, 5)
                        FieldContent &= Strings.Right("     " + iINV23.ToString, 5)
                        FieldContent &= Strings.Right("     " + iINV60.ToString, 5)
                        FieldContent &= Strings.Right("     " + iINV61.ToString, 5)

                        ' iBanNmLine is negative only when the previous line was shorter than 35
                        ' characters, and then no name is appended.
                        If (iBanNmLine >= 0) Then
                            FieldContent &= " " & Mid(LASTLine, AGT_CD_SIZE + 28, iBanNmLine)
                        End If
                        ListBox1.Items.Add(FieldContent)
                        iPrepare = False
                        ' The finished row's quantities go into the totals and are then cleared,
                        ' so the new company starts from zero.
                        InvoiceSum()
                        CleariINV()
                        ' The current line already belongs to the new company, so its quantity is
                        ' stored now rather than on the next pass.
                        SetiINV(sInvNo, sInvNum) '將資料儲存於iINV20內以便後續make Sum
                    End If
                Else
                    MsgBox("檔案格式錯誤" & irep.ToString)
                End If
                LASTLine = FileContent
                ' The name length is taken from the line just processed, before the next line is
                ' read, so the flush at end of file uses the last line's own length. Mid stops at
                ' the end of the string, so a count a little past the end still yields the whole
                ' name.
                iBanNmLine = LASTLine.Length - 35
                FileContent = MODreader.ReadLine
                ' At end of file no ID change follows the last company, so its row is flushed here
                ' with the same steps, using sBAN and LASTLine. For lines A20, A21, B10: A is
                ' flushed when B10 is read, and B is flushed here with iPrepare False, so its ID
                ' and registration number are built from sBAN.
                If FileContent Is Nothing Then
                    If iPrepare = False Then
                        FieldContent = Format(myGetINT(sBAN), "00000000")
                        If LASTLine.Length >= 25 Then
                            FieldContent &= " " & Mid(LASTLine, AGT_CD_SIZE + 18, 9)
                        Else
                            FieldContent &= " 000000000"
                        End If
                    End If
                    FieldContent &= Strings.Right("     " + iINV20.ToString, 5)
                    FieldContent &= Strings.Right("     " + iINV21.ToString, 5)
                    FieldContent &= Strings.Right("     " + iINV30.ToString, 5)
                    FieldContent &= Strings.Right("     " + iINV31.ToString, 5)


                    FieldContent &= Strings.Right("     " + iINV33.ToString, 5)
                    FieldContent &= Strings.Right("     " + iINV23.ToString, 5)
                    FieldContent &= Strings.Right("     " + iINV60.ToString, 5)
                    FieldContent &= Strings.Right("     " + iINV61.ToString, 5)

                    If (iBanNmLine >= 0) Then
                        FieldContent &= " " & Mid(LASTLine, AGT_CD_SIZE + 28, iBanNmLine)
                    End If
                    ListBox1.Items.Add(FieldContent)
                    iPrepare = False
                    InvoiceSum()
                End If
                irep += 1
                TextBoxInvTotal.Text = ListBox1.Items.Count.ToString
            Loop
            MODreader.Close()
            MODreader.Dispose()
        End If
        ' CheckBox8 is locked after loading, whether or not a file was chosen, so AGT_CD_SIZE
        ' cannot change before a save.
        CheckBox8.Enabled = False
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim ss As String

        ss = ListBox1.SelectedItem
        ' Parses the selected row and copies its values into the edit boxes, so a delete or an
        ' edit starts from the stored values.
        GetInvoice(ss)
        TextBoxBAN.Text = BAN
        TextBoxLOSN.Text = LOSN
        TextBoxInv20.Text = iINV20.ToString
        TextBoxInv21.Text = iINV21.ToString
        TextBoxInv30.Text = iINV30.ToString
        TextBoxInv31.Text = iINV31.ToString
        TextBoxInv33.Text = iINV33.ToString
        TextBoxInv23.Text = iINV23.ToString
        TextBoxInv60.Text = iINV60.ToString
        TextBoxInv61.Text = iINV61.ToString
        TextBoxBAN_NM.Text = BAN_NM
        TextBoxLOSN.Focus()
        ' Stores the selected index in TextBoxRowIndex; TextBoxBAN_NM_KeyPress replaces it with
        ' the matched row's index before an edit.
        TextBoxRowIndex.Text = ListBox1.SelectedIndex.ToString
        TextBoxBAN.Enabled = True
        TextBoxBAN.Focus()
    End Sub

    ''' <summary>
    ''' Parses one list row into the shared fields. Each quantity is read from the last four
    ''' characters of its 5-character field, for example 20-23 for iINV20. The name is padded with
    ''' 42 spaces so that Mid returns 42 characters, then trimmed, which cuts names longer than 42.
    ''' </summary>
    Private Sub GetInvoice(StrLine As String)
        BAN = Mid(StrLine, 1, 8)
        ' The registration number sits at 10-18, after the separating space at 9.
        LOSN = Mid(StrLine, 10, 9)
        INV20 = Mid(StrLine, 20, 4)
        INV21 = Mid(StrLine, 25, 4)
        INV30 = Mid(StrLine, 30, 4)
        INV31 = Mid(StrLine, 35, 4)
        INV33 = Mid(StrLine, 40, 4)
        INV23 = Mid(StrLine, 45, 4)
        INV60 = Mid(StrLine, 50, 4)
        INV61 = Mid(StrLine, 55, 4)
        BAN_NM = Strings.Trim(Mid(StrLine + Strings.Space(42), 60, 42))

        ' Fields that don't convert become 0 through myGetINT.
        iINV20 = myGetINT(INV20)
        iINV21 = myGetINT(INV21)
        iINV30 = myGetINT(INV30)
        iINV31 = myGetINT(INV31)
        iINV33 = myGetINT(INV33)
        iINV23 = myGetINT(INV23)
        iINV60 = myGetINT(INV60)
        iINV61 = myGetINT(INV61)
    End Sub

    ''' <summary>
    ''' Recomputes the running totals from zero over every list row. Afterwards iINV* hold the last
    ''' row's quantities, not the edit boxes' values.
    ''' </summary>
    Sub myReadLine()
        Dim oneit As String

        ClearAlliINV()
        For Each oneit In ListBox1.Items
            GetInvoice(oneit)
            InvoiceSum()
        Next
    End Sub

    ''' <summary>
    ''' Writes one line per nonzero quantity of each row and returns the number of rows, not lines.
    ''' A row whose quantities are all zero writes nothing but is still counted. An existing file at
    ''' File_Path is overwritten.
    ''' </summary>
    Function WriteLine(ByVal File_Path As String)
        Dim i As Integer
        Dim sLine As String
        Dim MODwriter As New System.IO.StreamWriter(File_Path)
        Dim sINVO_YM As String = TextBoxINVO_YM.Text
        Dim sFCLine As String

        ' LSet pads with spaces or cuts to exactly AGT_CD_SIZE characters; with width 10, AB123
        ' becomes AB123 followed by five spaces.
        AGT_CD = LSet(TextBoxAGT_CD.Text, AGT_CD_SIZE)
        For Each oneit In ListBox1.Items
            GetInvoice(oneit.ToString)
            ' Tail shared by all lines of this row: period, agent code, ;, registration number, ;,
            ' name. The registration number therefore starts at AGT_CD_SIZE + 18 and the name at
            ' AGT_CD_SIZE + 28, which is where ButtonRead_Click reads them.
            sFCLine = sINVO_YM + AGT_CD + ";" + LOSN + ";" + BAN_NM
            ' Each quantity gets a 2-character type code, the reverse of SetiINV. iINV20 and
            ' iINV21 keep 20 and 21, iINV30 writes 10, iINV31 11, iINV33 40, iINV23 30, iINV60 60
            ' and iINV61 61. For example, ID 00000123 with iINV30 = 5 and period 04 gives
            ' 0000012310000504 followed by the agent code.
            If iINV20 > 0 Then
                sLine = BAN & "20" & Format(iINV20, "0000") & sFCLine
                MODwriter.WriteLine(sLine)
            End If
            If iINV21 > 0 Then
                sLine = BAN & "21" & Format(iINV21, "0000") & sFCLine
                MODwriter.WriteLine(sLine)
            End If
            If iINV30 > 0 Then
                sLine = BAN & "10" & Format(iINV30, "0000") & sFCLine
                MODwriter.WriteLine(sLine)
            End If
            If iINV31 > 0 Then
                sLine = BAN & "11" & Format(iINV31, "0000") & sFCLine
                MODwriter.WriteLine(sLine)
            End If
            If iINV33 > 0 Then
                sLine = BAN & "40" & Format(iINV33, "0000") & sFCLine
                MODwriter.WriteLine(sLine)
            End If
            If iINV23 > 0 Then
                sLine = BAN & "30" & Format(iINV23, "0000") & sFCLine
                MODwriter.WriteLine(sLine)
            End If
            If iINV60 > 0 Then
                sLine = BAN & "60" & Format(iINV60, "0000") & sFCLine
                MODwriter.WriteLine(sLine)
            End If
            If iINV61 > 0 Then
                sLine = BAN & "61" & Format(iINV61, "0000") & sFCLine
                MODwriter.WriteLine(sLine)
            End If
            i = i + 1
        Next

        MODwriter.Close()
        MODwriter.Dispose()
        Return i
    End Function

    ''' <summary>
    ''' Joins the ID and the eight quantity fields with commas, and appends the name directly after
    ''' the last quantity with no comma. Lines under 101 characters return an empty string. It also
    ''' overwrites the shared LOSN field.
    ''' </summary>
    Function StringProcess(ByVal StrLine As String)
        Dim sBAN As String
        sBAN = Strings.Mid(StrLine, 1, 8)
        LOSN = Strings.Mid(StrLine, 1, 9)
        Dim sINV20 As String = Strings.Mid(StrLine, 20, 4)
        Dim sINV21 As String = Strings.Mid(StrLine, 25, 4)
        Dim sINV30 As String = Strings.Mid(StrLine, 30, 4)
        Dim sINV31 As String = Strings.Mid(StrLine, 35, 4)
        Dim sINV33 As String = Strings.Mid(StrLine, 40, 4)
        Dim sINV23 As String = Strings.Mid(StrLine, 45, 4)
        Dim sINV60 As String = Strings.Mid(StrLine, 50, 4)
        Dim sINV61 As String = Strings.Mid(StrLine, 55, 4)
        Dim sBanNm As String = ""
        If StrLine.Length >= 31 + 70 Then
            sBanNm = Strings.Mid(StrLine, 60, 42)
            Return sBAN + "," + sINV20 + "," + sINV21 + "," + sINV30 + "," + sINV31 + "," + sINV33 + "," + sINV23 + "," + sINV60 + "," + sINV61 + sBanNm
        Else
            Return ""
        End If

    End Function

    Private Sub ButtonExit_Click(sender As Object, e As EventArgs) Handles ButtonExit.Click
        Me.Close()
    End Sub

    Private Sub ButtonStamp_Click(sender As Object, e As EventArgs) Handles ButtonStamp.Click
        PrintPreviewDialog2.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds the whole sheet as one string: the header, then a block per row with ID, registration
    ''' number and name. The string is drawn once inside the margins.
    ''' </summary>
    Private Sub PrintDocument2_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2.PrintPage
        Dim printFont As Font = New Font("標楷體", 10, FontStyle.Regular)
        Dim myStringFormat As New StringFormat
        myStringFormat.Trimming = StringTrimming.Word
        Dim sMatter As String
        sMatter = "列印日期：" & Format(Now(), "Short Date") & Strings.Space(10) & "大量預購"
        sMatter = sMatter & TextBoxINVO_YM.Text & "期   請蓋營業人統一發票專用章及負責人章 "
        sMatter = sMatter & vbNewLine & "購買人代號：" & LSet(TextBoxAGT_CD.Text, AGT_CD_SIZE)
        sMatter = sMatter & Strings.Space(15) & "聯絡電話："
        sMatter = sMatter & Strings.Space(20) & "申請人簽名："
        sMatter = sMatter & Environment.NewLine
        sMatter = sMatter & "下列營業人印鑑及請購數量經本人確認無誤，如有虛偽不實或不法情事，願負一切法律責任" & Environment.NewLine
        sMatter = sMatter & "======================================================================================" & Environment.NewLine

        Dim i As Integer = 0
        For Each DataLine In ListBox1.Items
            GetInvoice(DataLine.ToString)

            ' On rows 0, 5, 10 and so on, a dashed line is drawn at the fixed vertical position
            ' 500, so each of these lines lands on the same spot.
            If i Mod 5 = 0 Then '發票清單用
                e.HasMorePages = True
                Dim ponPen As New Pen(Color.Black, 1)
                ' Draws 10 units and leaves a 1-unit gap, both scaled by the pen width.
                Dim dashValues As Single() = {10, 1}
                ponPen.DashStyle = Drawing2D.DashStyle.Custom
                ponPen.DashPattern = dashValues
                e.Graphics.DrawLine(ponPen, New Point(e.MarginBounds.Left, 500), New PointF(e.MarginBounds.Right, 500))
            Else
                e.HasMorePages = False
            End If

            sMatter = sMatter & "營業人統一編號：" & BAN & Strings.Space(16) & "   統 一 發 票 專 用 章       負  責  人  章  "
            sMatter = sMatter & Environment.NewLine
            sMatter = sMatter & "                " & Strings.Space(24) & "   ====================       ============== "
            sMatter = sMatter & Environment.NewLine
            ' Pads the registration number with spaces and cuts it to 9 characters, so a short
            ' value still keeps the block aligned.
            sMatter = sMatter & "營業人稅籍編號：" & Strings.Mid(LOSN & "         ", 1, 9)
            sMatter = sMatter & Environment.NewLine
            sMatter = sMatter & "營業人名稱：" & LSet(BAN_NM, 16)
            sMatter = sMatter & " " & Environment.NewLine
            sMatter = sMatter & Environment.NewLine
            sMatter = sMatter & Environment.NewLine
            i = i + 1
        Next
        ' Each call draws the whole list, so no further page follows.
        e.HasMorePages = False


        sMatter = sMatter & "======================================================================================" & Environment.NewLine
        sMatter = sMatter & Strings.Space(12) & "合 計："
        sMatter = sMatter & "  營業人數："
        ' The company count comes from TextBoxInvTotal, which the handlers set to the list's row
        ' count.
        sMatter = sMatter & TextBoxInvTotal.Text
        sMatter = sMatter & Environment.NewLine
        e.Graphics.DrawString(sMatter, printFont, Brushes.Black, e.MarginBounds, myStringFormat)
    End Sub

    ''' <summary>
    ''' Converts text through Int, which rounds down: 3.7 gives 3 and -3.7 gives -4. Text that
    ''' doesn't convert, or a value too large for Integer, raises an exception that is caught, and 0
    ''' is returned. Callers therefore treat bad input as zero.
    ''' </summary>
    Function myGetINT(Str1 As String) As Integer
        Try
            Return Int(Str1)
        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Fills StringToPrint with the stamp sheet alone and opens the preview maximized.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        PrintNum = 3
        StringToPrint = PrepareToPrintStamp()
        Me.PrintPreviewDialog3.WindowState = FormWindowState.Maximized
        Me.PrintPreviewDialog3.ShowDialog()
    End Sub


    ''' <summary>
    ''' Prints StringToPrint across pages, with GetHeaderToPrint repeated at the top of each page.
    ''' The body starts 60 units lower to clear that header.
    ''' </summary>
    Private Sub PrintDocument3_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3.PrintPage
        Dim printFont As Font = New Font("標楷體", 9, FontStyle.Regular)
        Dim myStringFormat As New StringFormat
        Dim line As Integer = 0
        Dim ch As Integer = 0
        Dim ss As String

        Dim HeaderRect As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        Dim PrtRect As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top + 60, e.MarginBounds.Width, e.MarginBounds.Height)

        ' The layout box is one font line shorter than the margins. MeasureString reports in ch
        ' how many characters of StringToPrint fit inside it.
        Dim mySizeF As New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - printFont.GetHeight(e.Graphics))
        myStringFormat.Trimming = StringTrimming.Word
        e.Graphics.MeasureString(StringToPrint, printFont, mySizeF, myStringFormat, ch, line)

        ' If 1200 of 3000 characters fit, this page draws the first 1200, and the remaining 1800
        ' stay in StringToPrint for the next PrintPage call.
        ss = StringToPrint.Substring(0, ch)
        e.Graphics.DrawString(GetHeaderToPrint(), printFont, Brushes.Black, HeaderRect, myStringFormat)
        e.Graphics.DrawString(ss, printFont, Brushes.Black, PrtRect, myStringFormat)
        ' When everything has fit, HasMorePages False ends the job, and StringToPrint still holds
        ' the text of that last page.
        If (ch < StringToPrint.Length) Then
            StringToPrint = StringToPrint.Substring(ch)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

    End Sub

    ''' <summary>
    ''' Starts a new list: clears the rows and all totals, reopens the period, agent code and width
    ''' controls, runs ButtonIns's reset, and moves focus to the period box, whose check
    ''' TextBoxAGT_CD_Leave requires before ID entry.
    ''' </summary>
    Private Sub ButtonCreate_Click(sender As Object, e As EventArgs) Handles ButtonCreate.Click
        '開新檔案
        TextBoxINVO_YM.Text = ""
        TextBoxAGT_CD.Text = ""
        TextBoxINVO_YM.Enabled = True
        TextBoxAGT_CD.Enabled = True
        CheckBox8.Enabled = True
        ButtonCreate.Enabled = True
        ListBox1.Items.Clear()
        '清除所有發票數量總計
        CleariINV()
        iINV20c = 0
        iINV21c = 0
        iINV30c = 0
        iINV31c = 0
        iINV33c = 0
        iINV23c = 0
        iINV60c = 0
        iINV61c = 0

        ' With the per-row quantities at zero, InvoiceSum only writes the zero totals into the
        ' total boxes.
        InvoiceSum()
        TextBoxInvTotal.Text = ListBox1.Items.Count.ToString

        ButtonIns.PerformClick()
        TextBoxINVO_YM.Focus()

    End Sub


    Private Sub TextBoxBAN_Leave(sender As Object, e As EventArgs) Handles TextBoxBAN.Leave

    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Asks once, when the form is shown, which agent code width to use. OK picks 8 and leaves
    ''' CheckBox8 usable; Cancel picks 10 and locks it.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim Sel As MsgBoxResult

        Sel = MsgBox("購買人代號欄位大小=8 是否確定?", MsgBoxStyle.OkCancel)
        If Sel = MsgBoxResult.Ok Then
            AGT_CD_SIZE = 8
            CheckBox8.Enabled = True
        Else
            AGT_CD_SIZE = 10
            CheckBox8.Enabled = False
        End If
        CheckBox8.Text = "代理人代號欄位大小=" + AGT_CD_SIZE.ToString
    End Sub

    Private Sub CheckBox8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox8.CheckedChanged
        ' Checked means width 8 and unchecked means 10; the label repeats the active width.
        If CheckBox8.Checked Then AGT_CD_SIZE = 8 Else AGT_CD_SIZE = 10
        CheckBox8.Text = "代理人代號欄位大小=" + AGT_CD_SIZE.ToString
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click

    End Sub

    Private Sub TextBoxInv20_Leave(sender As Object, e As EventArgs) Handles TextBoxInv20.Leave
        TextBoxInv20.Text = myGetINT(TextBoxInv20.Text)
    End Sub

    Private Sub TextBoxInv21_Leave(sender As Object, e As EventArgs) Handles TextBoxInv21.Leave
        TextBoxInv21.Text = myGetINT(TextBoxInv21.Text)
    End Sub

    Private Sub ButtonSave_Click(sender As Object, e As EventArgs) Handles ButtonSave.Click
        '產生Text檔案
        Dim i As Integer

        ' Nothing is written for an empty list. The file name defaults to the agent code, and the
        ' count reported is WriteLine's row count.
        If ListBox1.Items.Count > 0 Then
            SaveFileDialog1.FileName = TextBoxAGT_CD.Text
            SaveFileDialog1.Filter = "文字檔案(*.txt)|*.txt"
            If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                i = WriteLine(SaveFileDialog1.FileName)
                MsgBox("輸出：產生Text檔案，共" & i.ToString & " 筆")
            End If
        Else
            MsgBox("請輸入資料")
        End If

    End Sub

    Private Sub TextBoxINVO_YM_Leave(sender As Object, e As EventArgs) Handles TextBoxINVO_YM.Leave
        ' Only emptiness is checked on leaving; the range is checked on Enter and in
        ' TextBoxAGT_CD_Leave.
        If TextBoxINVO_YM.Text = "" Then
            MsgBox("格式錯誤，請輸入二位數期別 例：02,04~12")
            TextBoxINVO_YM.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Reopens the period, agent code and width controls that TextBoxAGT_CD_Leave and
    ''' ButtonRead_Click lock.
    ''' </summary>
    Private Sub ButtonINVO_YM_Click(sender As Object, e As EventArgs) Handles ButtonINVO_YM.Click

        TextBoxINVO_YM.Enabled = True
        TextBoxAGT_CD.Enabled = True
        CheckBox8.Enabled = True
        TextBoxINVO_YM.Focus()
    End Sub

    Private Sub ButtonPrint_Click(sender As Object, e As EventArgs) Handles ButtonPrint.Click
        If ListBox1.Items.Count > 0 Then
            MsgBox("提示：可選擇[印表機]直接列印，或選擇[Print to PDF]列印到檔案，儲存成PDF檔案")

            ' Margins are in hundredths of an inch, so this sets a top margin of 0.02 inch.
            PrintDocument1.DefaultPageSettings.Margins.Top = 2
            ' The list table comes first and the stamp sheet follows in the same string, so both
            ' print as one continuous text split into pages.
            StringToPrint = PrepareToPrintList()


            StringToPrint += PrepareToPrintStamp()


            If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                PrintPreviewDialog1.PrintPreviewControl.Document.Print()
            End If
        Else
            MsgBox("請輸入資料")
        End If
    End Sub

    ''' <summary>
    ''' Same paging as PrintDocument3_PrintPage but with no repeated header. The body is still
    ''' offset 60 units below the top margin.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim printFont As Font = New Font("標楷體", 10, FontStyle.Regular)
        Dim myStringFormat As New StringFormat
        Dim line As Integer = 0
        Dim ch As Integer = 0
        Dim ss As String

        Dim PrtRect As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top + 60, e.MarginBounds.Width, e.MarginBounds.Height)

        Dim mySizeF As New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - printFont.GetHeight(e.Graphics))
        myStringFormat.Trimming = StringTrimming.Word

        e.Graphics.MeasureString(StringToPrint, printFont, mySizeF, myStringFormat, ch, line)


        ss = StringToPrint.Substring(0, ch)
        e.Graphics.DrawString(ss, printFont, Brushes.Black, PrtRect, myStringFormat)
        If (ch < StringToPrint.Length) Then
            StringToPrint = StringToPrint.Substring(ch)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the eight quantity boxes into iINV*, with unconvertible text counted as 0.
    ''' </summary>
    Private Sub GetNowTextBoxiInv()
        iINV20 = myGetINT(TextBoxInv20.Text)
        iINV21 = myGetINT(TextBoxInv21.Text)
        iINV30 = myGetINT(TextBoxInv30.Text)
        iINV31 = myGetINT(TextBoxInv31.Text)

        iINV33 = myGetINT(TextBoxInv33.Text)
        iINV23 = myGetINT(TextBoxInv23.Text)
        iINV60 = myGetINT(TextBoxInv60.Text)
        iINV61 = myGetINT(TextBoxInv61.Text)

    End Sub

    ''' <summary>
    ''' Adds the current iINV* to the running totals and shows them. Calling it twice for one row
    ''' counts that row twice.
    ''' </summary>
    Private Sub InvoiceSum()
        iINV20c += iINV20
        iINV21c += iINV21
        iINV30c += iINV30
        iINV31c += iINV31
        iINV33c += iINV33
        iINV23c += iINV23
        iINV60c += iINV60
        iINV61c += iINV61

        TextBoxInv20c.Text = iINV20c.ToString
        TextBoxInv21c.Text = iINV21c.ToString
        TextBoxInv30c.Text = iINV30c.ToString
        TextBoxInv31c.Text = iINV31c.ToString

        TextBoxInv33c.Text = iINV33c.ToString
        TextBoxInv23c.Text = iINV23c.ToString
        TextBoxInv60c.Text = iINV60c.ToString
        TextBoxInv61c.Text = iINV61c.ToString
    End Sub

    ''' <summary>
    ''' Exact inverse of InvoiceSum. iINV* must hold the removed row's values, which ButtonDel_Click
    ''' ensures by calling GetInvoice on that row first.
    ''' </summary>
    Private Sub InvoiceDelSum()
        iINV20c -= iINV20
        iINV21c -= iINV21
        iINV30c -= iINV30
        iINV31c -= iINV31
        iINV33c -= iINV33
        iINV23c -= iINV23
        iINV60c -= iINV60
        iINV61c -= iINV61

        TextBoxInv20c.Text = iINV20c.ToString
        TextBoxInv21c.Text = iINV21c.ToString
        TextBoxInv30c.Text = iINV30c.ToString
        TextBoxInv31c.Text = iINV31c.ToString

        TextBoxInv33c.Text = iINV33c.ToString
        TextBoxInv23c.Text = iINV23c.ToString
        TextBoxInv60c.Text = iINV60c.ToString
        TextBoxInv61c.Text = iINV61c.ToString
    End Sub

    ''' <summary>
    ''' Same parse as GetInvoice, except that LOSN keeps its earlier value.
    ''' </summary>
    Private Sub GetReadInvoice(StrLine As String)
        BAN = Mid(StrLine, 1, 8)
        INV20 = Mid(StrLine, 20, 4)
        INV21 = Mid(StrLine, 25, 4)
        INV30 = Mid(StrLine, 30, 4)
        INV31 = Mid(StrLine, 35, 4)
        INV33 = Mid(StrLine, 40, 4)
        INV23 = Mid(StrLine, 45, 4)
        INV60 = Mid(StrLine, 50, 4)
        INV61 = Mid(StrLine, 55, 4)
        BAN_NM = Strings.Trim(Mid(StrLine + Strings.Space(42), 60, 42))

        iINV20 = myGetINT(INV20)
        iINV21 = myGetINT(INV21)
        iINV30 = myGetINT(INV30)
        iINV31 = myGetINT(INV31)

        iINV33 = myGetINT(INV33)
        iINV23 = myGetINT(INV23)
        iINV60 = myGetINT(INV60)
        iINV61 = myGetINT(INV61)
    End Sub

    ''' <summary>
    ''' Plain sum of the eight per-row quantities; for example, 10 and 5 with the rest 0 gives 15.
    ''' Callers test it for greater than 0 to require some quantity.
    ''' </summary>
    Public Function GetInvoiceSum()
        Return iINV20 + iINV21 + iINV30 + iINV31 + iINV23 + iINV33 + iINV60 + iINV61
    End Function


    ''' <summary>
    ''' Quantity boxes reset to 0 rather than empty, so they read back as zero. The ID, registration
    ''' number and name boxes are emptied.
    ''' </summary>
    Private Sub ClearEdit()
        TextBoxBAN.Text = ""
        TextBoxLOSN.Text = ""
        TextBoxInv20.Text = "0"
        TextBoxInv21.Text = "0"
        TextBoxInv30.Text = "0"
        TextBoxInv31.Text = "0"
        TextBoxInv33.Text = "0"
        TextBoxInv23.Text = "0"
        TextBoxInv60.Text = "0"
        TextBoxInv61.Text = "0"
        TextBoxBAN_NM.Text = ""
    End Sub

    ''' <summary>
    ''' Zeroes only the per-row quantities; the running totals are kept.
    ''' </summary>
    Private Sub CleariINV()
        iINV20 = 0
        iINV21 = 0
        iINV30 = 0
        iINV31 = 0
        iINV33 = 0
        iINV23 = 0
        iINV60 = 0
        iINV61 = 0
    End Sub

    ''' <summary>
    ''' Zeroes the per-row quantities and the running totals. The total boxes keep their old text
    ''' until InvoiceSum runs next.
    ''' </summary>
    Private Sub ClearAlliINV()
        CleariINV()
        iINV20c = 0
        iINV21c = 0
        iINV30c = 0
        iINV31c = 0
        iINV33c = 0
        iINV23c = 0
        iINV60c = 0
        iINV61c = 0
    End Sub

    ''' <summary>
    ''' Maps a file type code to its quantity field. A code outside the eight listed leaves every
    ''' field unchanged. WriteLine applies the reverse mapping.
    ''' </summary>
    Private Sub SetiINV(sInvNo As String, sInvNum As String)
        Select Case sInvNo
            Case "20"
                iINV20 = myGetINT(sInvNum)
            Case "21"
                iINV21 = myGetINT(sInvNum)
            Case "10"
                iINV30 = myGetINT(sInvNum)
            Case "11"
                iINV31 = myGetINT(sInvNum)
            Case "40"
                iINV33 = myGetINT(sInvNum)
            Case "30"
                iINV23 = myGetINT(sInvNum)
            Case "60"
                iINV60 = myGetINT(sInvNum)
            Case "61"
                iINV61 = myGetINT(sInvNum)
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the row for key LineStr from the edit boxes, replaces the row at TextBoxRowIndex,
    ''' and recomputes all totals with myReadLine. The removed row is never parsed, so its amounts
    ''' can't be subtracted through InvoiceDelSum. If all quantities are zero, nothing changes.
    ''' </summary>
    Private Sub myEDIT(LineStr As String)

        GetNowTextBoxiInv()
        If GetInvoiceSum() > 0 Then
            ' Same layout as a new row in TextBoxBAN_NM_KeyPress, so GetInvoice reads edited and
            ' new rows alike.
            LineStr &= Format(myGetINT(TextBoxLOSN.Text), " 000000000")
            LineStr &= Strings.Right("     " + iINV20.ToString, 5)
            LineStr &= Strings.Right("     " + iINV21.ToString, 5)
            LineStr &= Strings.Right("     " + iINV30.ToString, 5)
            LineStr &= Strings.Right("     " + iINV31.ToString, 5)

            LineStr &= Strings.Right("     " + iINV33.ToString, 5)
            LineStr &= Strings.Right("     " + iINV23.ToString, 5)
            LineStr &= Strings.Right("     " + iINV60.ToString, 5)
            LineStr &= Strings.Right("     " + iINV61.ToString, 5)
            LineStr &= " " + TextBoxBAN_NM.Text

            ' TextBoxRowIndex holds the index of the matching row, set by TextBoxBAN_NM_KeyPress
            ' just before this call. The edited row is removed there and appended at the end, so
            ' its position in the list changes.
            ListBox1.Items.RemoveAt(myGetINT(TextBoxRowIndex.Text))
            ListBox1.Items.Add(LineStr)
            myReadLine()
            TextBoxInvTotal.Text = ListBox1.Items.Count.ToString
            ClearEdit()
            ButtonIns.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Header drawn at the top of every page by PrintDocument3_PrintPage. It is rebuilt for each
    ''' page, so the date and period are read at print time.
    ''' </summary>
    Private Function GetHeaderToPrint()
        Dim str As String = ""
        Dim sMatter As String

        sMatter = "列印日期：" & Format(Now(), "Short Date") & Strings.Space(10) & "PrintDocument3大量預購"
        sMatter = sMatter & TextBoxINVO_YM.Text & "期   請蓋營業人統一發票專用章及負責人章 "
        sMatter = sMatter & vbNewLine & "購買人代號：" & LSet(TextBoxAGT_CD.Text, AGT_CD_SIZE)
        sMatter = sMatter & Strings.Space(15) & "聯絡電話："
        sMatter = sMatter & Strings.Space(20) & "申請人簽名："
        sMatter = sMatter & Environment.NewLine
        sMatter = sMatter & "下列營業人印鑑及請購數量經本人確認無誤，如有虛偽不實或不法情事，願負一切法律責任" & Environment.NewLine
        sMatter = sMatter & "==========================================================================================" & Environment.NewLine
        Return sMatter
    End Function

    ''' <summary>
    ''' Lays rows out two per band, with items i and i+1 side by side and the right half left out
    ''' when no second item exists. For 5 rows the bands are (0,1), (2,3) and (4). Each band holds
    ''' IDs with registration numbers, names, stamp captions, underlines and blank space for the
    ''' stamps, closed by a rule. The company count ends the text.
    ''' </summary>
    Private Function PrepareToPrintStamp()

        Dim sLine As String
        '分兩欄列印 
        '以下為總計
        sLine = ""

        Dim iLine As Integer = ListBox1.Items.Count
        Dim sBAN As String
        Dim sBAN2 As String
        Dim sLOSN As String
        Dim sLOSN2 As String
        Dim sOneString As String
        Dim sOneString2 As String

        Dim sBanNm As String
        Dim sBanNm2 As String

        sLine = sLine + Strings.Space(39) + "聯絡電話："
        sLine = sLine + Strings.Space(20) + "申請人簽名："
        sLine = sLine & Environment.NewLine
        sLine = sLine & "下列營業人印鑑及請購數量經本人確認無誤，如有虛偽不實或不法情事，願負一切法律責任" & Environment.NewLine
        For i = 0 To iLine - 1 Step +2
            sOneString = ListBox1.Items.Item(i)
            sOneString2 = ""
            sBAN2 = ""
            sLOSN2 = ""
            sBanNm2 = ""

            If (i + 1 < iLine) Then
                sOneString2 = ListBox1.Items.Item(i + 1)
            Else
                sOneString2 = ""
            End If
            sBAN = Strings.Mid(sOneString, 1, 8)
            sLOSN = Strings.Mid(sOneString, 10, 9)
            ' The name is read at column 60 as GetInvoice reads it: padded, cut to 42 characters
            ' and trimmed.
            sBanNm = Trim(Mid(sOneString + Strings.Space(42), 60, 42))
            sLine = sLine + "營業人統編：" + sBAN + " 稅籍編號：" + Strings.Mid(sLOSN & "         ", 1, 9)

            'print second line of all -------------------------
            If sOneString2 <> "" Then
                sBAN2 = Strings.Mid(sOneString2, 1, 8)
                sLOSN2 = Strings.Mid(sOneString2, 10, 9)
                sBanNm2 = Trim(Mid(sOneString2 + Strings.Space(42), 60, 42))
                sLine = sLine + "    營業人統編：" + sBAN2 + " 稅籍編號：" + Strings.Mid(sLOSN2 & "         ", 1, 9)
            End If
            sLine = sLine + Environment.NewLine

            sLine = sLine + "營業人名稱：" + LSet(sBanNm, 22)
            If sOneString2 <> "" Then
                ' LSet(sBanNm, 22) is always 22 characters long, so the gap is always 4 spaces and
                ' the second name starts at a fixed column.
                sLine = sLine + Strings.Space(26 - LSet(sBanNm, 22).Length) + "營業人名稱：" + LSet(sBanNm2, 22)
            End If
            sLine = sLine + Environment.NewLine

            sLine = sLine + "    統一發票專用章             負責人章 "
            If sOneString2 <> "" Then
                sLine = sLine + "        統一發票專用章             負責人章 "
            End If
            sLine = sLine + Environment.NewLine

            sLine = sLine + "======================     ==============="
            If sOneString2 <> "" Then
                sLine = sLine + "  ======================     ==============="
            End If
            sLine = sLine + Environment.NewLine
            sLine = sLine + Environment.NewLine
            sLine = sLine + Environment.NewLine
            sLine = sLine + Environment.NewLine
            sLine = sLine + Environment.NewLine
            sLine = sLine + Environment.NewLine
            sLine = sLine + Environment.NewLine
            sLine = sLine + "======================================================================================" & Environment.NewLine

        Next i
        sLine = sLine & Strings.Space(12) & "營業人數：" & TextBoxInvTotal.Text
        sLine = sLine & Environment.NewLine

        Return sLine
    End Function

    ''' <summary>
    ''' Table of all rows, one line each with ID, registration number, eight quantities and name,
    ''' followed by a totals line taken from the iINV*c fields. Those totals must be current when
    ''' this runs, since they are not summed again here.
    ''' </summary>
    Private Function PrepareToPrintList()
        Dim sHeader As String
        Dim sLine As String
        '以下為總計
        sHeader = "統一發票數量清單"
        sLine = "列印日期：" & Format(Now(), "Short Date") & Strings.Space(10) & "大量預購"
        sLine = sLine & TextBoxINVO_YM.Text & "期" & sHeader
        sLine = sLine & vbNewLine & "購買人代號：" & LSet(TextBoxAGT_CD.Text, AGT_CD_SIZE)
        sLine = sLine & Strings.Space(4) & "*** 請蓋營業人統一發票專用章及負責人章 *** "
        sLine = sLine & Environment.NewLine
        sLine = sLine & Environment.NewLine
        sLine = sLine & "統一編號 稅籍編號  二聯 二副 三聯 三副 特種 二收 三收 三收副 營業人名稱"

        sLine = sLine & Environment.NewLine
        sLine = sLine & "======== ========= ==== ==== ==== ==== ==== ==== ==== ==== ==========================="

        sLine = sLine + Environment.NewLine
        For Each oneit In ListBox1.Items
            GetInvoice(oneit.ToString())

            '發票
            sLine = sLine + BAN + " " + Strings.Mid(LOSN & "         ", 1, 9) + " "
            ' Each quantity is right-aligned in 4 characters plus a space, to match the ====
            ' columns of the header rule; for example, 15 becomes two spaces and 15.
            sLine = sLine + Strings.Right("    " + iINV20.ToString, 4) + " "
            sLine = sLine + Strings.Right("    " + iINV21.ToString, 4) + " "
            sLine = sLine + Strings.Right("    " + iINV30.ToString, 4) + " "
            sLine = sLine + Strings.Right("    " + iINV31.ToString, 4) + " "

            sLine = sLine + Strings.Right("    " + iINV33.ToString, 4) + " "
            sLine = sLine + Strings.Right("    " + iINV23.ToString, 4) + " "
            sLine = sLine + Strings.Right("    " + iINV60.ToString, 4) + " "
            sLine = sLine + Strings.Right("    " + iINV61.ToString, 4) + " "

            sLine = sLine + BAN_NM
            sLine = sLine + Environment.NewLine

        Next
        sLine = sLine & "======== ========= ==== ==== ==== ==== ==== ==== ==== ==== ==========================="
        sLine = sLine & Environment.NewLine

        sLine = sLine & Strings.Space(12) & "合 計："
        ' Totals use the same 4-character fields as the row quantities, so they line up under
        ' their columns.
        sLine = sLine + Strings.Right("    " + iINV20c.ToString, 4) + " "
        sLine = sLine + Strings.Right("    " + iINV21c.ToString, 4) + " "
        sLine = sLine + Strings.Right("    " + iINV30c.ToString, 4) + " "
        sLine = sLine + Strings.Right("    " + iINV31c.ToString, 4) + " "

        sLine = sLine + Strings.Right("    " + iINV33c.ToString, 4) + " "
        sLine = sLine + Strings.Right("    " + iINV23c.ToString, 4) + " "
        sLine = sLine + Strings.Right("    " + iINV60c.ToString, 4) + " "
        sLine = sLine + Strings.Right("    " + iINV61c.ToString, 4) + " "

        sLine = sLine + "  營業人數："
        sLine = sLine + TextBoxInvTotal.Text
        sLine = sLine + Environment.NewLine
        sLine = sLine + Environment.NewLine
        Return sLine
    End Function


End Class
