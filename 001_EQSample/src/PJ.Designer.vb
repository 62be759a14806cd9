<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PJ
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
        Me.txtSlotInfo6 = New System.Windows.Forms.TextBox()
        Me.txtParamValue6 = New System.Windows.Forms.TextBox()
        Me.label15 = New System.Windows.Forms.Label()
        Me.label16 = New System.Windows.Forms.Label()
        Me.txtParamName6 = New System.Windows.Forms.TextBox()
        Me.label17 = New System.Windows.Forms.Label()
        Me.txtRecipeID6 = New System.Windows.Forms.TextBox()
        Me.label18 = New System.Windows.Forms.Label()
        Me.txtRecipeMethod6 = New System.Windows.Forms.TextBox()
        Me.label21 = New System.Windows.Forms.Label()
        Me.txtCarrierID6 = New System.Windows.Forms.TextBox()
        Me.groupBox6 = New System.Windows.Forms.GroupBox()
        Me.txtSlotInfo1 = New System.Windows.Forms.TextBox()
        Me.txtParamValue1 = New System.Windows.Forms.TextBox()
        Me.label9 = New System.Windows.Forms.Label()
        Me.label8 = New System.Windows.Forms.Label()
        Me.txtParamName1 = New System.Windows.Forms.TextBox()
        Me.label10 = New System.Windows.Forms.Label()
        Me.txtRecipeID1 = New System.Windows.Forms.TextBox()
        Me.label7 = New System.Windows.Forms.Label()
        Me.txtRecipeMethod1 = New System.Windows.Forms.TextBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.txtCarrierID1 = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.label5 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtProcessJobID1 = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.btnPJReqCreate = New System.Windows.Forms.Button()
        Me.cmbMtrlOrder1 = New System.Windows.Forms.ComboBox()
        Me.cmbAutoStart1 = New System.Windows.Forms.ComboBox()
        Me.cmbMtrlFormat1 = New System.Windows.Forms.ComboBox()
        Me.label22 = New System.Windows.Forms.Label()
        Me.label23 = New System.Windows.Forms.Label()
        Me.label24 = New System.Windows.Forms.Label()
        Me.label25 = New System.Windows.Forms.Label()
        Me.groupBox5 = New System.Windows.Forms.GroupBox()
        Me.txtProcessJobID6 = New System.Windows.Forms.TextBox()
        Me.label26 = New System.Windows.Forms.Label()
        Me.btnPJSetJobInfo = New System.Windows.Forms.Button()
        Me.cmbMaterialOrder6 = New System.Windows.Forms.ComboBox()
        Me.cmbAutoStart6 = New System.Windows.Forms.ComboBox()
        Me.cmbMaterialFormat6 = New System.Windows.Forms.ComboBox()
        Me.txtProcessJobID5 = New System.Windows.Forms.TextBox()
        Me.btnPJDelAllJobInfo = New System.Windows.Forms.Button()
        Me.txtProcessJobID7 = New System.Windows.Forms.TextBox()
        Me.label27 = New System.Windows.Forms.Label()
        Me.txtProcessJobID8 = New System.Windows.Forms.TextBox()
        Me.label28 = New System.Windows.Forms.Label()
        Me.btnPJGetAllJobInfo = New System.Windows.Forms.Button()
        Me.btnPJDelJobInfo = New System.Windows.Forms.Button()
        Me.btnPJReqGetAllJobID = New System.Windows.Forms.Button()
        Me.groupBox9 = New System.Windows.Forms.GroupBox()
        Me.groupBox8 = New System.Windows.Forms.GroupBox()
        Me.btnPJReqGetJob = New System.Windows.Forms.Button()
        Me.label13 = New System.Windows.Forms.Label()
        Me.groupBox7 = New System.Windows.Forms.GroupBox()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me.label14 = New System.Windows.Forms.Label()
        Me.btnPJSetState = New System.Windows.Forms.Button()
        Me.cmbCommandValue5 = New System.Windows.Forms.ComboBox()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtProcessJobID4 = New System.Windows.Forms.TextBox()
        Me.label11 = New System.Windows.Forms.Label()
        Me.btnPJSettingUpCompt = New System.Windows.Forms.Button()
        Me.txtProcessJobID3 = New System.Windows.Forms.TextBox()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.label12 = New System.Windows.Forms.Label()
        Me.btnPJSettingUpStart = New System.Windows.Forms.Button()
        Me.label19 = New System.Windows.Forms.Label()
        Me.txtProcessJobID2 = New System.Windows.Forms.TextBox()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.label20 = New System.Windows.Forms.Label()
        Me.btnPJReqCommand = New System.Windows.Forms.Button()
        Me.cmbCommandValue2 = New System.Windows.Forms.ComboBox()
        Me.m_lstMsg = New System.Windows.Forms.ListBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.txtAttrProcessJobID = New System.Windows.Forms.TextBox()
        Me.btnGetAttribute = New System.Windows.Forms.Button()
        Me.groupBox6.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.groupBox9.SuspendLayout()
        Me.groupBox8.SuspendLayout()
        Me.groupBox7.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtSlotInfo6
        '
        Me.txtSlotInfo6.Location = New System.Drawing.Point(18, 202)
        Me.txtSlotInfo6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtSlotInfo6.Name = "txtSlotInfo6"
        Me.txtSlotInfo6.Size = New System.Drawing.Size(184, 21)
        Me.txtSlotInfo6.TabIndex = 23
        '
        'txtParamValue6
        '
        Me.txtParamValue6.Location = New System.Drawing.Point(17, 338)
        Me.txtParamValue6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtParamValue6.Name = "txtParamValue6"
        Me.txtParamValue6.Size = New System.Drawing.Size(184, 21)
        Me.txtParamValue6.TabIndex = 21
        '
        'label15
        '
        Me.label15.AutoSize = True
        Me.label15.Location = New System.Drawing.Point(17, 326)
        Me.label15.Name = "label15"
        Me.label15.Size = New System.Drawing.Size(78, 12)
        Me.label15.TabIndex = 20
        Me.label15.Text = "Param Value"
        '
        'label16
        '
        Me.label16.AutoSize = True
        Me.label16.Location = New System.Drawing.Point(18, 189)
        Me.label16.Name = "label16"
        Me.label16.Size = New System.Drawing.Size(46, 12)
        Me.label16.TabIndex = 22
        Me.label16.Text = "SlotInfo"
        '
        'txtParamName6
        '
        Me.txtParamName6.Location = New System.Drawing.Point(17, 304)
        Me.txtParamName6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtParamName6.Name = "txtParamName6"
        Me.txtParamName6.Size = New System.Drawing.Size(184, 21)
        Me.txtParamName6.TabIndex = 19
        '
        'label17
        '
        Me.label17.AutoSize = True
        Me.label17.Location = New System.Drawing.Point(17, 292)
        Me.label17.Name = "label17"
        Me.label17.Size = New System.Drawing.Size(80, 12)
        Me.label17.TabIndex = 18
        Me.label17.Text = "Param Name"
        '
        'txtRecipeID6
        '
        Me.txtRecipeID6.Location = New System.Drawing.Point(17, 270)
        Me.txtRecipeID6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtRecipeID6.Name = "txtRecipeID6"
        Me.txtRecipeID6.Size = New System.Drawing.Size(184, 21)
        Me.txtRecipeID6.TabIndex = 17
        '
        'label18
        '
        Me.label18.AutoSize = True
        Me.label18.Location = New System.Drawing.Point(17, 258)
        Me.label18.Name = "label18"
        Me.label18.Size = New System.Drawing.Size(59, 12)
        Me.label18.TabIndex = 16
        Me.label18.Text = "Recipe ID"
        '
        'txtRecipeMethod6
        '
        Me.txtRecipeMethod6.Location = New System.Drawing.Point(17, 236)
        Me.txtRecipeMethod6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtRecipeMethod6.Name = "txtRecipeMethod6"
        Me.txtRecipeMethod6.Size = New System.Drawing.Size(184, 21)
        Me.txtRecipeMethod6.TabIndex = 15
        '
        'label21
        '
        Me.label21.AutoSize = True
        Me.label21.Location = New System.Drawing.Point(17, 223)
        Me.label21.Name = "label21"
        Me.label21.Size = New System.Drawing.Size(90, 12)
        Me.label21.TabIndex = 14
        Me.label21.Text = "Recipe Method"
        '
        'txtCarrierID6
        '
        Me.txtCarrierID6.Location = New System.Drawing.Point(17, 166)
        Me.txtCarrierID6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCarrierID6.Name = "txtCarrierID6"
        Me.txtCarrierID6.Size = New System.Drawing.Size(184, 21)
        Me.txtCarrierID6.TabIndex = 12
        '
        'groupBox6
        '
        Me.groupBox6.Controls.Add(Me.txtSlotInfo1)
        Me.groupBox6.Controls.Add(Me.txtParamValue1)
        Me.groupBox6.Controls.Add(Me.label9)
        Me.groupBox6.Controls.Add(Me.label8)
        Me.groupBox6.Controls.Add(Me.txtParamName1)
        Me.groupBox6.Controls.Add(Me.label10)
        Me.groupBox6.Controls.Add(Me.txtRecipeID1)
        Me.groupBox6.Controls.Add(Me.label7)
        Me.groupBox6.Controls.Add(Me.txtRecipeMethod1)
        Me.groupBox6.Controls.Add(Me.label6)
        Me.groupBox6.Controls.Add(Me.txtCarrierID1)
        Me.groupBox6.Controls.Add(Me.label4)
        Me.groupBox6.Controls.Add(Me.label5)
        Me.groupBox6.Controls.Add(Me.label3)
        Me.groupBox6.Controls.Add(Me.label2)
        Me.groupBox6.Controls.Add(Me.txtProcessJobID1)
        Me.groupBox6.Controls.Add(Me.label1)
        Me.groupBox6.Controls.Add(Me.btnPJReqCreate)
        Me.groupBox6.Controls.Add(Me.cmbMtrlOrder1)
        Me.groupBox6.Controls.Add(Me.cmbAutoStart1)
        Me.groupBox6.Controls.Add(Me.cmbMtrlFormat1)
        Me.groupBox6.Location = New System.Drawing.Point(11, 8)
        Me.groupBox6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox6.Name = "groupBox6"
        Me.groupBox6.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox6.Size = New System.Drawing.Size(211, 410)
        Me.groupBox6.TabIndex = 16
        Me.groupBox6.TabStop = False
        Me.groupBox6.Text = "1. PJReqCreate"
        '
        'txtSlotInfo1
        '
        Me.txtSlotInfo1.Location = New System.Drawing.Point(18, 206)
        Me.txtSlotInfo1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtSlotInfo1.Name = "txtSlotInfo1"
        Me.txtSlotInfo1.Size = New System.Drawing.Size(184, 21)
        Me.txtSlotInfo1.TabIndex = 23
        '
        'txtParamValue1
        '
        Me.txtParamValue1.Location = New System.Drawing.Point(17, 345)
        Me.txtParamValue1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtParamValue1.Name = "txtParamValue1"
        Me.txtParamValue1.Size = New System.Drawing.Size(184, 21)
        Me.txtParamValue1.TabIndex = 21
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.Location = New System.Drawing.Point(17, 333)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(78, 12)
        Me.label9.TabIndex = 20
        Me.label9.Text = "Param Value"
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Location = New System.Drawing.Point(18, 194)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(46, 12)
        Me.label8.TabIndex = 22
        Me.label8.Text = "SlotInfo"
        '
        'txtParamName1
        '
        Me.txtParamName1.Location = New System.Drawing.Point(17, 310)
        Me.txtParamName1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtParamName1.Name = "txtParamName1"
        Me.txtParamName1.Size = New System.Drawing.Size(184, 21)
        Me.txtParamName1.TabIndex = 19
        '
        'label10
        '
        Me.label10.AutoSize = True
        Me.label10.Location = New System.Drawing.Point(17, 298)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(80, 12)
        Me.label10.TabIndex = 18
        Me.label10.Text = "Param Name"
        '
        'txtRecipeID1
        '
        Me.txtRecipeID1.Location = New System.Drawing.Point(17, 276)
        Me.txtRecipeID1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtRecipeID1.Name = "txtRecipeID1"
        Me.txtRecipeID1.Size = New System.Drawing.Size(184, 21)
        Me.txtRecipeID1.TabIndex = 17
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Location = New System.Drawing.Point(17, 263)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(59, 12)
        Me.label7.TabIndex = 16
        Me.label7.Text = "Recipe ID"
        '
        'txtRecipeMethod1
        '
        Me.txtRecipeMethod1.Location = New System.Drawing.Point(17, 241)
        Me.txtRecipeMethod1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtRecipeMethod1.Name = "txtRecipeMethod1"
        Me.txtRecipeMethod1.Size = New System.Drawing.Size(184, 21)
        Me.txtRecipeMethod1.TabIndex = 15
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Location = New System.Drawing.Point(17, 228)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(90, 12)
        Me.label6.TabIndex = 14
        Me.label6.Text = "Recipe Method"
        '
        'txtCarrierID1
        '
        Me.txtCarrierID1.Location = New System.Drawing.Point(17, 170)
        Me.txtCarrierID1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCarrierID1.Name = "txtCarrierID1"
        Me.txtCarrierID1.Size = New System.Drawing.Size(184, 21)
        Me.txtCarrierID1.TabIndex = 12
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(17, 126)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(85, 12)
        Me.label4.TabIndex = 13
        Me.label4.Text = "Material Order"
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(17, 158)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(58, 12)
        Me.label5.TabIndex = 11
        Me.label5.Text = "Carrier ID"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(17, 92)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(59, 12)
        Me.label3.TabIndex = 12
        Me.label3.Text = "Auto Start"
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(17, 58)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(93, 12)
        Me.label2.TabIndex = 11
        Me.label2.Text = "Material Format"
        '
        'txtProcessJobID1
        '
        Me.txtProcessJobID1.Location = New System.Drawing.Point(17, 37)
        Me.txtProcessJobID1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID1.Name = "txtProcessJobID1"
        Me.txtProcessJobID1.Size = New System.Drawing.Size(184, 21)
        Me.txtProcessJobID1.TabIndex = 10
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(17, 21)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(87, 12)
        Me.label1.TabIndex = 9
        Me.label1.Text = "ProcessJob ID"
        '
        'btnPJReqCreate
        '
        Me.btnPJReqCreate.Location = New System.Drawing.Point(15, 366)
        Me.btnPJReqCreate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJReqCreate.Name = "btnPJReqCreate"
        Me.btnPJReqCreate.Size = New System.Drawing.Size(187, 28)
        Me.btnPJReqCreate.TabIndex = 8
        Me.btnPJReqCreate.Text = "PJReqCreate"
        Me.btnPJReqCreate.UseVisualStyleBackColor = True
        '
        'cmbMtrlOrder1
        '
        Me.cmbMtrlOrder1.FormattingEnabled = True
        Me.cmbMtrlOrder1.Items.AddRange(New Object() {"1 : ARRIVAL", "2 : LIST", "3 : OPTIMIZE"})
        Me.cmbMtrlOrder1.Location = New System.Drawing.Point(17, 138)
        Me.cmbMtrlOrder1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbMtrlOrder1.Name = "cmbMtrlOrder1"
        Me.cmbMtrlOrder1.Size = New System.Drawing.Size(184, 20)
        Me.cmbMtrlOrder1.TabIndex = 2
        '
        'cmbAutoStart1
        '
        Me.cmbAutoStart1.FormattingEnabled = True
        Me.cmbAutoStart1.Items.AddRange(New Object() {"0 : FALSE", "1 : TRUE"})
        Me.cmbAutoStart1.Location = New System.Drawing.Point(17, 105)
        Me.cmbAutoStart1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbAutoStart1.Name = "cmbAutoStart1"
        Me.cmbAutoStart1.Size = New System.Drawing.Size(184, 20)
        Me.cmbAutoStart1.TabIndex = 1
        '
        'cmbMtrlFormat1
        '
        Me.cmbMtrlFormat1.FormattingEnabled = True
        Me.cmbMtrlFormat1.Items.AddRange(New Object() {"13", "14"})
        Me.cmbMtrlFormat1.Location = New System.Drawing.Point(17, 71)
        Me.cmbMtrlFormat1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbMtrlFormat1.Name = "cmbMtrlFormat1"
        Me.cmbMtrlFormat1.Size = New System.Drawing.Size(184, 20)
        Me.cmbMtrlFormat1.TabIndex = 0
        '
        'label22
        '
        Me.label22.AutoSize = True
        Me.label22.Location = New System.Drawing.Point(17, 122)
        Me.label22.Name = "label22"
        Me.label22.Size = New System.Drawing.Size(85, 12)
        Me.label22.TabIndex = 13
        Me.label22.Text = "Material Order"
        '
        'label23
        '
        Me.label23.AutoSize = True
        Me.label23.Location = New System.Drawing.Point(17, 154)
        Me.label23.Name = "label23"
        Me.label23.Size = New System.Drawing.Size(58, 12)
        Me.label23.TabIndex = 11
        Me.label23.Text = "Carrier ID"
        '
        'label24
        '
        Me.label24.AutoSize = True
        Me.label24.Location = New System.Drawing.Point(17, 90)
        Me.label24.Name = "label24"
        Me.label24.Size = New System.Drawing.Size(59, 12)
        Me.label24.TabIndex = 12
        Me.label24.Text = "Auto Start"
        '
        'label25
        '
        Me.label25.AutoSize = True
        Me.label25.Location = New System.Drawing.Point(17, 56)
        Me.label25.Name = "label25"
        Me.label25.Size = New System.Drawing.Size(93, 12)
        Me.label25.TabIndex = 11
        Me.label25.Text = "Material Format"
        '
        'groupBox5
        '
        Me.groupBox5.Controls.Add(Me.txtSlotInfo6)
        Me.groupBox5.Controls.Add(Me.txtParamValue6)
        Me.groupBox5.Controls.Add(Me.label15)
        Me.groupBox5.Controls.Add(Me.label16)
        Me.groupBox5.Controls.Add(Me.txtParamName6)
        Me.groupBox5.Controls.Add(Me.label17)
        Me.groupBox5.Controls.Add(Me.txtRecipeID6)
        Me.groupBox5.Controls.Add(Me.label18)
        Me.groupBox5.Controls.Add(Me.txtRecipeMethod6)
        Me.groupBox5.Controls.Add(Me.label21)
        Me.groupBox5.Controls.Add(Me.txtCarrierID6)
        Me.groupBox5.Controls.Add(Me.label22)
        Me.groupBox5.Controls.Add(Me.label23)
        Me.groupBox5.Controls.Add(Me.label24)
        Me.groupBox5.Controls.Add(Me.label25)
        Me.groupBox5.Controls.Add(Me.txtProcessJobID6)
        Me.groupBox5.Controls.Add(Me.label26)
        Me.groupBox5.Controls.Add(Me.btnPJSetJobInfo)
        Me.groupBox5.Controls.Add(Me.cmbMaterialOrder6)
        Me.groupBox5.Controls.Add(Me.cmbAutoStart6)
        Me.groupBox5.Controls.Add(Me.cmbMaterialFormat6)
        Me.groupBox5.Location = New System.Drawing.Point(458, 7)
        Me.groupBox5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox5.Size = New System.Drawing.Size(211, 395)
        Me.groupBox5.TabIndex = 21
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "6. PJSetJobInfo"
        '
        'txtProcessJobID6
        '
        Me.txtProcessJobID6.Location = New System.Drawing.Point(17, 34)
        Me.txtProcessJobID6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID6.Name = "txtProcessJobID6"
        Me.txtProcessJobID6.Size = New System.Drawing.Size(184, 21)
        Me.txtProcessJobID6.TabIndex = 10
        '
        'label26
        '
        Me.label26.AutoSize = True
        Me.label26.Location = New System.Drawing.Point(17, 21)
        Me.label26.Name = "label26"
        Me.label26.Size = New System.Drawing.Size(87, 12)
        Me.label26.TabIndex = 9
        Me.label26.Text = "ProcessJob ID"
        '
        'btnPJSetJobInfo
        '
        Me.btnPJSetJobInfo.Location = New System.Drawing.Point(15, 360)
        Me.btnPJSetJobInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJSetJobInfo.Name = "btnPJSetJobInfo"
        Me.btnPJSetJobInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnPJSetJobInfo.TabIndex = 8
        Me.btnPJSetJobInfo.Text = "PJSetJobInfo"
        Me.btnPJSetJobInfo.UseVisualStyleBackColor = True
        '
        'cmbMaterialOrder6
        '
        Me.cmbMaterialOrder6.FormattingEnabled = True
        Me.cmbMaterialOrder6.Items.AddRange(New Object() {"1 : ARRIVAL", "2 : LIST", "3 : OPTIMIZE"})
        Me.cmbMaterialOrder6.Location = New System.Drawing.Point(17, 134)
        Me.cmbMaterialOrder6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbMaterialOrder6.Name = "cmbMaterialOrder6"
        Me.cmbMaterialOrder6.Size = New System.Drawing.Size(184, 20)
        Me.cmbMaterialOrder6.TabIndex = 2
        '
        'cmbAutoStart6
        '
        Me.cmbAutoStart6.FormattingEnabled = True
        Me.cmbAutoStart6.Items.AddRange(New Object() {"0 : False", "1 : True"})
        Me.cmbAutoStart6.Location = New System.Drawing.Point(17, 102)
        Me.cmbAutoStart6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbAutoStart6.Name = "cmbAutoStart6"
        Me.cmbAutoStart6.Size = New System.Drawing.Size(184, 20)
        Me.cmbAutoStart6.TabIndex = 1
        '
        'cmbMaterialFormat6
        '
        Me.cmbMaterialFormat6.FormattingEnabled = True
        Me.cmbMaterialFormat6.Items.AddRange(New Object() {"13", "14"})
        Me.cmbMaterialFormat6.Location = New System.Drawing.Point(17, 69)
        Me.cmbMaterialFormat6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbMaterialFormat6.Name = "cmbMaterialFormat6"
        Me.cmbMaterialFormat6.Size = New System.Drawing.Size(184, 20)
        Me.cmbMaterialFormat6.TabIndex = 0
        '
        'txtProcessJobID5
        '
        Me.txtProcessJobID5.Location = New System.Drawing.Point(17, 33)
        Me.txtProcessJobID5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID5.Name = "txtProcessJobID5"
        Me.txtProcessJobID5.Size = New System.Drawing.Size(184, 21)
        Me.txtProcessJobID5.TabIndex = 10
        '
        'btnPJDelAllJobInfo
        '
        Me.btnPJDelAllJobInfo.Location = New System.Drawing.Point(16, 82)
        Me.btnPJDelAllJobInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJDelAllJobInfo.Name = "btnPJDelAllJobInfo"
        Me.btnPJDelAllJobInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnPJDelAllJobInfo.TabIndex = 11
        Me.btnPJDelAllJobInfo.Text = "PJDelAllJobInfo"
        Me.btnPJDelAllJobInfo.UseVisualStyleBackColor = True
        '
        'txtProcessJobID7
        '
        Me.txtProcessJobID7.Location = New System.Drawing.Point(17, 33)
        Me.txtProcessJobID7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID7.Name = "txtProcessJobID7"
        Me.txtProcessJobID7.Size = New System.Drawing.Size(184, 21)
        Me.txtProcessJobID7.TabIndex = 10
        '
        'label27
        '
        Me.label27.AutoSize = True
        Me.label27.Location = New System.Drawing.Point(17, 21)
        Me.label27.Name = "label27"
        Me.label27.Size = New System.Drawing.Size(87, 12)
        Me.label27.TabIndex = 9
        Me.label27.Text = "ProcessJob ID"
        '
        'txtProcessJobID8
        '
        Me.txtProcessJobID8.Location = New System.Drawing.Point(17, 33)
        Me.txtProcessJobID8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID8.Name = "txtProcessJobID8"
        Me.txtProcessJobID8.Size = New System.Drawing.Size(184, 21)
        Me.txtProcessJobID8.TabIndex = 10
        '
        'label28
        '
        Me.label28.AutoSize = True
        Me.label28.Location = New System.Drawing.Point(17, 21)
        Me.label28.Name = "label28"
        Me.label28.Size = New System.Drawing.Size(87, 12)
        Me.label28.TabIndex = 9
        Me.label28.Text = "ProcessJob ID"
        '
        'btnPJGetAllJobInfo
        '
        Me.btnPJGetAllJobInfo.Location = New System.Drawing.Point(16, 46)
        Me.btnPJGetAllJobInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJGetAllJobInfo.Name = "btnPJGetAllJobInfo"
        Me.btnPJGetAllJobInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnPJGetAllJobInfo.TabIndex = 11
        Me.btnPJGetAllJobInfo.Text = "PJGetAllJobInfo"
        Me.btnPJGetAllJobInfo.UseVisualStyleBackColor = True
        '
        'btnPJDelJobInfo
        '
        Me.btnPJDelJobInfo.Location = New System.Drawing.Point(16, 54)
        Me.btnPJDelJobInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJDelJobInfo.Name = "btnPJDelJobInfo"
        Me.btnPJDelJobInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnPJDelJobInfo.TabIndex = 8
        Me.btnPJDelJobInfo.Text = "PJDelJobInfo"
        Me.btnPJDelJobInfo.UseVisualStyleBackColor = True
        '
        'btnPJReqGetAllJobID
        '
        Me.btnPJReqGetAllJobID.Location = New System.Drawing.Point(16, 19)
        Me.btnPJReqGetAllJobID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJReqGetAllJobID.Name = "btnPJReqGetAllJobID"
        Me.btnPJReqGetAllJobID.Size = New System.Drawing.Size(187, 28)
        Me.btnPJReqGetAllJobID.TabIndex = 8
        Me.btnPJReqGetAllJobID.Text = "PJReqGetAllJobID"
        Me.btnPJReqGetAllJobID.UseVisualStyleBackColor = True
        '
        'groupBox9
        '
        Me.groupBox9.Controls.Add(Me.btnPJGetAllJobInfo)
        Me.groupBox9.Controls.Add(Me.btnPJReqGetAllJobID)
        Me.groupBox9.Location = New System.Drawing.Point(682, 222)
        Me.groupBox9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox9.Name = "groupBox9"
        Me.groupBox9.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox9.Size = New System.Drawing.Size(211, 82)
        Me.groupBox9.TabIndex = 24
        Me.groupBox9.TabStop = False
        Me.groupBox9.Text = "9. Get All Information"
        '
        'groupBox8
        '
        Me.groupBox8.Controls.Add(Me.btnPJDelAllJobInfo)
        Me.groupBox8.Controls.Add(Me.txtProcessJobID8)
        Me.groupBox8.Controls.Add(Me.label28)
        Me.groupBox8.Controls.Add(Me.btnPJDelJobInfo)
        Me.groupBox8.Location = New System.Drawing.Point(682, 99)
        Me.groupBox8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox8.Name = "groupBox8"
        Me.groupBox8.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox8.Size = New System.Drawing.Size(211, 121)
        Me.groupBox8.TabIndex = 23
        Me.groupBox8.TabStop = False
        Me.groupBox8.Text = "8. PJDelJobInfo"
        '
        'btnPJReqGetJob
        '
        Me.btnPJReqGetJob.Location = New System.Drawing.Point(16, 53)
        Me.btnPJReqGetJob.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJReqGetJob.Name = "btnPJReqGetJob"
        Me.btnPJReqGetJob.Size = New System.Drawing.Size(187, 28)
        Me.btnPJReqGetJob.TabIndex = 8
        Me.btnPJReqGetJob.Text = "PJReqGetJob"
        Me.btnPJReqGetJob.UseVisualStyleBackColor = True
        '
        'label13
        '
        Me.label13.AutoSize = True
        Me.label13.Location = New System.Drawing.Point(17, 54)
        Me.label13.Name = "label13"
        Me.label13.Size = New System.Drawing.Size(100, 12)
        Me.label13.TabIndex = 11
        Me.label13.Text = "Command Value"
        '
        'groupBox7
        '
        Me.groupBox7.Controls.Add(Me.txtProcessJobID7)
        Me.groupBox7.Controls.Add(Me.label27)
        Me.groupBox7.Controls.Add(Me.btnPJReqGetJob)
        Me.groupBox7.Location = New System.Drawing.Point(682, 9)
        Me.groupBox7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox7.Name = "groupBox7"
        Me.groupBox7.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox7.Size = New System.Drawing.Size(211, 89)
        Me.groupBox7.TabIndex = 22
        Me.groupBox7.TabStop = False
        Me.groupBox7.Text = "7. PJReqGetJob"
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.label13)
        Me.groupBox4.Controls.Add(Me.txtProcessJobID5)
        Me.groupBox4.Controls.Add(Me.label14)
        Me.groupBox4.Controls.Add(Me.btnPJSetState)
        Me.groupBox4.Controls.Add(Me.cmbCommandValue5)
        Me.groupBox4.Location = New System.Drawing.Point(233, 317)
        Me.groupBox4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox4.Size = New System.Drawing.Size(211, 122)
        Me.groupBox4.TabIndex = 20
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "5. PJSetState"
        '
        'label14
        '
        Me.label14.AutoSize = True
        Me.label14.Location = New System.Drawing.Point(17, 21)
        Me.label14.Name = "label14"
        Me.label14.Size = New System.Drawing.Size(87, 12)
        Me.label14.TabIndex = 9
        Me.label14.Text = "ProcessJob ID"
        '
        'btnPJSetState
        '
        Me.btnPJSetState.Location = New System.Drawing.Point(16, 86)
        Me.btnPJSetState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJSetState.Name = "btnPJSetState"
        Me.btnPJSetState.Size = New System.Drawing.Size(187, 28)
        Me.btnPJSetState.TabIndex = 8
        Me.btnPJSetState.Text = "PJSetState"
        Me.btnPJSetState.UseVisualStyleBackColor = True
        '
        'cmbCommandValue5
        '
        Me.cmbCommandValue5.FormattingEnabled = True
        Me.cmbCommandValue5.Items.AddRange(New Object() {"0 : Pj_JobQueued", "1 : Pj_SettingUp", "2 : Pj_WaintingForStart", "3 : Pj_Processing", "4 : Pj_ProcessComplete", "5 : Pj_Reserved", "6 : Pj_Pausing", "7 : Pj_Paused", "8 : Pj_Stopping", "9 : Pj_Aborting", "10 : Pj_Stopped", "11 : Pj_Aborted", "12 : Pj_JobCanceled", "13 : Pj_JobActive", "14 : Pj_NotPaused", "15 : Pj_NotStopping", "16 : Pj_NotAbroting", "17 : Pj_JobComplete"})
        Me.cmbCommandValue5.Location = New System.Drawing.Point(17, 66)
        Me.cmbCommandValue5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCommandValue5.Name = "cmbCommandValue5"
        Me.cmbCommandValue5.Size = New System.Drawing.Size(184, 20)
        Me.cmbCommandValue5.TabIndex = 0
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.txtProcessJobID4)
        Me.groupBox3.Controls.Add(Me.label11)
        Me.groupBox3.Controls.Add(Me.btnPJSettingUpCompt)
        Me.groupBox3.Location = New System.Drawing.Point(233, 226)
        Me.groupBox3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox3.Size = New System.Drawing.Size(211, 88)
        Me.groupBox3.TabIndex = 19
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "4. PJSettingUpCompt"
        '
        'txtProcessJobID4
        '
        Me.txtProcessJobID4.Location = New System.Drawing.Point(17, 34)
        Me.txtProcessJobID4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID4.Name = "txtProcessJobID4"
        Me.txtProcessJobID4.Size = New System.Drawing.Size(184, 21)
        Me.txtProcessJobID4.TabIndex = 10
        '
        'label11
        '
        Me.label11.AutoSize = True
        Me.label11.Location = New System.Drawing.Point(17, 21)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(87, 12)
        Me.label11.TabIndex = 9
        Me.label11.Text = "ProcessJob ID"
        '
        'btnPJSettingUpCompt
        '
        Me.btnPJSettingUpCompt.Location = New System.Drawing.Point(16, 55)
        Me.btnPJSettingUpCompt.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJSettingUpCompt.Name = "btnPJSettingUpCompt"
        Me.btnPJSettingUpCompt.Size = New System.Drawing.Size(187, 28)
        Me.btnPJSettingUpCompt.TabIndex = 8
        Me.btnPJSettingUpCompt.Text = "PJSettingUpCompt"
        Me.btnPJSettingUpCompt.UseVisualStyleBackColor = True
        '
        'txtProcessJobID3
        '
        Me.txtProcessJobID3.Location = New System.Drawing.Point(17, 34)
        Me.txtProcessJobID3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID3.Name = "txtProcessJobID3"
        Me.txtProcessJobID3.Size = New System.Drawing.Size(184, 21)
        Me.txtProcessJobID3.TabIndex = 10
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.txtProcessJobID3)
        Me.groupBox2.Controls.Add(Me.label12)
        Me.groupBox2.Controls.Add(Me.btnPJSettingUpStart)
        Me.groupBox2.Location = New System.Drawing.Point(233, 134)
        Me.groupBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox2.Size = New System.Drawing.Size(211, 90)
        Me.groupBox2.TabIndex = 18
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "3. PJSettingUpStart"
        '
        'label12
        '
        Me.label12.AutoSize = True
        Me.label12.Location = New System.Drawing.Point(17, 21)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(87, 12)
        Me.label12.TabIndex = 9
        Me.label12.Text = "ProcessJob ID"
        '
        'btnPJSettingUpStart
        '
        Me.btnPJSettingUpStart.Location = New System.Drawing.Point(16, 56)
        Me.btnPJSettingUpStart.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJSettingUpStart.Name = "btnPJSettingUpStart"
        Me.btnPJSettingUpStart.Size = New System.Drawing.Size(187, 28)
        Me.btnPJSettingUpStart.TabIndex = 8
        Me.btnPJSettingUpStart.Text = "PJSettingUpStart"
        Me.btnPJSettingUpStart.UseVisualStyleBackColor = True
        '
        'label19
        '
        Me.label19.AutoSize = True
        Me.label19.Location = New System.Drawing.Point(17, 56)
        Me.label19.Name = "label19"
        Me.label19.Size = New System.Drawing.Size(100, 12)
        Me.label19.TabIndex = 11
        Me.label19.Text = "Command Value"
        '
        'txtProcessJobID2
        '
        Me.txtProcessJobID2.Location = New System.Drawing.Point(17, 34)
        Me.txtProcessJobID2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID2.Name = "txtProcessJobID2"
        Me.txtProcessJobID2.Size = New System.Drawing.Size(184, 21)
        Me.txtProcessJobID2.TabIndex = 10
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.label19)
        Me.groupBox1.Controls.Add(Me.txtProcessJobID2)
        Me.groupBox1.Controls.Add(Me.label20)
        Me.groupBox1.Controls.Add(Me.btnPJReqCommand)
        Me.groupBox1.Controls.Add(Me.cmbCommandValue2)
        Me.groupBox1.Location = New System.Drawing.Point(233, 8)
        Me.groupBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox1.Size = New System.Drawing.Size(211, 123)
        Me.groupBox1.TabIndex = 17
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "2. PJReqCommand"
        '
        'label20
        '
        Me.label20.AutoSize = True
        Me.label20.Location = New System.Drawing.Point(17, 21)
        Me.label20.Name = "label20"
        Me.label20.Size = New System.Drawing.Size(87, 12)
        Me.label20.TabIndex = 9
        Me.label20.Text = "ProcessJob ID"
        '
        'btnPJReqCommand
        '
        Me.btnPJReqCommand.Location = New System.Drawing.Point(16, 88)
        Me.btnPJReqCommand.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnPJReqCommand.Name = "btnPJReqCommand"
        Me.btnPJReqCommand.Size = New System.Drawing.Size(187, 28)
        Me.btnPJReqCommand.TabIndex = 8
        Me.btnPJReqCommand.Text = "PJReqCommand"
        Me.btnPJReqCommand.UseVisualStyleBackColor = True
        '
        'cmbCommandValue2
        '
        Me.cmbCommandValue2.FormattingEnabled = True
        Me.cmbCommandValue2.Items.AddRange(New Object() {"0 : None", "1 : START ", "2 : PAUSE", "3 : RESUME", "4 : STOP", "5 : ABORT", "6 : CANCEL"})
        Me.cmbCommandValue2.Location = New System.Drawing.Point(17, 69)
        Me.cmbCommandValue2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCommandValue2.Name = "cmbCommandValue2"
        Me.cmbCommandValue2.Size = New System.Drawing.Size(184, 20)
        Me.cmbCommandValue2.TabIndex = 0
        '
        'm_lstMsg
        '
        Me.m_lstMsg.FormattingEnabled = True
        Me.m_lstMsg.ItemHeight = 12
        Me.m_lstMsg.Location = New System.Drawing.Point(11, 443)
        Me.m_lstMsg.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.m_lstMsg.Name = "m_lstMsg"
        Me.m_lstMsg.ScrollAlwaysVisible = True
        Me.m_lstMsg.Size = New System.Drawing.Size(882, 124)
        Me.m_lstMsg.TabIndex = 25
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(17, 21)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(87, 12)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "ProcessJob ID"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.txtAttrProcessJobID)
        Me.GroupBox10.Controls.Add(Me.Label29)
        Me.GroupBox10.Controls.Add(Me.btnGetAttribute)
        Me.GroupBox10.Location = New System.Drawing.Point(682, 312)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox10.Size = New System.Drawing.Size(211, 89)
        Me.GroupBox10.TabIndex = 26
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "10. Get Attribute of ProcessJob"
        '
        'txtAttrProcessJobID
        '
        Me.txtAttrProcessJobID.Location = New System.Drawing.Point(17, 33)
        Me.txtAttrProcessJobID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtAttrProcessJobID.Name = "txtAttrProcessJobID"
        Me.txtAttrProcessJobID.Size = New System.Drawing.Size(184, 21)
        Me.txtAttrProcessJobID.TabIndex = 10
        '
        'btnGetAttribute
        '
        Me.btnGetAttribute.Location = New System.Drawing.Point(16, 53)
        Me.btnGetAttribute.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetAttribute.Name = "btnGetAttribute"
        Me.btnGetAttribute.Size = New System.Drawing.Size(187, 28)
        Me.btnGetAttribute.TabIndex = 8
        Me.btnGetAttribute.Text = "Get Attribute"
        Me.btnGetAttribute.UseVisualStyleBackColor = True
        '
        'PJ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(905, 573)
        Me.Controls.Add(Me.GroupBox10)
        Me.Controls.Add(Me.groupBox6)
        Me.Controls.Add(Me.groupBox5)
        Me.Controls.Add(Me.groupBox9)
        Me.Controls.Add(Me.groupBox8)
        Me.Controls.Add(Me.groupBox7)
        Me.Controls.Add(Me.groupBox4)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.m_lstMsg)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "PJ"
        Me.Text = "PJ"
        Me.groupBox6.ResumeLayout(False)
        Me.groupBox6.PerformLayout()
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox5.PerformLayout()
        Me.groupBox9.ResumeLayout(False)
        Me.groupBox8.ResumeLayout(False)
        Me.groupBox8.PerformLayout()
        Me.groupBox7.ResumeLayout(False)
        Me.groupBox7.PerformLayout()
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox4.PerformLayout()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents txtSlotInfo6 As TextBox
    Private WithEvents txtParamValue6 As TextBox
    Private WithEvents label15 As Label
    Private WithEvents label16 As Label
    Private WithEvents txtParamName6 As TextBox
    Private WithEvents label17 As Label
    Private WithEvents txtRecipeID6 As TextBox
    Private WithEvents label18 As Label
    Private WithEvents txtRecipeMethod6 As TextBox
    Private WithEvents label21 As Label
    Private WithEvents txtCarrierID6 As TextBox
    Private WithEvents groupBox6 As GroupBox
    Private WithEvents txtSlotInfo1 As TextBox
    Private WithEvents txtParamValue1 As TextBox
    Private WithEvents label9 As Label
    Private WithEvents label8 As Label
    Private WithEvents txtParamName1 As TextBox
    Private WithEvents label10 As Label
    Private WithEvents txtRecipeID1 As TextBox
    Private WithEvents label7 As Label
    Private WithEvents txtRecipeMethod1 As TextBox
    Private WithEvents label6 As Label
    Private WithEvents txtCarrierID1 As TextBox
    Private WithEvents label4 As Label
    Private WithEvents label5 As Label
    Private WithEvents label3 As Label
    Private WithEvents label2 As Label
    Private WithEvents txtProcessJobID1 As TextBox
    Private WithEvents label1 As Label
    Private WithEvents btnPJReqCreate As Button
    Private WithEvents cmbMtrlOrder1 As ComboBox
    Private WithEvents cmbAutoStart1 As ComboBox
    Private WithEvents cmbMtrlFormat1 As ComboBox
    Private WithEvents label22 As Label
    Private WithEvents label23 As Label
    Private WithEvents label24 As Label
    Private WithEvents label25 As Label
    Private WithEvents groupBox5 As GroupBox
    Private WithEvents txtProcessJobID6 As TextBox
    Private WithEvents label26 As Label
    Private WithEvents btnPJSetJobInfo As Button
    Private WithEvents cmbMaterialOrder6 As ComboBox
    Private WithEvents cmbAutoStart6 As ComboBox
    Private WithEvents cmbMaterialFormat6 As ComboBox
    Private WithEvents txtProcessJobID5 As TextBox
    Private WithEvents btnPJDelAllJobInfo As Button
    Private WithEvents txtProcessJobID7 As TextBox
    Private WithEvents label27 As Label
    Private WithEvents txtProcessJobID8 As TextBox
    Private WithEvents label28 As Label
    Private WithEvents btnPJGetAllJobInfo As Button
    Private WithEvents btnPJDelJobInfo As Button
    Private WithEvents btnPJReqGetAllJobID As Button
    Private WithEvents groupBox9 As GroupBox
    Private WithEvents groupBox8 As GroupBox
    Private WithEvents btnPJReqGetJob As Button
    Private WithEvents label13 As Label
    Private WithEvents groupBox7 As GroupBox
    Private WithEvents groupBox4 As GroupBox
    Private WithEvents label14 As Label
    Private WithEvents btnPJSetState As Button
    Private WithEvents cmbCommandValue5 As ComboBox
    Private WithEvents groupBox3 As GroupBox
    Private WithEvents txtProcessJobID4 As TextBox
    Private WithEvents label11 As Label
    Private WithEvents btnPJSettingUpCompt As Button
    Private WithEvents txtProcessJobID3 As TextBox
    Private WithEvents groupBox2 As GroupBox
    Private WithEvents label12 As Label
    Private WithEvents btnPJSettingUpStart As Button
    Private WithEvents label19 As Label
    Private WithEvents txtProcessJobID2 As TextBox
    Private WithEvents groupBox1 As GroupBox
    Private WithEvents label20 As Label
    Private WithEvents btnPJReqCommand As Button
    Private WithEvents cmbCommandValue2 As ComboBox
    Private WithEvents m_lstMsg As ListBox
    Private WithEvents Label29 As Label
    Private WithEvents GroupBox10 As GroupBox
    Private WithEvents txtAttrProcessJobID As TextBox
    Private WithEvents btnGetAttribute As Button
End Class
