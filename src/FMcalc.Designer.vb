<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMcalc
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FMcalc))
        Me.txtDisplay = New System.Windows.Forms.TextBox()
        Me.btn7 = New System.Windows.Forms.Button()
        Me.btn6 = New System.Windows.Forms.Button()
        Me.btn5 = New System.Windows.Forms.Button()
        Me.btn8 = New System.Windows.Forms.Button()
        Me.btn9 = New System.Windows.Forms.Button()
        Me.btn4 = New System.Windows.Forms.Button()
        Me.btn3 = New System.Windows.Forms.Button()
        Me.btn2 = New System.Windows.Forms.Button()
        Me.btn1 = New System.Windows.Forms.Button()
        Me.btnPoint = New System.Windows.Forms.Button()
        Me.btn0 = New System.Windows.Forms.Button()
        Me.btnMultiply = New System.Windows.Forms.Button()
        Me.btnsm = New System.Windows.Forms.Button()
        Me.btnExe = New System.Windows.Forms.Button()
        Me.btnPlus = New System.Windows.Forms.Button()
        Me.btnLeft = New System.Windows.Forms.Button()
        Me.btnMinus = New System.Windows.Forms.Button()
        Me.btnRight = New System.Windows.Forms.Button()
        Me.btnDivide = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnOFF = New System.Windows.Forms.Button()
        Me.btnAc = New System.Windows.Forms.Button()
        Me.btnFblacket = New System.Windows.Forms.Button()
        Me.btnBblacket = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDisplay
        '
        Me.txtDisplay.BackColor = System.Drawing.Color.Black
        Me.txtDisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDisplay.Font = New System.Drawing.Font("HGSｺﾞｼｯｸE", 14.0!)
        Me.txtDisplay.ForeColor = System.Drawing.Color.White
        Me.txtDisplay.Location = New System.Drawing.Point(12, 12)
        Me.txtDisplay.Multiline = True
        Me.txtDisplay.Name = "txtDisplay"
        Me.txtDisplay.Size = New System.Drawing.Size(294, 201)
        Me.txtDisplay.TabIndex = 28
        '
        'btn7
        '
        Me.btn7.BackColor = System.Drawing.Color.Black
        Me.btn7.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn7.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn7.Location = New System.Drawing.Point(7, 60)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(58, 33)
        Me.btn7.TabIndex = 0
        Me.btn7.Text = "7"
        Me.btn7.UseVisualStyleBackColor = False
        '
        'btn6
        '
        Me.btn6.BackColor = System.Drawing.Color.Black
        Me.btn6.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn6.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn6.Location = New System.Drawing.Point(154, 103)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(58, 33)
        Me.btn6.TabIndex = 3
        Me.btn6.Text = "6"
        Me.btn6.UseVisualStyleBackColor = False
        '
        'btn5
        '
        Me.btn5.BackColor = System.Drawing.Color.Black
        Me.btn5.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn5.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn5.Location = New System.Drawing.Point(81, 103)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(58, 33)
        Me.btn5.TabIndex = 2
        Me.btn5.Text = "5"
        Me.btn5.UseVisualStyleBackColor = False
        '
        'btn8
        '
        Me.btn8.BackColor = System.Drawing.Color.Black
        Me.btn8.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn8.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn8.Location = New System.Drawing.Point(81, 60)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(58, 33)
        Me.btn8.TabIndex = 11
        Me.btn8.Text = "8"
        Me.btn8.UseVisualStyleBackColor = False
        '
        'btn9
        '
        Me.btn9.BackColor = System.Drawing.Color.Black
        Me.btn9.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn9.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn9.Location = New System.Drawing.Point(154, 60)
        Me.btn9.Name = "btn9"
        Me.btn9.Size = New System.Drawing.Size(58, 33)
        Me.btn9.TabIndex = 10
        Me.btn9.Text = "9"
        Me.btn9.UseVisualStyleBackColor = False
        '
        'btn4
        '
        Me.btn4.BackColor = System.Drawing.Color.Black
        Me.btn4.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn4.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn4.Location = New System.Drawing.Point(7, 103)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(58, 33)
        Me.btn4.TabIndex = 1
        Me.btn4.Text = "4"
        Me.btn4.UseVisualStyleBackColor = False
        '
        'btn3
        '
        Me.btn3.BackColor = System.Drawing.Color.Black
        Me.btn3.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn3.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn3.Location = New System.Drawing.Point(154, 147)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(58, 33)
        Me.btn3.TabIndex = 6
        Me.btn3.Text = "3"
        Me.btn3.UseVisualStyleBackColor = False
        '
        'btn2
        '
        Me.btn2.BackColor = System.Drawing.Color.Black
        Me.btn2.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn2.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn2.Location = New System.Drawing.Point(81, 147)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(58, 33)
        Me.btn2.TabIndex = 5
        Me.btn2.Text = "2"
        Me.btn2.UseVisualStyleBackColor = False
        '
        'btn1
        '
        Me.btn1.BackColor = System.Drawing.Color.Black
        Me.btn1.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn1.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn1.Location = New System.Drawing.Point(7, 147)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(58, 33)
        Me.btn1.TabIndex = 4
        Me.btn1.Text = "1"
        Me.btn1.UseVisualStyleBackColor = False
        '
        'btnPoint
        '
        Me.btnPoint.BackColor = System.Drawing.Color.Black
        Me.btnPoint.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btnPoint.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnPoint.Location = New System.Drawing.Point(81, 190)
        Me.btnPoint.Name = "btnPoint"
        Me.btnPoint.Size = New System.Drawing.Size(58, 33)
        Me.btnPoint.TabIndex = 8
        Me.btnPoint.Text = "．"
        Me.btnPoint.UseVisualStyleBackColor = False
        '
        'btn0
        '
        Me.btn0.BackColor = System.Drawing.Color.Black
        Me.btn0.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btn0.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btn0.Location = New System.Drawing.Point(7, 190)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(58, 33)
        Me.btn0.TabIndex = 7
        Me.btn0.Text = "0"
        Me.btn0.UseVisualStyleBackColor = False
        '
        'btnMultiply
        '
        Me.btnMultiply.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMultiply.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btnMultiply.ForeColor = System.Drawing.Color.White
        Me.btnMultiply.Location = New System.Drawing.Point(226, 60)
        Me.btnMultiply.Name = "btnMultiply"
        Me.btnMultiply.Size = New System.Drawing.Size(58, 33)
        Me.btnMultiply.TabIndex = 14
        Me.btnMultiply.Text = "×"
        Me.btnMultiply.UseVisualStyleBackColor = False
        '
        'btnsm
        '
        Me.btnsm.BackColor = System.Drawing.Color.Black
        Me.btnsm.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btnsm.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnsm.Location = New System.Drawing.Point(154, 190)
        Me.btnsm.Name = "btnsm"
        Me.btnsm.Size = New System.Drawing.Size(58, 33)
        Me.btnsm.TabIndex = 22
        Me.btnsm.Text = "(-)"
        Me.btnsm.UseVisualStyleBackColor = False
        '
        'btnExe
        '
        Me.btnExe.BackColor = System.Drawing.Color.OrangeRed
        Me.btnExe.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btnExe.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExe.Location = New System.Drawing.Point(7, 233)
        Me.btnExe.Name = "btnExe"
        Me.btnExe.Size = New System.Drawing.Size(132, 33)
        Me.btnExe.TabIndex = 21
        Me.btnExe.Text = "＝"
        Me.btnExe.UseVisualStyleBackColor = False
        '
        'btnPlus
        '
        Me.btnPlus.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnPlus.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btnPlus.ForeColor = System.Drawing.Color.White
        Me.btnPlus.Location = New System.Drawing.Point(226, 147)
        Me.btnPlus.Name = "btnPlus"
        Me.btnPlus.Size = New System.Drawing.Size(58, 33)
        Me.btnPlus.TabIndex = 20
        Me.btnPlus.Text = "＋"
        Me.btnPlus.UseVisualStyleBackColor = False
        '
        'btnLeft
        '
        Me.btnLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnLeft.ForeColor = System.Drawing.Color.White
        Me.btnLeft.Location = New System.Drawing.Point(7, 16)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(45, 33)
        Me.btnLeft.TabIndex = 13
        Me.btnLeft.Text = "←"
        Me.btnLeft.UseVisualStyleBackColor = False
        '
        'btnMinus
        '
        Me.btnMinus.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnMinus.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btnMinus.ForeColor = System.Drawing.Color.White
        Me.btnMinus.Location = New System.Drawing.Point(226, 190)
        Me.btnMinus.Name = "btnMinus"
        Me.btnMinus.Size = New System.Drawing.Size(58, 33)
        Me.btnMinus.TabIndex = 19
        Me.btnMinus.Text = "－"
        Me.btnMinus.UseVisualStyleBackColor = False
        '
        'btnRight
        '
        Me.btnRight.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnRight.ForeColor = System.Drawing.Color.White
        Me.btnRight.Location = New System.Drawing.Point(65, 17)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(45, 32)
        Me.btnRight.TabIndex = 15
        Me.btnRight.Text = "→"
        Me.btnRight.UseVisualStyleBackColor = False
        '
        'btnDivide
        '
        Me.btnDivide.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnDivide.Font = New System.Drawing.Font("MS UI Gothic", 16.0!)
        Me.btnDivide.ForeColor = System.Drawing.Color.White
        Me.btnDivide.Location = New System.Drawing.Point(226, 103)
        Me.btnDivide.Name = "btnDivide"
        Me.btnDivide.Size = New System.Drawing.Size(58, 33)
        Me.btnDivide.TabIndex = 18
        Me.btnDivide.Text = "÷"
        Me.btnDivide.UseVisualStyleBackColor = False
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnDel.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.btnDel.ForeColor = System.Drawing.Color.Black
        Me.btnDel.Location = New System.Drawing.Point(154, 233)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(58, 33)
        Me.btnDel.TabIndex = 17
        Me.btnDel.Text = "DEL"
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnOFF
        '
        Me.btnOFF.BackColor = System.Drawing.Color.Silver
        Me.btnOFF.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.btnOFF.ForeColor = System.Drawing.Color.Black
        Me.btnOFF.Location = New System.Drawing.Point(239, 17)
        Me.btnOFF.Name = "btnOFF"
        Me.btnOFF.Size = New System.Drawing.Size(45, 33)
        Me.btnOFF.TabIndex = 28
        Me.btnOFF.Text = "OFF"
        Me.btnOFF.UseVisualStyleBackColor = False
        '
        'btnAc
        '
        Me.btnAc.BackColor = System.Drawing.Color.SpringGreen
        Me.btnAc.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.btnAc.ForeColor = System.Drawing.Color.Black
        Me.btnAc.Location = New System.Drawing.Point(226, 233)
        Me.btnAc.Name = "btnAc"
        Me.btnAc.Size = New System.Drawing.Size(58, 33)
        Me.btnAc.TabIndex = 23
        Me.btnAc.Text = "AC"
        Me.btnAc.UseVisualStyleBackColor = False
        '
        'btnFblacket
        '
        Me.btnFblacket.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnFblacket.ForeColor = System.Drawing.Color.White
        Me.btnFblacket.Location = New System.Drawing.Point(123, 17)
        Me.btnFblacket.Name = "btnFblacket"
        Me.btnFblacket.Size = New System.Drawing.Size(45, 33)
        Me.btnFblacket.TabIndex = 29
        Me.btnFblacket.Text = "("
        Me.btnFblacket.UseVisualStyleBackColor = False
        '
        'btnBblacket
        '
        Me.btnBblacket.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnBblacket.ForeColor = System.Drawing.Color.White
        Me.btnBblacket.Location = New System.Drawing.Point(182, 17)
        Me.btnBblacket.Name = "btnBblacket"
        Me.btnBblacket.Size = New System.Drawing.Size(45, 33)
        Me.btnBblacket.TabIndex = 30
        Me.btnBblacket.Text = ")"
        Me.btnBblacket.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Black
        Me.GroupBox1.Controls.Add(Me.btnBblacket)
        Me.GroupBox1.Controls.Add(Me.btnFblacket)
        Me.GroupBox1.Controls.Add(Me.btnAc)
        Me.GroupBox1.Controls.Add(Me.btnOFF)
        Me.GroupBox1.Controls.Add(Me.btnDel)
        Me.GroupBox1.Controls.Add(Me.btnDivide)
        Me.GroupBox1.Controls.Add(Me.btnRight)
        Me.GroupBox1.Controls.Add(Me.btnMinus)
        Me.GroupBox1.Controls.Add(Me.btnLeft)
        Me.GroupBox1.Controls.Add(Me.btnPlus)
        Me.GroupBox1.Controls.Add(Me.btnExe)
        Me.GroupBox1.Controls.Add(Me.btnsm)
        Me.GroupBox1.Controls.Add(Me.btnMultiply)
        Me.GroupBox1.Controls.Add(Me.btn0)
        Me.GroupBox1.Controls.Add(Me.btnPoint)
        Me.GroupBox1.Controls.Add(Me.btn1)
        Me.GroupBox1.Controls.Add(Me.btn2)
        Me.GroupBox1.Controls.Add(Me.btn3)
        Me.GroupBox1.Controls.Add(Me.btn4)
        Me.GroupBox1.Controls.Add(Me.btn9)
        Me.GroupBox1.Controls.Add(Me.btn8)
        Me.GroupBox1.Controls.Add(Me.btn5)
        Me.GroupBox1.Controls.Add(Me.btn6)
        Me.GroupBox1.Controls.Add(Me.btn7)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ActiveBorder
        Me.GroupBox1.Location = New System.Drawing.Point(14, 219)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(292, 280)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        '
        'FMcalc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer), CType(CType(20, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(319, 507)
        Me.Controls.Add(Me.txtDisplay)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FMcalc"
        Me.Text = "電太君Ver1.0"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDisplay As System.Windows.Forms.TextBox
    Friend WithEvents btn7 As System.Windows.Forms.Button
    Friend WithEvents btn6 As System.Windows.Forms.Button
    Friend WithEvents btn5 As System.Windows.Forms.Button
    Friend WithEvents btn8 As System.Windows.Forms.Button
    Friend WithEvents btn9 As System.Windows.Forms.Button
    Friend WithEvents btn4 As System.Windows.Forms.Button
    Friend WithEvents btn3 As System.Windows.Forms.Button
    Friend WithEvents btn2 As System.Windows.Forms.Button
    Friend WithEvents btn1 As System.Windows.Forms.Button
    Friend WithEvents btnPoint As System.Windows.Forms.Button
    Friend WithEvents btn0 As System.Windows.Forms.Button
    Friend WithEvents btnMultiply As System.Windows.Forms.Button
    Friend WithEvents btnsm As System.Windows.Forms.Button
    Friend WithEvents btnExe As System.Windows.Forms.Button
    Friend WithEvents btnPlus As System.Windows.Forms.Button
    Friend WithEvents btnLeft As System.Windows.Forms.Button
    Friend WithEvents btnMinus As System.Windows.Forms.Button
    Friend WithEvents btnRight As System.Windows.Forms.Button
    Friend WithEvents btnDivide As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnOFF As System.Windows.Forms.Button
    Friend WithEvents btnAc As System.Windows.Forms.Button
    Friend WithEvents btnFblacket As System.Windows.Forms.Button
    Friend WithEvents btnBblacket As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

End Class
