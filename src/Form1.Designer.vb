<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意:  以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ButtonCreate = New System.Windows.Forms.Button()
        Me.TextBoxAGT_CD = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonRead = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonIns = New System.Windows.Forms.Button()
        Me.ButtonDel = New System.Windows.Forms.Button()
        Me.ButtonQuery = New System.Windows.Forms.Button()
        Me.ButtonPrint = New System.Windows.Forms.Button()
        Me.ButtonINVO_YM = New System.Windows.Forms.Button()
        Me.TextBoxBAN = New System.Windows.Forms.TextBox()
        Me.TextBoxLOSN = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TextBoxBAN_NM = New System.Windows.Forms.TextBox()
        Me.TextBoxInv61 = New System.Windows.Forms.TextBox()
        Me.TextBoxInv60 = New System.Windows.Forms.TextBox()
        Me.TextBoxInv23 = New System.Windows.Forms.TextBox()
        Me.TextBoxInv33 = New System.Windows.Forms.TextBox()
        Me.TextBoxInv31 = New System.Windows.Forms.TextBox()
        Me.TextBoxInv30 = New System.Windows.Forms.TextBox()
        Me.TextBoxInv21 = New System.Windows.Forms.TextBox()
        Me.TextBoxInv20 = New System.Windows.Forms.TextBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBoxINVO_YM = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.TextBoxInv20c = New System.Windows.Forms.TextBox()
        Me.TextBoxInv21c = New System.Windows.Forms.TextBox()
        Me.TextBoxInv30c = New System.Windows.Forms.TextBox()
        Me.TextBoxInv31c = New System.Windows.Forms.TextBox()
        Me.TextBoxInv33c = New System.Windows.Forms.TextBox()
        Me.TextBoxInv23c = New System.Windows.Forms.TextBox()
        Me.TextBoxInv60c = New System.Windows.Forms.TextBox()
        Me.TextBoxInv61c = New System.Windows.Forms.TextBox()
        Me.TextBoxInvTotal = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.ButtonStamp = New System.Windows.Forms.Button()
        Me.PrintPreviewDialog2 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDocument2 = New System.Drawing.Printing.PrintDocument()
        Me.TextBoxRowIndex = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PrintDocument3 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog3 = New System.Windows.Forms.PrintPreviewDialog()
        Me.PrintDialog2 = New System.Windows.Forms.PrintDialog()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ButtonCreate
        '
        Me.ButtonCreate.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonCreate.Location = New System.Drawing.Point(2, 23)
        Me.ButtonCreate.Name = "ButtonCreate"
        Me.ButtonCreate.Size = New System.Drawing.Size(107, 36)
        Me.ButtonCreate.TabIndex = 2
        Me.ButtonCreate.Text = "開新檔案"
        Me.ButtonCreate.UseVisualStyleBackColor = True
        '
        'TextBoxAGT_CD
        '
        Me.TextBoxAGT_CD.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxAGT_CD.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxAGT_CD.Location = New System.Drawing.Point(706, 28)
        Me.TextBoxAGT_CD.MaxLength = 10
        Me.TextBoxAGT_CD.Name = "TextBoxAGT_CD"
        Me.TextBoxAGT_CD.Size = New System.Drawing.Size(118, 30)
        Me.TextBoxAGT_CD.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label1.Location = New System.Drawing.Point(97, 699)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 19)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "合 計："
        '
        'ButtonRead
        '
        Me.ButtonRead.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonRead.Location = New System.Drawing.Point(108, 23)
        Me.ButtonRead.Name = "ButtonRead"
        Me.ButtonRead.Size = New System.Drawing.Size(76, 36)
        Me.ButtonRead.TabIndex = 3
        Me.ButtonRead.Text = "匯入"
        Me.ButtonRead.UseVisualStyleBackColor = True
        '
        'ButtonSave
        '
        Me.ButtonSave.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonSave.Location = New System.Drawing.Point(183, 23)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(84, 36)
        Me.ButtonSave.TabIndex = 4
        Me.ButtonSave.Text = "存檔"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ButtonIns
        '
        Me.ButtonIns.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonIns.Location = New System.Drawing.Point(266, 23)
        Me.ButtonIns.Name = "ButtonIns"
        Me.ButtonIns.Size = New System.Drawing.Size(83, 36)
        Me.ButtonIns.TabIndex = 5
        Me.ButtonIns.Text = "插入列"
        Me.ButtonIns.UseVisualStyleBackColor = True
        '
        'ButtonDel
        '
        Me.ButtonDel.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonDel.Location = New System.Drawing.Point(348, 23)
        Me.ButtonDel.Name = "ButtonDel"
        Me.ButtonDel.Size = New System.Drawing.Size(83, 36)
        Me.ButtonDel.TabIndex = 6
        Me.ButtonDel.Text = "刪除列"
        Me.ButtonDel.UseVisualStyleBackColor = True
        '
        'ButtonQuery
        '
        Me.ButtonQuery.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonQuery.Location = New System.Drawing.Point(430, 23)
        Me.ButtonQuery.Name = "ButtonQuery"
        Me.ButtonQuery.Size = New System.Drawing.Size(72, 36)
        Me.ButtonQuery.TabIndex = 7
        Me.ButtonQuery.Text = "搜尋"
        Me.ButtonQuery.UseVisualStyleBackColor = True
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonPrint.Location = New System.Drawing.Point(501, 23)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(73, 36)
        Me.ButtonPrint.TabIndex = 8
        Me.ButtonPrint.Text = "列印"
        Me.ButtonPrint.UseVisualStyleBackColor = True
        '
        'ButtonINVO_YM
        '
        Me.ButtonINVO_YM.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonINVO_YM.Location = New System.Drawing.Point(573, 23)
        Me.ButtonINVO_YM.Name = "ButtonINVO_YM"
        Me.ButtonINVO_YM.Size = New System.Drawing.Size(73, 36)
        Me.ButtonINVO_YM.TabIndex = 9
        Me.ButtonINVO_YM.Text = "期別"
        Me.ButtonINVO_YM.UseVisualStyleBackColor = True
        '
        'TextBoxBAN
        '
        Me.TextBoxBAN.Enabled = False
        Me.TextBoxBAN.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxBAN.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxBAN.Location = New System.Drawing.Point(2, 3)
        Me.TextBoxBAN.MaxLength = 8
        Me.TextBoxBAN.Name = "TextBoxBAN"
        Me.TextBoxBAN.Size = New System.Drawing.Size(85, 30)
        Me.TextBoxBAN.TabIndex = 11
        '
        'TextBoxLOSN
        '
        Me.TextBoxLOSN.Enabled = False
        Me.TextBoxLOSN.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxLOSN.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxLOSN.Location = New System.Drawing.Point(87, 3)
        Me.TextBoxLOSN.MaxLength = 9
        Me.TextBoxLOSN.Name = "TextBoxLOSN"
        Me.TextBoxLOSN.Size = New System.Drawing.Size(95, 30)
        Me.TextBoxLOSN.TabIndex = 12
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.TextBoxBAN_NM)
        Me.Panel1.Controls.Add(Me.TextBoxInv61)
        Me.Panel1.Controls.Add(Me.TextBoxInv60)
        Me.Panel1.Controls.Add(Me.TextBoxInv23)
        Me.Panel1.Controls.Add(Me.TextBoxInv33)
        Me.Panel1.Controls.Add(Me.TextBoxInv31)
        Me.Panel1.Controls.Add(Me.TextBoxInv30)
        Me.Panel1.Controls.Add(Me.TextBoxInv21)
        Me.Panel1.Controls.Add(Me.TextBoxInv20)
        Me.Panel1.Controls.Add(Me.TextBoxBAN)
        Me.Panel1.Controls.Add(Me.TextBoxLOSN)
        Me.Panel1.Location = New System.Drawing.Point(2, 65)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1024, 44)
        Me.Panel1.TabIndex = 13
        '
        'TextBoxBAN_NM
        '
        Me.TextBoxBAN_NM.Enabled = False
        Me.TextBoxBAN_NM.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxBAN_NM.Location = New System.Drawing.Point(582, 3)
        Me.TextBoxBAN_NM.MaxLength = 42
        Me.TextBoxBAN_NM.Name = "TextBoxBAN_NM"
        Me.TextBoxBAN_NM.Size = New System.Drawing.Size(431, 30)
        Me.TextBoxBAN_NM.TabIndex = 21
        '
        'TextBoxInv61
        '
        Me.TextBoxInv61.Enabled = False
        Me.TextBoxInv61.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv61.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxInv61.Location = New System.Drawing.Point(532, 3)
        Me.TextBoxInv61.MaxLength = 4
        Me.TextBoxInv61.Name = "TextBoxInv61"
        Me.TextBoxInv61.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv61.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv61.TabIndex = 20
        '
        'TextBoxInv60
        '
        Me.TextBoxInv60.Enabled = False
        Me.TextBoxInv60.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv60.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxInv60.Location = New System.Drawing.Point(482, 3)
        Me.TextBoxInv60.MaxLength = 4
        Me.TextBoxInv60.Name = "TextBoxInv60"
        Me.TextBoxInv60.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv60.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv60.TabIndex = 19
        '
        'TextBoxInv23
        '
        Me.TextBoxInv23.Enabled = False
        Me.TextBoxInv23.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv23.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxInv23.Location = New System.Drawing.Point(432, 3)
        Me.TextBoxInv23.MaxLength = 4
        Me.TextBoxInv23.Name = "TextBoxInv23"
        Me.TextBoxInv23.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv23.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv23.TabIndex = 18
        '
        'TextBoxInv33
        '
        Me.TextBoxInv33.Enabled = False
        Me.TextBoxInv33.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv33.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxInv33.Location = New System.Drawing.Point(382, 3)
        Me.TextBoxInv33.MaxLength = 4
        Me.TextBoxInv33.Name = "TextBoxInv33"
        Me.TextBoxInv33.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv33.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv33.TabIndex = 17
        '
        'TextBoxInv31
        '
        Me.TextBoxInv31.Enabled = False
        Me.TextBoxInv31.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv31.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxInv31.Location = New System.Drawing.Point(332, 3)
        Me.TextBoxInv31.MaxLength = 4
        Me.TextBoxInv31.Name = "TextBoxInv31"
        Me.TextBoxInv31.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv31.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv31.TabIndex = 16
        '
        'TextBoxInv30
        '
        Me.TextBoxInv30.Enabled = False
        Me.TextBoxInv30.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv30.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxInv30.Location = New System.Drawing.Point(282, 3)
        Me.TextBoxInv30.MaxLength = 4
        Me.TextBoxInv30.Name = "TextBoxInv30"
        Me.TextBoxInv30.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv30.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv30.TabIndex = 15
        '
        'TextBoxInv21
        '
        Me.TextBoxInv21.Enabled = False
        Me.TextBoxInv21.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv21.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxInv21.Location = New System.Drawing.Point(232, 3)
        Me.TextBoxInv21.MaxLength = 4
        Me.TextBoxInv21.Name = "TextBoxInv21"
        Me.TextBoxInv21.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv21.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv21.TabIndex = 14
        '
        'TextBoxInv20
        '
        Me.TextBoxInv20.Enabled = False
        Me.TextBoxInv20.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv20.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxInv20.Location = New System.Drawing.Point(182, 3)
        Me.TextBoxInv20.MaxLength = 4
        Me.TextBoxInv20.Name = "TextBoxInv20"
        Me.TextBoxInv20.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv20.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv20.TabIndex = 13
        '
        'ListBox1
        '
        Me.ListBox1.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 19
        Me.ListBox1.Location = New System.Drawing.Point(3, 133)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(1040, 536)
        Me.ListBox1.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(709, 19)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "統一編號 稅籍編號 二聯 二副 三聯 三副 特種 二收 三收 三收副 營業人名稱"
        '
        'TextBoxINVO_YM
        '
        Me.TextBoxINVO_YM.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxINVO_YM.ImeMode = System.Windows.Forms.ImeMode.Alpha
        Me.TextBoxINVO_YM.Location = New System.Drawing.Point(658, 28)
        Me.TextBoxINVO_YM.MaxLength = 2
        Me.TextBoxINVO_YM.Name = "TextBoxINVO_YM"
        Me.TextBoxINVO_YM.Size = New System.Drawing.Size(33, 30)
        Me.TextBoxINVO_YM.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("標楷體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label3.Location = New System.Drawing.Point(703, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "購買人代號"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("標楷體", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label4.Location = New System.Drawing.Point(656, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "期別"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(9, 679)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(96, 17)
        Me.CheckBox1.TabIndex = 19
        Me.CheckBox1.TabStop = False
        Me.CheckBox1.Text = "A4格式列印"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.AllowSomePages = True
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDocument1
        '
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'TextBoxInv20c
        '
        Me.TextBoxInv20c.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv20c.Location = New System.Drawing.Point(181, 688)
        Me.TextBoxInv20c.Name = "TextBoxInv20c"
        Me.TextBoxInv20c.ReadOnly = True
        Me.TextBoxInv20c.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv20c.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv20c.TabIndex = 21
        Me.TextBoxInv20c.TabStop = False
        '
        'TextBoxInv21c
        '
        Me.TextBoxInv21c.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv21c.Location = New System.Drawing.Point(232, 688)
        Me.TextBoxInv21c.Name = "TextBoxInv21c"
        Me.TextBoxInv21c.ReadOnly = True
        Me.TextBoxInv21c.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv21c.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv21c.TabIndex = 22
        Me.TextBoxInv21c.TabStop = False
        '
        'TextBoxInv30c
        '
        Me.TextBoxInv30c.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv30c.Location = New System.Drawing.Point(283, 688)
        Me.TextBoxInv30c.Name = "TextBoxInv30c"
        Me.TextBoxInv30c.ReadOnly = True
        Me.TextBoxInv30c.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv30c.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv30c.TabIndex = 23
        Me.TextBoxInv30c.TabStop = False
        '
        'TextBoxInv31c
        '
        Me.TextBoxInv31c.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv31c.Location = New System.Drawing.Point(334, 688)
        Me.TextBoxInv31c.Name = "TextBoxInv31c"
        Me.TextBoxInv31c.ReadOnly = True
        Me.TextBoxInv31c.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv31c.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv31c.TabIndex = 24
        Me.TextBoxInv31c.TabStop = False
        '
        'TextBoxInv33c
        '
        Me.TextBoxInv33c.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv33c.Location = New System.Drawing.Point(385, 688)
        Me.TextBoxInv33c.Name = "TextBoxInv33c"
        Me.TextBoxInv33c.ReadOnly = True
        Me.TextBoxInv33c.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv33c.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv33c.TabIndex = 25
        Me.TextBoxInv33c.TabStop = False
        '
        'TextBoxInv23c
        '
        Me.TextBoxInv23c.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv23c.Location = New System.Drawing.Point(435, 688)
        Me.TextBoxInv23c.Name = "TextBoxInv23c"
        Me.TextBoxInv23c.ReadOnly = True
        Me.TextBoxInv23c.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv23c.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv23c.TabIndex = 26
        Me.TextBoxInv23c.TabStop = False
        '
        'TextBoxInv60c
        '
        Me.TextBoxInv60c.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv60c.Location = New System.Drawing.Point(486, 688)
        Me.TextBoxInv60c.Name = "TextBoxInv60c"
        Me.TextBoxInv60c.ReadOnly = True
        Me.TextBoxInv60c.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv60c.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv60c.TabIndex = 27
        Me.TextBoxInv60c.TabStop = False
        '
        'TextBoxInv61c
        '
        Me.TextBoxInv61c.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInv61c.Location = New System.Drawing.Point(535, 688)
        Me.TextBoxInv61c.Name = "TextBoxInv61c"
        Me.TextBoxInv61c.ReadOnly = True
        Me.TextBoxInv61c.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInv61c.Size = New System.Drawing.Size(50, 30)
        Me.TextBoxInv61c.TabIndex = 28
        Me.TextBoxInv61c.TabStop = False
        '
        'TextBoxInvTotal
        '
        Me.TextBoxInvTotal.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TextBoxInvTotal.Location = New System.Drawing.Point(735, 688)
        Me.TextBoxInvTotal.Name = "TextBoxInvTotal"
        Me.TextBoxInvTotal.ReadOnly = True
        Me.TextBoxInvTotal.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TextBoxInvTotal.Size = New System.Drawing.Size(65, 30)
        Me.TextBoxInvTotal.TabIndex = 29
        Me.TextBoxInvTotal.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.Location = New System.Drawing.Point(620, 699)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 19)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "營業人數："
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(844, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(182, 49)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 31
        Me.PictureBox1.TabStop = False
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'ButtonExit
        '
        Me.ButtonExit.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonExit.Location = New System.Drawing.Point(961, 683)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(82, 36)
        Me.ButtonExit.TabIndex = 32
        Me.ButtonExit.Text = "離開"
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'ButtonStamp
        '
        Me.ButtonStamp.Font = New System.Drawing.Font("標楷體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ButtonStamp.Location = New System.Drawing.Point(806, 683)
        Me.ButtonStamp.Name = "ButtonStamp"
        Me.ButtonStamp.Size = New System.Drawing.Size(157, 36)
        Me.ButtonStamp.TabIndex = 33
        Me.ButtonStamp.Text = "列印發票專用章"
        Me.ButtonStamp.UseVisualStyleBackColor = True
        Me.ButtonStamp.Visible = False
        '
        'PrintPreviewDialog2
        '
        Me.PrintPreviewDialog2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog2.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog2.Document = Me.PrintDocument2
        Me.PrintPreviewDialog2.Enabled = True
        Me.PrintPreviewDialog2.Icon = CType(resources.GetObject("PrintPreviewDialog2.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog2.Name = "PrintPreviewDialog2"
        Me.PrintPreviewDialog2.Visible = False
        '
        'PrintDocument2
        '
        '
        'TextBoxRowIndex
        '
        Me.TextBoxRowIndex.Location = New System.Drawing.Point(12, 701)
        Me.TextBoxRowIndex.Name = "TextBoxRowIndex"
        Me.TextBoxRowIndex.Size = New System.Drawing.Size(65, 23)
        Me.TextBoxRowIndex.TabIndex = 34
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(261, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 35
        Me.Button1.TabStop = False
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'PrintDocument3
        '
        '
        'PrintPreviewDialog3
        '
        Me.PrintPreviewDialog3.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog3.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog3.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog3.Document = Me.PrintDocument3
        Me.PrintPreviewDialog3.Enabled = True
        Me.PrintPreviewDialog3.Icon = CType(resources.GetObject("PrintPreviewDialog3.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog3.Name = "PrintPreviewDialog3"
        Me.PrintPreviewDialog3.Visible = False
        '
        'PrintDialog2
        '
        Me.PrintDialog2.AllowSomePages = True
        Me.PrintDialog2.Document = Me.PrintDocument2
        Me.PrintDialog2.UseEXDialog = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(447, 4)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(173, 17)
        Me.CheckBox8.TabIndex = 36
        Me.CheckBox8.Text = "購買人代號欄位大小=10"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1047, 729)
        Me.Controls.Add(Me.CheckBox8)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBoxRowIndex)
        Me.Controls.Add(Me.ButtonStamp)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TextBoxInvTotal)
        Me.Controls.Add(Me.TextBoxInv61c)
        Me.Controls.Add(Me.TextBoxInv60c)
        Me.Controls.Add(Me.TextBoxInv23c)
        Me.Controls.Add(Me.TextBoxInv33c)
        Me.Controls.Add(Me.TextBoxInv31c)
        Me.Controls.Add(Me.TextBoxInv30c)
        Me.Controls.Add(Me.TextBoxInv21c)
        Me.Controls.Add(Me.TextBoxInv20c)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TextBoxINVO_YM)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ButtonINVO_YM)
        Me.Controls.Add(Me.ButtonPrint)
        Me.Controls.Add(Me.ButtonQuery)
        Me.Controls.Add(Me.ButtonDel)
        Me.Controls.Add(Me.ButtonIns)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonRead)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TextBoxAGT_CD)
        Me.Controls.Add(Me.ButtonCreate)
        Me.Font = New System.Drawing.Font("標楷體", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "發票大量預購轉檔程式 HY0009 20210331-1210"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ButtonCreate As System.Windows.Forms.Button
    Friend WithEvents TextBoxAGT_CD As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonRead As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonIns As System.Windows.Forms.Button
    Friend WithEvents ButtonDel As System.Windows.Forms.Button
    Friend WithEvents ButtonQuery As System.Windows.Forms.Button
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents ButtonINVO_YM As System.Windows.Forms.Button
    Friend WithEvents TextBoxLOSN As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBAN As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TextBoxInv20 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxBAN_NM As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv61 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv60 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv23 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv33 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv31 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv30 As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv21 As System.Windows.Forms.TextBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxINVO_YM As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents TextBoxInv20c As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv21c As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv30c As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv31c As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv33c As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv23c As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv60c As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInv61c As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxInvTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents ButtonExit As Button
    Friend WithEvents ButtonStamp As Button
    Friend WithEvents PrintPreviewDialog2 As PrintPreviewDialog
    Friend WithEvents PrintDocument2 As Drawing.Printing.PrintDocument
    Friend WithEvents TextBoxRowIndex As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents PrintDocument3 As Drawing.Printing.PrintDocument
    Friend WithEvents PrintPreviewDialog3 As PrintPreviewDialog
    Friend WithEvents PrintDialog2 As PrintDialog
    Friend WithEvents CheckBox8 As CheckBox
End Class
