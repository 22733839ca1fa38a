Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 as a user would. Each dialog that an action opens is answered in turn from a
''' timer, and the text of every message box is kept.
''' </summary>
Module Driver
    ''' <summary>
    ''' Starts Form1 and answers the width question with OK (width 8) or Cancel (width 10).
    ''' </summary>
    Function Open(ok As Boolean) As Form1
        Dim form As New Form1()
        Dim messages = Run(Sub()
                               form.Show()
                               For i = 1 To 1000
                                   If form.CheckBox8.Text.StartsWith("代理人") Then Exit For
                                   Application.DoEvents()
                                   Threading.Thread.Sleep(10)
                               Next
                           End Sub, Press(If(ok, "OK", "Cancel")))
        Assert.Equal({"購買人代號欄位大小=8 是否確定?"}, messages)
        Return form
    End Function

    ''' <summary>
    ''' Starts Form1 with period 06 and a valid agent code for the chosen width.
    ''' </summary>
    Function Ready(ok As Boolean) As Form1
        Dim form = Open(ok)
        Assert.Empty(Run(Sub()
                             form.TextBoxINVO_YM.Focus()
                             form.TextBoxINVO_YM.Text = "06"
                             Enter(form.TextBoxINVO_YM)
                             Tab(form)
                             form.TextBoxAGT_CD.Text = If(ok, "11223344", "AB12345678")
                             Tab(form)
                         End Sub))
        Return form
    End Function

    ''' <summary>
    ''' Adds a row as a user does: 插入列, tax ID and Enter, registration number, the eight quantities
    ''' in the order of their boxes, name and Enter.
    ''' </summary>
    Function AddRow(form As Form1, ban As String, losn As String, quantities As Integer(), name As String, ParamArray answers() As Action(Of Form)) As List(Of String)
        Return Run(Sub()
                       form.ButtonIns.PerformClick()
                       form.TextBoxBAN.Text = ban
                       Enter(form.TextBoxBAN)
                       form.TextBoxLOSN.Text = losn
                       Dim boxes = {form.TextBoxInv20, form.TextBoxInv21, form.TextBoxInv30, form.TextBoxInv31, form.TextBoxInv33, form.TextBoxInv23, form.TextBoxInv60, form.TextBoxInv61}
                       For i = 0 To 7
                           boxes(i).Text = quantities(i).ToString
                       Next
                       form.TextBoxBAN_NM.Text = name
                       Enter(form.TextBoxBAN_NM)
                   End Sub, answers)
    End Function

    ''' <summary>
    ''' Runs an action. Each dialog it opens gets the next answer; one with no answer left is
    ''' closed. Returns the text of the message boxes shown.
    ''' </summary>
    Function Run(action As Action, ParamArray answers() As Action(Of Form)) As List(Of String)
        Dim messages As New List(Of String)
        Dim pending As New Queue(Of Action(Of Form))(answers)
        Dim answered As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If Not dialog.Modal OrElse Not dialog.Visible OrElse Not answered.Add(dialog) Then Continue For
                                       Dim text = dialog.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                                       If text IsNot Nothing Then messages.Add(text.GetValue(dialog))
                                       If pending.Count > 0 Then pending.Dequeue()(dialog) Else dialog.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Assert.Empty(pending)
        Return messages
    End Function

    ''' <summary>
    ''' An answer that presses the dialog's button with this text.
    ''' </summary>
    Function Press(button As String) As Action(Of Form)
        Return Sub(dialog) Find(dialog, Function(c) TypeOf c Is Button AndAlso c.Text = button).PerformClick()
    End Function

    ''' <summary>
    ''' An answer that types a value into the dialog's text box (or file name box) and presses a button.
    ''' </summary>
    Function Fill(value As String, button As String) As Action(Of Form)
        Return Sub(dialog)
                   Find(dialog, Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)).Text = value
                   Press(button)(dialog)
               End Sub
    End Function

    Private Function Find(parent As Control, match As Func(Of Control, Boolean)) As Object
        For Each child As Control In parent.Controls
            If match(child) Then Return child
            Dim found = Find(child, match)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Presses Enter in a box: its KeyPress event is raised as the keyboard would.
    ''' </summary>
    Sub Enter(box As Control)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(box, {New KeyPressEventArgs(ChrW(13))})
    End Sub

    ''' <summary>
    ''' Presses Tab: the focus moves on and the box left behind runs its Leave check.
    ''' </summary>
    Sub Tab(form As Form1)
        form.SelectNextControl(form.ActiveControl, True, True, True, True)
    End Sub

    ''' <summary>
    ''' The edit boxes: tax ID, registration number, the eight quantities, name.
    ''' </summary>
    Function Boxes(form As Form1) As String()
        Return {form.TextBoxBAN.Text, form.TextBoxLOSN.Text, form.TextBoxInv20.Text, form.TextBoxInv21.Text, form.TextBoxInv30.Text, form.TextBoxInv31.Text,
                form.TextBoxInv33.Text, form.TextBoxInv23.Text, form.TextBoxInv60.Text, form.TextBoxInv61.Text, form.TextBoxBAN_NM.Text}
    End Function

    Function Totals(form As Form1) As String()
        Return {form.TextBoxInv20c.Text, form.TextBoxInv21c.Text, form.TextBoxInv30c.Text, form.TextBoxInv31c.Text,
                form.TextBoxInv33c.Text, form.TextBoxInv23c.Text, form.TextBoxInv60c.Text, form.TextBoxInv61c.Text}
    End Function

    Function TempFile() As String
        Return IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString() & ".txt")
    End Function

    ''' <summary>
    ''' Runs a print job into a preview instead of the printer and returns the text of each page:
    ''' what PrintDocument1_PrintPage took off StringToPrint for it.
    ''' </summary>
    Function Printed(form As Form1, job As Action) As List(Of String)
        Dim field = GetType(Form1).GetField("StringToPrint", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim pages As New List(Of String)
        Dim rest As String = Nothing
        form.PrintDocument1.PrintController = New Drawing.Printing.PreviewPrintController()
        AddHandler form.PrintDocument1.BeginPrint, Sub() rest = field.GetValue(form)
        AddHandler form.PrintDocument1.PrintPage, Sub(sender, e)
                                                      Dim left As String = If(e.HasMorePages, field.GetValue(form), "")
                                                      pages.Add(rest.Substring(0, rest.Length - left.Length))
                                                      rest = left
                                                  End Sub
        job()
        Return pages
    End Function
End Module
