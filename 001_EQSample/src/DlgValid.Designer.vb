<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgValid
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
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

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.m_edtCarrier = New System.Windows.Forms.TextBox()
        Me.m_txtLoadPort = New System.Windows.Forms.Label()
        Me.btnCancelCarrier = New System.Windows.Forms.Button()
        Me.btnProceedWithCarrier = New System.Windows.Forms.Button()
        Me.btnOff = New System.Windows.Forms.Button()
        Me.btnON = New System.Windows.Forms.Button()
        Me.m_chk25 = New System.Windows.Forms.CheckBox()
        Me.m_chk24 = New System.Windows.Forms.CheckBox()
        Me.m_chk23 = New System.Windows.Forms.CheckBox()
        Me.m_chk22 = New System.Windows.Forms.CheckBox()
        Me.m_chk21 = New System.Windows.Forms.CheckBox()
        Me.m_chk20 = New System.Windows.Forms.CheckBox()
        Me.m_chk19 = New System.Windows.Forms.CheckBox()
        Me.m_chk18 = New System.Windows.Forms.CheckBox()
        Me.m_chk17 = New System.Windows.Forms.CheckBox()
        Me.m_chk16 = New System.Windows.Forms.CheckBox()
        Me.m_chk15 = New System.Windows.Forms.CheckBox()
        Me.m_chk14 = New System.Windows.Forms.CheckBox()
        Me.m_chk13 = New System.Windows.Forms.CheckBox()
        Me.m_chk12 = New System.Windows.Forms.CheckBox()
        Me.m_chk11 = New System.Windows.Forms.CheckBox()
        Me.m_chk10 = New System.Windows.Forms.CheckBox()
        Me.m_chk9 = New System.Windows.Forms.CheckBox()
        Me.m_chk8 = New System.Windows.Forms.CheckBox()
        Me.m_chk7 = New System.Windows.Forms.CheckBox()
        Me.m_chk6 = New System.Windows.Forms.CheckBox()
        Me.m_chk5 = New System.Windows.Forms.CheckBox()
        Me.m_chk4 = New System.Windows.Forms.CheckBox()
        Me.m_chk3 = New System.Windows.Forms.CheckBox()
        Me.m_chk2 = New System.Windows.Forms.CheckBox()
        Me.m_chk1 = New System.Windows.Forms.CheckBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'm_edtCarrier
        '
        Me.m_edtCarrier.Location = New System.Drawing.Point(100, 26)
        Me.m_edtCarrier.Name = "m_edtCarrier"
        Me.m_edtCarrier.Size = New System.Drawing.Size(208, 25)
        Me.m_edtCarrier.TabIndex = 67
        '
        'm_txtLoadPort
        '
        Me.m_txtLoadPort.AutoSize = True
        Me.m_txtLoadPort.Location = New System.Drawing.Point(97, 7)
        Me.m_txtLoadPort.Name = "m_txtLoadPort"
        Me.m_txtLoadPort.Size = New System.Drawing.Size(45, 15)
        Me.m_txtLoadPort.TabIndex = 66
        Me.m_txtLoadPort.Text = "label4"
        '
        'btnCancelCarrier
        '
        Me.btnCancelCarrier.Location = New System.Drawing.Point(171, 262)
        Me.btnCancelCarrier.Name = "btnCancelCarrier"
        Me.btnCancelCarrier.Size = New System.Drawing.Size(164, 44)
        Me.btnCancelCarrier.TabIndex = 65
        Me.btnCancelCarrier.Text = "CancelCarrier"
        Me.btnCancelCarrier.UseVisualStyleBackColor = True
        '
        'btnProceedWithCarrier
        '
        Me.btnProceedWithCarrier.Location = New System.Drawing.Point(1, 262)
        Me.btnProceedWithCarrier.Name = "btnProceedWithCarrier"
        Me.btnProceedWithCarrier.Size = New System.Drawing.Size(164, 44)
        Me.btnProceedWithCarrier.TabIndex = 64
        Me.btnProceedWithCarrier.Text = "ProceedWithCarrier"
        Me.btnProceedWithCarrier.UseVisualStyleBackColor = True
        '
        'btnOff
        '
        Me.btnOff.Location = New System.Drawing.Point(100, 225)
        Me.btnOff.Name = "btnOff"
        Me.btnOff.Size = New System.Drawing.Size(208, 31)
        Me.btnOff.TabIndex = 63
        Me.btnOff.Text = "All Slots Off"
        Me.btnOff.UseVisualStyleBackColor = True
        '
        'btnON
        '
        Me.btnON.Location = New System.Drawing.Point(100, 189)
        Me.btnON.Name = "btnON"
        Me.btnON.Size = New System.Drawing.Size(208, 31)
        Me.btnON.TabIndex = 62
        Me.btnON.Text = "All Slots On"
        Me.btnON.UseVisualStyleBackColor = True
        '
        'm_chk25
        '
        Me.m_chk25.AutoSize = True
        Me.m_chk25.Location = New System.Drawing.Point(271, 163)
        Me.m_chk25.Name = "m_chk25"
        Me.m_chk25.Size = New System.Drawing.Size(45, 19)
        Me.m_chk25.TabIndex = 61
        Me.m_chk25.Text = "25"
        Me.m_chk25.UseVisualStyleBackColor = True
        '
        'm_chk24
        '
        Me.m_chk24.AutoSize = True
        Me.m_chk24.Location = New System.Drawing.Point(228, 163)
        Me.m_chk24.Name = "m_chk24"
        Me.m_chk24.Size = New System.Drawing.Size(45, 19)
        Me.m_chk24.TabIndex = 60
        Me.m_chk24.Text = "24"
        Me.m_chk24.UseVisualStyleBackColor = True
        '
        'm_chk23
        '
        Me.m_chk23.AutoSize = True
        Me.m_chk23.Location = New System.Drawing.Point(185, 163)
        Me.m_chk23.Name = "m_chk23"
        Me.m_chk23.Size = New System.Drawing.Size(45, 19)
        Me.m_chk23.TabIndex = 59
        Me.m_chk23.Text = "23"
        Me.m_chk23.UseVisualStyleBackColor = True
        '
        'm_chk22
        '
        Me.m_chk22.AutoSize = True
        Me.m_chk22.Location = New System.Drawing.Point(142, 163)
        Me.m_chk22.Name = "m_chk22"
        Me.m_chk22.Size = New System.Drawing.Size(45, 19)
        Me.m_chk22.TabIndex = 58
        Me.m_chk22.Text = "22"
        Me.m_chk22.UseVisualStyleBackColor = True
        '
        'm_chk21
        '
        Me.m_chk21.AutoSize = True
        Me.m_chk21.Location = New System.Drawing.Point(99, 163)
        Me.m_chk21.Name = "m_chk21"
        Me.m_chk21.Size = New System.Drawing.Size(45, 19)
        Me.m_chk21.TabIndex = 57
        Me.m_chk21.Text = "21"
        Me.m_chk21.UseVisualStyleBackColor = True
        '
        'm_chk20
        '
        Me.m_chk20.AutoSize = True
        Me.m_chk20.Location = New System.Drawing.Point(271, 140)
        Me.m_chk20.Name = "m_chk20"
        Me.m_chk20.Size = New System.Drawing.Size(45, 19)
        Me.m_chk20.TabIndex = 56
        Me.m_chk20.Text = "20"
        Me.m_chk20.UseVisualStyleBackColor = True
        '
        'm_chk19
        '
        Me.m_chk19.AutoSize = True
        Me.m_chk19.Location = New System.Drawing.Point(228, 140)
        Me.m_chk19.Name = "m_chk19"
        Me.m_chk19.Size = New System.Drawing.Size(45, 19)
        Me.m_chk19.TabIndex = 55
        Me.m_chk19.Text = "19"
        Me.m_chk19.UseVisualStyleBackColor = True
        '
        'm_chk18
        '
        Me.m_chk18.AutoSize = True
        Me.m_chk18.Location = New System.Drawing.Point(185, 140)
        Me.m_chk18.Name = "m_chk18"
        Me.m_chk18.Size = New System.Drawing.Size(45, 19)
        Me.m_chk18.TabIndex = 54
        Me.m_chk18.Text = "18"
        Me.m_chk18.UseVisualStyleBackColor = True
        '
        'm_chk17
        '
        Me.m_chk17.AutoSize = True
        Me.m_chk17.Location = New System.Drawing.Point(142, 140)
        Me.m_chk17.Name = "m_chk17"
        Me.m_chk17.Size = New System.Drawing.Size(45, 19)
        Me.m_chk17.TabIndex = 53
        Me.m_chk17.Text = "17"
        Me.m_chk17.UseVisualStyleBackColor = True
        '
        'm_chk16
        '
        Me.m_chk16.AutoSize = True
        Me.m_chk16.Location = New System.Drawing.Point(99, 140)
        Me.m_chk16.Name = "m_chk16"
        Me.m_chk16.Size = New System.Drawing.Size(45, 19)
        Me.m_chk16.TabIndex = 52
        Me.m_chk16.Text = "16"
        Me.m_chk16.UseVisualStyleBackColor = True
        '
        'm_chk15
        '
        Me.m_chk15.AutoSize = True
        Me.m_chk15.Location = New System.Drawing.Point(271, 117)
        Me.m_chk15.Name = "m_chk15"
        Me.m_chk15.Size = New System.Drawing.Size(45, 19)
        Me.m_chk15.TabIndex = 51
        Me.m_chk15.Text = "15"
        Me.m_chk15.UseVisualStyleBackColor = True
        '
        'm_chk14
        '
        Me.m_chk14.AutoSize = True
        Me.m_chk14.Location = New System.Drawing.Point(228, 117)
        Me.m_chk14.Name = "m_chk14"
        Me.m_chk14.Size = New System.Drawing.Size(45, 19)
        Me.m_chk14.TabIndex = 50
        Me.m_chk14.Text = "14"
        Me.m_chk14.UseVisualStyleBackColor = True
        '
        'm_chk13
        '
        Me.m_chk13.AutoSize = True
        Me.m_chk13.Location = New System.Drawing.Point(185, 117)
        Me.m_chk13.Name = "m_chk13"
        Me.m_chk13.Size = New System.Drawing.Size(45, 19)
        Me.m_chk13.TabIndex = 49
        Me.m_chk13.Text = "13"
        Me.m_chk13.UseVisualStyleBackColor = True
        '
        'm_chk12
        '
        Me.m_chk12.AutoSize = True
        Me.m_chk12.Location = New System.Drawing.Point(142, 117)
        Me.m_chk12.Name = "m_chk12"
        Me.m_chk12.Size = New System.Drawing.Size(45, 19)
        Me.m_chk12.TabIndex = 48
        Me.m_chk12.Text = "12"
        Me.m_chk12.UseVisualStyleBackColor = True
        '
        'm_chk11
        '
        Me.m_chk11.AutoSize = True
        Me.m_chk11.Location = New System.Drawing.Point(99, 117)
        Me.m_chk11.Name = "m_chk11"
        Me.m_chk11.Size = New System.Drawing.Size(45, 19)
        Me.m_chk11.TabIndex = 47
        Me.m_chk11.Text = "11"
        Me.m_chk11.UseVisualStyleBackColor = True
        '
        'm_chk10
        '
        Me.m_chk10.AutoSize = True
        Me.m_chk10.Location = New System.Drawing.Point(271, 93)
        Me.m_chk10.Name = "m_chk10"
        Me.m_chk10.Size = New System.Drawing.Size(45, 19)
        Me.m_chk10.TabIndex = 46
        Me.m_chk10.Text = "10"
        Me.m_chk10.UseVisualStyleBackColor = True
        '
        'm_chk9
        '
        Me.m_chk9.AutoSize = True
        Me.m_chk9.Location = New System.Drawing.Point(228, 93)
        Me.m_chk9.Name = "m_chk9"
        Me.m_chk9.Size = New System.Drawing.Size(37, 19)
        Me.m_chk9.TabIndex = 45
        Me.m_chk9.Text = "9"
        Me.m_chk9.UseVisualStyleBackColor = True
        '
        'm_chk8
        '
        Me.m_chk8.AutoSize = True
        Me.m_chk8.Location = New System.Drawing.Point(185, 93)
        Me.m_chk8.Name = "m_chk8"
        Me.m_chk8.Size = New System.Drawing.Size(37, 19)
        Me.m_chk8.TabIndex = 44
        Me.m_chk8.Text = "8"
        Me.m_chk8.UseVisualStyleBackColor = True
        '
        'm_chk7
        '
        Me.m_chk7.AutoSize = True
        Me.m_chk7.Location = New System.Drawing.Point(142, 93)
        Me.m_chk7.Name = "m_chk7"
        Me.m_chk7.Size = New System.Drawing.Size(37, 19)
        Me.m_chk7.TabIndex = 43
        Me.m_chk7.Text = "7"
        Me.m_chk7.UseVisualStyleBackColor = True
        '
        'm_chk6
        '
        Me.m_chk6.AutoSize = True
        Me.m_chk6.Location = New System.Drawing.Point(99, 93)
        Me.m_chk6.Name = "m_chk6"
        Me.m_chk6.Size = New System.Drawing.Size(37, 19)
        Me.m_chk6.TabIndex = 42
        Me.m_chk6.Text = "6"
        Me.m_chk6.UseVisualStyleBackColor = True
        '
        'm_chk5
        '
        Me.m_chk5.AutoSize = True
        Me.m_chk5.Location = New System.Drawing.Point(271, 68)
        Me.m_chk5.Name = "m_chk5"
        Me.m_chk5.Size = New System.Drawing.Size(37, 19)
        Me.m_chk5.TabIndex = 41
        Me.m_chk5.Text = "5"
        Me.m_chk5.UseVisualStyleBackColor = True
        '
        'm_chk4
        '
        Me.m_chk4.AutoSize = True
        Me.m_chk4.Location = New System.Drawing.Point(228, 68)
        Me.m_chk4.Name = "m_chk4"
        Me.m_chk4.Size = New System.Drawing.Size(37, 19)
        Me.m_chk4.TabIndex = 40
        Me.m_chk4.Text = "4"
        Me.m_chk4.UseVisualStyleBackColor = True
        '
        'm_chk3
        '
        Me.m_chk3.AutoSize = True
        Me.m_chk3.Location = New System.Drawing.Point(185, 68)
        Me.m_chk3.Name = "m_chk3"
        Me.m_chk3.Size = New System.Drawing.Size(37, 19)
        Me.m_chk3.TabIndex = 39
        Me.m_chk3.Text = "3"
        Me.m_chk3.UseVisualStyleBackColor = True
        '
        'm_chk2
        '
        Me.m_chk2.AutoSize = True
        Me.m_chk2.Location = New System.Drawing.Point(142, 68)
        Me.m_chk2.Name = "m_chk2"
        Me.m_chk2.Size = New System.Drawing.Size(37, 19)
        Me.m_chk2.TabIndex = 38
        Me.m_chk2.Text = "2"
        Me.m_chk2.UseVisualStyleBackColor = True
        '
        'm_chk1
        '
        Me.m_chk1.AutoSize = True
        Me.m_chk1.Location = New System.Drawing.Point(99, 68)
        Me.m_chk1.Name = "m_chk1"
        Me.m_chk1.Size = New System.Drawing.Size(37, 19)
        Me.m_chk1.TabIndex = 37
        Me.m_chk1.Text = "1"
        Me.m_chk1.UseVisualStyleBackColor = True
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(12, 68)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(71, 15)
        Me.label3.TabIndex = 36
        Me.label3.Text = "SlotMap :"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(12, 40)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(58, 15)
        Me.label2.TabIndex = 35
        Me.label2.Text = "Carrier :"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(12, 9)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(77, 15)
        Me.label1.TabIndex = 34
        Me.label1.Text = "LoadPort :"
        '
        'DlgValid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 311)
        Me.Controls.Add(Me.m_edtCarrier)
        Me.Controls.Add(Me.m_txtLoadPort)
        Me.Controls.Add(Me.btnCancelCarrier)
        Me.Controls.Add(Me.btnProceedWithCarrier)
        Me.Controls.Add(Me.btnOff)
        Me.Controls.Add(Me.btnON)
        Me.Controls.Add(Me.m_chk25)
        Me.Controls.Add(Me.m_chk24)
        Me.Controls.Add(Me.m_chk23)
        Me.Controls.Add(Me.m_chk22)
        Me.Controls.Add(Me.m_chk21)
        Me.Controls.Add(Me.m_chk20)
        Me.Controls.Add(Me.m_chk19)
        Me.Controls.Add(Me.m_chk18)
        Me.Controls.Add(Me.m_chk17)
        Me.Controls.Add(Me.m_chk16)
        Me.Controls.Add(Me.m_chk15)
        Me.Controls.Add(Me.m_chk14)
        Me.Controls.Add(Me.m_chk13)
        Me.Controls.Add(Me.m_chk12)
        Me.Controls.Add(Me.m_chk11)
        Me.Controls.Add(Me.m_chk10)
        Me.Controls.Add(Me.m_chk9)
        Me.Controls.Add(Me.m_chk8)
        Me.Controls.Add(Me.m_chk7)
        Me.Controls.Add(Me.m_chk6)
        Me.Controls.Add(Me.m_chk5)
        Me.Controls.Add(Me.m_chk4)
        Me.Controls.Add(Me.m_chk3)
        Me.Controls.Add(Me.m_chk2)
        Me.Controls.Add(Me.m_chk1)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label1)
        Me.Name = "DlgValid"
        Me.Text = "ID or SlotMap Validation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents m_edtCarrier As System.Windows.Forms.TextBox
    Private WithEvents m_txtLoadPort As System.Windows.Forms.Label
    Private WithEvents btnCancelCarrier As System.Windows.Forms.Button
    Private WithEvents btnProceedWithCarrier As System.Windows.Forms.Button
    Private WithEvents btnOff As System.Windows.Forms.Button
    Private WithEvents btnON As System.Windows.Forms.Button
    Private WithEvents m_chk25 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk24 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk23 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk22 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk21 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk20 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk19 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk18 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk17 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk16 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk15 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk14 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk13 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk12 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk11 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk10 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk9 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk8 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk7 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk6 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk5 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk4 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk3 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk2 As System.Windows.Forms.CheckBox
    Private WithEvents m_chk1 As System.Windows.Forms.CheckBox
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents label1 As System.Windows.Forms.Label
End Class
