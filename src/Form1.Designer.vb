<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.tbByteMJString = New System.Windows.Forms.TextBox()
        Me.tbByteUTF8Number = New System.Windows.Forms.TextBox()
        Me.btStringToUTF8Num = New System.Windows.Forms.Button()
        Me.btUTF8NumToString = New System.Windows.Forms.Button()
        Me.btAllClaer = New System.Windows.Forms.Button()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.btMJNumberUCSConvert = New System.Windows.Forms.Button()
        Me.btMJStringConvert = New System.Windows.Forms.Button()
        Me.tbMJString = New System.Windows.Forms.TextBox()
        Me.btMJNumberClear = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbUCS = New System.Windows.Forms.TextBox()
        Me.btMJStringClear = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbMJNumber = New System.Windows.Forms.TextBox()
        Me.btUnicodeClear = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.llbVersion = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbSelectRange = New System.Windows.Forms.Label()
        Me.btExcelSaveFileDialog = New System.Windows.Forms.Button()
        Me.btExcelOpenFileDialog = New System.Windows.Forms.Button()
        Me.btExcelMJConvertContinue = New System.Windows.Forms.Button()
        Me.btExcelMJConvert = New System.Windows.Forms.Button()
        Me.cbFormSize = New System.Windows.Forms.CheckBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btAppExit = New System.Windows.Forms.Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbByteMJString
        '
        Me.tbByteMJString.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbByteMJString.Location = New System.Drawing.Point(614, 1049)
        Me.tbByteMJString.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbByteMJString.Name = "tbByteMJString"
        Me.tbByteMJString.Size = New System.Drawing.Size(58, 32)
        Me.tbByteMJString.TabIndex = 89
        Me.tbByteMJString.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tbByteUTF8Number
        '
        Me.tbByteUTF8Number.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbByteUTF8Number.Location = New System.Drawing.Point(680, 1049)
        Me.tbByteUTF8Number.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbByteUTF8Number.Name = "tbByteUTF8Number"
        Me.tbByteUTF8Number.Size = New System.Drawing.Size(58, 32)
        Me.tbByteUTF8Number.TabIndex = 91
        Me.tbByteUTF8Number.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btStringToUTF8Num
        '
        Me.btStringToUTF8Num.Image = CType(resources.GetObject("btStringToUTF8Num.Image"), System.Drawing.Image)
        Me.btStringToUTF8Num.Location = New System.Drawing.Point(238, 1049)
        Me.btStringToUTF8Num.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btStringToUTF8Num.Name = "btStringToUTF8Num"
        Me.btStringToUTF8Num.Size = New System.Drawing.Size(98, 73)
        Me.btStringToUTF8Num.TabIndex = 104
        Me.btStringToUTF8Num.UseVisualStyleBackColor = True
        '
        'btUTF8NumToString
        '
        Me.btUTF8NumToString.Image = CType(resources.GetObject("btUTF8NumToString.Image"), System.Drawing.Image)
        Me.btUTF8NumToString.Location = New System.Drawing.Point(344, 1049)
        Me.btUTF8NumToString.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btUTF8NumToString.Name = "btUTF8NumToString"
        Me.btUTF8NumToString.Size = New System.Drawing.Size(98, 73)
        Me.btUTF8NumToString.TabIndex = 105
        Me.btUTF8NumToString.UseVisualStyleBackColor = True
        '
        'btAllClaer
        '
        Me.btAllClaer.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btAllClaer.Location = New System.Drawing.Point(499, 1049)
        Me.btAllClaer.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btAllClaer.Name = "btAllClaer"
        Me.btAllClaer.Size = New System.Drawing.Size(75, 49)
        Me.btAllClaer.TabIndex = 106
        Me.btAllClaer.Text = "クリア"
        Me.btAllClaer.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(746, 1049)
        Me.TextBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(58, 32)
        Me.TextBox1.TabIndex = 152
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.btMJNumberUCSConvert)
        Me.GroupBox2.Controls.Add(Me.btMJStringConvert)
        Me.GroupBox2.Controls.Add(Me.tbMJString)
        Me.GroupBox2.Controls.Add(Me.btMJNumberClear)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.tbUCS)
        Me.GroupBox2.Controls.Add(Me.btMJStringClear)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.tbMJNumber)
        Me.GroupBox2.Controls.Add(Me.btUnicodeClear)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(10, 114)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(662, 240)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "MJ文字変換"
        '
        'btMJNumberUCSConvert
        '
        Me.btMJNumberUCSConvert.Image = CType(resources.GetObject("btMJNumberUCSConvert.Image"), System.Drawing.Image)
        Me.btMJNumberUCSConvert.Location = New System.Drawing.Point(309, 95)
        Me.btMJNumberUCSConvert.Name = "btMJNumberUCSConvert"
        Me.btMJNumberUCSConvert.Size = New System.Drawing.Size(60, 40)
        Me.btMJNumberUCSConvert.TabIndex = 4
        Me.btMJNumberUCSConvert.UseVisualStyleBackColor = True
        '
        'btMJStringConvert
        '
        Me.btMJStringConvert.Image = CType(resources.GetObject("btMJStringConvert.Image"), System.Drawing.Image)
        Me.btMJStringConvert.Location = New System.Drawing.Point(243, 95)
        Me.btMJStringConvert.Name = "btMJStringConvert"
        Me.btMJStringConvert.Size = New System.Drawing.Size(60, 40)
        Me.btMJStringConvert.TabIndex = 3
        Me.btMJStringConvert.UseVisualStyleBackColor = True
        '
        'tbMJString
        '
        Me.tbMJString.Font = New System.Drawing.Font("IPAmj明朝", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbMJString.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.tbMJString.Location = New System.Drawing.Point(15, 44)
        Me.tbMJString.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbMJString.Name = "tbMJString"
        Me.tbMJString.Size = New System.Drawing.Size(590, 48)
        Me.tbMJString.TabIndex = 0
        Me.tbMJString.Text = ""
        '
        'btMJNumberClear
        '
        Me.btMJNumberClear.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btMJNumberClear.Location = New System.Drawing.Point(609, 151)
        Me.btMJNumberClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btMJNumberClear.Name = "btMJNumberClear"
        Me.btMJNumberClear.Size = New System.Drawing.Size(33, 30)
        Me.btMJNumberClear.TabIndex = 6
        Me.btMJNumberClear.Text = "×"
        Me.btMJNumberClear.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 23)
        Me.Label1.TabIndex = 68
        Me.Label1.Text = "文字列 (人名・地名等)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label1.UseMnemonic = False
        '
        'tbUCS
        '
        Me.tbUCS.Font = New System.Drawing.Font("IPAmj明朝", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbUCS.Location = New System.Drawing.Point(15, 200)
        Me.tbUCS.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbUCS.Name = "tbUCS"
        Me.tbUCS.Size = New System.Drawing.Size(590, 30)
        Me.tbUCS.TabIndex = 2
        '
        'btMJStringClear
        '
        Me.btMJStringClear.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btMJStringClear.Location = New System.Drawing.Point(609, 48)
        Me.btMJStringClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btMJStringClear.Name = "btMJStringClear"
        Me.btMJStringClear.Size = New System.Drawing.Size(33, 30)
        Me.btMJStringClear.TabIndex = 5
        Me.btMJStringClear.Text = "×"
        Me.btMJStringClear.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(18, 134)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 23)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "MJ文字図形名"
        '
        'tbMJNumber
        '
        Me.tbMJNumber.Font = New System.Drawing.Font("IPAmj明朝", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tbMJNumber.Location = New System.Drawing.Point(15, 154)
        Me.tbMJNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tbMJNumber.Name = "tbMJNumber"
        Me.tbMJNumber.Size = New System.Drawing.Size(590, 30)
        Me.tbMJNumber.TabIndex = 1
        '
        'btUnicodeClear
        '
        Me.btUnicodeClear.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btUnicodeClear.Location = New System.Drawing.Point(609, 196)
        Me.btUnicodeClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btUnicodeClear.Name = "btUnicodeClear"
        Me.btUnicodeClear.Size = New System.Drawing.Size(33, 30)
        Me.btUnicodeClear.TabIndex = 7
        Me.btUnicodeClear.Text = "×"
        Me.btUnicodeClear.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(18, 180)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 23)
        Me.Label4.TabIndex = 100
        Me.Label4.Text = "UCS"
        '
        'llbVersion
        '
        Me.llbVersion.AutoSize = True
        Me.llbVersion.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.llbVersion.Location = New System.Drawing.Point(565, 43)
        Me.llbVersion.Name = "llbVersion"
        Me.llbVersion.Size = New System.Drawing.Size(108, 21)
        Me.llbVersion.TabIndex = 2
        Me.llbVersion.TabStop = True
        Me.llbVersion.Text = "バージョン情報"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.lbSelectRange)
        Me.GroupBox1.Controls.Add(Me.btExcelSaveFileDialog)
        Me.GroupBox1.Controls.Add(Me.btExcelOpenFileDialog)
        Me.GroupBox1.Controls.Add(Me.btExcelMJConvertContinue)
        Me.GroupBox1.Controls.Add(Me.btExcelMJConvert)
        Me.GroupBox1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(10, 8)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(435, 94)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Excel MJ文字変換"
        '
        'lbSelectRange
        '
        Me.lbSelectRange.AutoSize = True
        Me.lbSelectRange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lbSelectRange.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbSelectRange.Location = New System.Drawing.Point(115, 41)
        Me.lbSelectRange.Name = "lbSelectRange"
        Me.lbSelectRange.Size = New System.Drawing.Size(35, 23)
        Me.lbSelectRange.TabIndex = 7
        Me.lbSelectRange.Text = "     "
        '
        'btExcelSaveFileDialog
        '
        Me.btExcelSaveFileDialog.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btExcelSaveFileDialog.Location = New System.Drawing.Point(340, 35)
        Me.btExcelSaveFileDialog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btExcelSaveFileDialog.Name = "btExcelSaveFileDialog"
        Me.btExcelSaveFileDialog.Size = New System.Drawing.Size(55, 30)
        Me.btExcelSaveFileDialog.TabIndex = 6
        Me.btExcelSaveFileDialog.Text = "閉じる"
        Me.btExcelSaveFileDialog.UseVisualStyleBackColor = True
        '
        'btExcelOpenFileDialog
        '
        Me.btExcelOpenFileDialog.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btExcelOpenFileDialog.Location = New System.Drawing.Point(37, 35)
        Me.btExcelOpenFileDialog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btExcelOpenFileDialog.Name = "btExcelOpenFileDialog"
        Me.btExcelOpenFileDialog.Size = New System.Drawing.Size(55, 30)
        Me.btExcelOpenFileDialog.TabIndex = 5
        Me.btExcelOpenFileDialog.Text = "開く"
        Me.btExcelOpenFileDialog.UseVisualStyleBackColor = True
        '
        'btExcelMJConvertContinue
        '
        Me.btExcelMJConvertContinue.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btExcelMJConvertContinue.Location = New System.Drawing.Point(218, 35)
        Me.btExcelMJConvertContinue.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btExcelMJConvertContinue.Name = "btExcelMJConvertContinue"
        Me.btExcelMJConvertContinue.Size = New System.Drawing.Size(70, 30)
        Me.btExcelMJConvertContinue.TabIndex = 2
        Me.btExcelMJConvertContinue.Text = "連続変換"
        Me.btExcelMJConvertContinue.UseVisualStyleBackColor = True
        '
        'btExcelMJConvert
        '
        Me.btExcelMJConvert.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btExcelMJConvert.Location = New System.Drawing.Point(147, 35)
        Me.btExcelMJConvert.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btExcelMJConvert.Name = "btExcelMJConvert"
        Me.btExcelMJConvert.Size = New System.Drawing.Size(70, 30)
        Me.btExcelMJConvert.TabIndex = 1
        Me.btExcelMJConvert.Text = "変換"
        Me.btExcelMJConvert.UseVisualStyleBackColor = True
        '
        'cbFormSize
        '
        Me.cbFormSize.AutoSize = True
        Me.cbFormSize.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbFormSize.Checked = True
        Me.cbFormSize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbFormSize.ForeColor = System.Drawing.Color.Black
        Me.cbFormSize.Location = New System.Drawing.Point(600, 64)
        Me.cbFormSize.Name = "cbFormSize"
        Me.cbFormSize.Size = New System.Drawing.Size(18, 17)
        Me.cbFormSize.TabIndex = 3
        Me.cbFormSize.UseVisualStyleBackColor = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btAppExit
        '
        Me.btAppExit.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btAppExit.Location = New System.Drawing.Point(483, 43)
        Me.btAppExit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btAppExit.Name = "btAppExit"
        Me.btAppExit.Size = New System.Drawing.Size(55, 30)
        Me.btAppExit.TabIndex = 1
        Me.btAppExit.Text = "終了"
        Me.btAppExit.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(10.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 361)
        Me.Controls.Add(Me.btAppExit)
        Me.Controls.Add(Me.cbFormSize)
        Me.Controls.Add(Me.llbVersion)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btStringToUTF8Num)
        Me.Controls.Add(Me.btUTF8NumToString)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.tbByteUTF8Number)
        Me.Controls.Add(Me.btAllClaer)
        Me.Controls.Add(Me.tbByteMJString)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "MJ文字変換 1.10"
        Me.TopMost = True
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbByteMJString As System.Windows.Forms.TextBox
    Friend WithEvents tbByteUTF8Number As System.Windows.Forms.TextBox
    Friend WithEvents btStringToUTF8Num As System.Windows.Forms.Button
    Friend WithEvents btUTF8NumToString As System.Windows.Forms.Button
    Friend WithEvents btAllClaer As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btUnicodeClear As System.Windows.Forms.Button
    Friend WithEvents tbUCS As System.Windows.Forms.TextBox
    Friend WithEvents btMJNumberClear As System.Windows.Forms.Button
    Friend WithEvents btMJStringClear As System.Windows.Forms.Button
    Friend WithEvents tbMJString As System.Windows.Forms.TextBox
    Friend WithEvents tbMJNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents llbVersion As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btExcelMJConvertContinue As System.Windows.Forms.Button
    Friend WithEvents btExcelMJConvert As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cbFormSize As System.Windows.Forms.CheckBox
    Friend WithEvents btMJNumberUCSConvert As System.Windows.Forms.Button
    Friend WithEvents btMJStringConvert As System.Windows.Forms.Button
    Friend WithEvents btAppExit As System.Windows.Forms.Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btExcelSaveFileDialog As System.Windows.Forms.Button
    Friend WithEvents btExcelOpenFileDialog As System.Windows.Forms.Button
    Friend WithEvents lbSelectRange As System.Windows.Forms.Label
End Class
