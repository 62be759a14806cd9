<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CJ
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmbStartMethod6 = New System.Windows.Forms.ComboBox()
        Me.label12 = New System.Windows.Forms.Label()
        Me.txtProcessJobID6 = New System.Windows.Forms.TextBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.btnCJSetJobInfo = New System.Windows.Forms.Button()
        Me.groupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmbState6 = New System.Windows.Forms.ComboBox()
        Me.label10 = New System.Windows.Forms.Label()
        Me.txtControlJobID6 = New System.Windows.Forms.TextBox()
        Me.label11 = New System.Windows.Forms.Label()
        Me.btnCJReqHOQJob = New System.Windows.Forms.Button()
        Me.btnCJReqGetJob = New System.Windows.Forms.Button()
        Me.txtControlJobID5 = New System.Windows.Forms.TextBox()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnCJReqCreate = New System.Windows.Forms.Button()
        Me.txtProcessJobID1 = New System.Windows.Forms.TextBox()
        Me.lblProcessJobID1 = New System.Windows.Forms.Label()
        Me.cmbStartMethod1 = New System.Windows.Forms.ComboBox()
        Me.lblStartMethod = New System.Windows.Forms.Label()
        Me.txtControlJobID1 = New System.Windows.Forms.TextBox()
        Me.lblControlJobID1 = New System.Windows.Forms.Label()
        Me.label7 = New System.Windows.Forms.Label()
        Me.btnCJReqGetAllJobID = New System.Windows.Forms.Button()
        Me.btnCJDelJobInfo = New System.Windows.Forms.Button()
        Me.btnCJGetAllJobInfo = New System.Windows.Forms.Button()
        Me.btnCJGetHOQJob = New System.Windows.Forms.Button()
        Me.btnCJDelAllJobInfo = New System.Windows.Forms.Button()
        Me.txtControlJobID7 = New System.Windows.Forms.TextBox()
        Me.groupBox8 = New System.Windows.Forms.GroupBox()
        Me.groupBox7 = New System.Windows.Forms.GroupBox()
        Me.label9 = New System.Windows.Forms.Label()
        Me.groupBox5 = New System.Windows.Forms.GroupBox()
        Me.m_lstMsg = New System.Windows.Forms.ListBox()
        Me.btnCJReqSelect = New System.Windows.Forms.Button()
        Me.txtControlJobID2 = New System.Windows.Forms.TextBox()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtControlJobID4 = New System.Windows.Forms.TextBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.label3 = New System.Windows.Forms.Label()
        Me.txtParamName3 = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnCJReqCommand = New System.Windows.Forms.Button()
        Me.txtParamValue3 = New System.Windows.Forms.TextBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.cmbCommand3 = New System.Windows.Forms.ComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtControlJobID3 = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnGetAttribute = New System.Windows.Forms.Button()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.txtAttrControlJobID = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.groupBox6.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.groupBox8.SuspendLayout()
        Me.groupBox7.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbStartMethod6
        '
        Me.cmbStartMethod6.FormattingEnabled = True
        Me.cmbStartMethod6.Items.AddRange(New Object() {"0=USERSTART", "1=AUTOSTART"})
        Me.cmbStartMethod6.Location = New System.Drawing.Point(18, 102)
        Me.cmbStartMethod6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbStartMethod6.Name = "cmbStartMethod6"
        Me.cmbStartMethod6.Size = New System.Drawing.Size(187, 20)
        Me.cmbStartMethod6.TabIndex = 10
        '
        'label12
        '
        Me.label12.AutoSize = True
        Me.label12.Location = New System.Drawing.Point(16, 89)
        Me.label12.Name = "label12"
        Me.label12.Size = New System.Drawing.Size(76, 12)
        Me.label12.TabIndex = 9
        Me.label12.Text = "Start Method"
        '
        'txtProcessJobID6
        '
        Me.txtProcessJobID6.Location = New System.Drawing.Point(17, 134)
        Me.txtProcessJobID6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID6.Name = "txtProcessJobID6"
        Me.txtProcessJobID6.Size = New System.Drawing.Size(189, 21)
        Me.txtProcessJobID6.TabIndex = 8
        '
        'label8
        '
        Me.label8.AutoSize = True
        Me.label8.Location = New System.Drawing.Point(16, 122)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(87, 12)
        Me.label8.TabIndex = 7
        Me.label8.Text = "ProcessJob ID"
        '
        'btnCJSetJobInfo
        '
        Me.btnCJSetJobInfo.Location = New System.Drawing.Point(16, 154)
        Me.btnCJSetJobInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJSetJobInfo.Name = "btnCJSetJobInfo"
        Me.btnCJSetJobInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnCJSetJobInfo.TabIndex = 6
        Me.btnCJSetJobInfo.Text = "CJSetJobInfo"
        Me.btnCJSetJobInfo.UseVisualStyleBackColor = True
        '
        'groupBox6
        '
        Me.groupBox6.Controls.Add(Me.cmbStartMethod6)
        Me.groupBox6.Controls.Add(Me.label12)
        Me.groupBox6.Controls.Add(Me.txtProcessJobID6)
        Me.groupBox6.Controls.Add(Me.label8)
        Me.groupBox6.Controls.Add(Me.btnCJSetJobInfo)
        Me.groupBox6.Controls.Add(Me.cmbState6)
        Me.groupBox6.Controls.Add(Me.label10)
        Me.groupBox6.Controls.Add(Me.txtControlJobID6)
        Me.groupBox6.Controls.Add(Me.label11)
        Me.groupBox6.Location = New System.Drawing.Point(479, 6)
        Me.groupBox6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox6.Name = "groupBox6"
        Me.groupBox6.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox6.Size = New System.Drawing.Size(220, 194)
        Me.groupBox6.TabIndex = 17
        Me.groupBox6.TabStop = False
        Me.groupBox6.Text = "6. CJSetJobInfo"
        '
        'cmbState6
        '
        Me.cmbState6.FormattingEnabled = True
        Me.cmbState6.Items.AddRange(New Object() {"0=Queued", "1=Selected", "2=Waiting", "3=Executing", "4=Paused", "5=Completed", "6=Canceled"})
        Me.cmbState6.Location = New System.Drawing.Point(18, 69)
        Me.cmbState6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbState6.Name = "cmbState6"
        Me.cmbState6.Size = New System.Drawing.Size(187, 20)
        Me.cmbState6.TabIndex = 3
        '
        'label10
        '
        Me.label10.AutoSize = True
        Me.label10.Location = New System.Drawing.Point(15, 56)
        Me.label10.Name = "label10"
        Me.label10.Size = New System.Drawing.Size(97, 12)
        Me.label10.TabIndex = 2
        Me.label10.Text = "ControlJob State"
        '
        'txtControlJobID6
        '
        Me.txtControlJobID6.Location = New System.Drawing.Point(16, 34)
        Me.txtControlJobID6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtControlJobID6.Name = "txtControlJobID6"
        Me.txtControlJobID6.Size = New System.Drawing.Size(189, 21)
        Me.txtControlJobID6.TabIndex = 1
        '
        'label11
        '
        Me.label11.AutoSize = True
        Me.label11.Location = New System.Drawing.Point(14, 23)
        Me.label11.Name = "label11"
        Me.label11.Size = New System.Drawing.Size(80, 12)
        Me.label11.TabIndex = 0
        Me.label11.Text = "ControlJob ID"
        '
        'btnCJReqHOQJob
        '
        Me.btnCJReqHOQJob.Location = New System.Drawing.Point(16, 58)
        Me.btnCJReqHOQJob.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJReqHOQJob.Name = "btnCJReqHOQJob"
        Me.btnCJReqHOQJob.Size = New System.Drawing.Size(187, 28)
        Me.btnCJReqHOQJob.TabIndex = 6
        Me.btnCJReqHOQJob.Text = "CJReqHOQJob"
        Me.btnCJReqHOQJob.UseVisualStyleBackColor = True
        '
        'btnCJReqGetJob
        '
        Me.btnCJReqGetJob.Location = New System.Drawing.Point(16, 58)
        Me.btnCJReqGetJob.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJReqGetJob.Name = "btnCJReqGetJob"
        Me.btnCJReqGetJob.Size = New System.Drawing.Size(187, 28)
        Me.btnCJReqGetJob.TabIndex = 6
        Me.btnCJReqGetJob.Text = "CJReqGetJob"
        Me.btnCJReqGetJob.UseVisualStyleBackColor = True
        '
        'txtControlJobID5
        '
        Me.txtControlJobID5.Location = New System.Drawing.Point(16, 38)
        Me.txtControlJobID5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtControlJobID5.Name = "txtControlJobID5"
        Me.txtControlJobID5.Size = New System.Drawing.Size(189, 21)
        Me.txtControlJobID5.TabIndex = 1
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.btnCJReqCreate)
        Me.groupBox1.Controls.Add(Me.txtProcessJobID1)
        Me.groupBox1.Controls.Add(Me.lblProcessJobID1)
        Me.groupBox1.Controls.Add(Me.cmbStartMethod1)
        Me.groupBox1.Controls.Add(Me.lblStartMethod)
        Me.groupBox1.Controls.Add(Me.txtControlJobID1)
        Me.groupBox1.Controls.Add(Me.lblControlJobID1)
        Me.groupBox1.Location = New System.Drawing.Point(11, 6)
        Me.groupBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox1.Size = New System.Drawing.Size(220, 164)
        Me.groupBox1.TabIndex = 12
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "1. CJReqCreate"
        '
        'btnCJReqCreate
        '
        Me.btnCJReqCreate.Location = New System.Drawing.Point(15, 122)
        Me.btnCJReqCreate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJReqCreate.Name = "btnCJReqCreate"
        Me.btnCJReqCreate.Size = New System.Drawing.Size(187, 28)
        Me.btnCJReqCreate.TabIndex = 6
        Me.btnCJReqCreate.Text = "CJReqCreate"
        Me.btnCJReqCreate.UseVisualStyleBackColor = True
        '
        'txtProcessJobID1
        '
        Me.txtProcessJobID1.Location = New System.Drawing.Point(16, 102)
        Me.txtProcessJobID1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtProcessJobID1.Name = "txtProcessJobID1"
        Me.txtProcessJobID1.Size = New System.Drawing.Size(189, 21)
        Me.txtProcessJobID1.TabIndex = 5
        '
        'lblProcessJobID1
        '
        Me.lblProcessJobID1.AutoSize = True
        Me.lblProcessJobID1.Location = New System.Drawing.Point(15, 89)
        Me.lblProcessJobID1.Name = "lblProcessJobID1"
        Me.lblProcessJobID1.Size = New System.Drawing.Size(87, 12)
        Me.lblProcessJobID1.TabIndex = 4
        Me.lblProcessJobID1.Text = "ProcessJob ID"
        '
        'cmbStartMethod1
        '
        Me.cmbStartMethod1.FormattingEnabled = True
        Me.cmbStartMethod1.Items.AddRange(New Object() {"0=USERSTART", "1=AUTOSTART"})
        Me.cmbStartMethod1.Location = New System.Drawing.Point(17, 69)
        Me.cmbStartMethod1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbStartMethod1.Name = "cmbStartMethod1"
        Me.cmbStartMethod1.Size = New System.Drawing.Size(187, 20)
        Me.cmbStartMethod1.TabIndex = 3
        '
        'lblStartMethod
        '
        Me.lblStartMethod.AutoSize = True
        Me.lblStartMethod.Location = New System.Drawing.Point(15, 56)
        Me.lblStartMethod.Name = "lblStartMethod"
        Me.lblStartMethod.Size = New System.Drawing.Size(76, 12)
        Me.lblStartMethod.TabIndex = 2
        Me.lblStartMethod.Text = "Start Method"
        '
        'txtControlJobID1
        '
        Me.txtControlJobID1.Location = New System.Drawing.Point(16, 35)
        Me.txtControlJobID1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtControlJobID1.Name = "txtControlJobID1"
        Me.txtControlJobID1.Size = New System.Drawing.Size(189, 21)
        Me.txtControlJobID1.TabIndex = 1
        '
        'lblControlJobID1
        '
        Me.lblControlJobID1.AutoSize = True
        Me.lblControlJobID1.Location = New System.Drawing.Point(14, 23)
        Me.lblControlJobID1.Name = "lblControlJobID1"
        Me.lblControlJobID1.Size = New System.Drawing.Size(80, 12)
        Me.lblControlJobID1.TabIndex = 0
        Me.lblControlJobID1.Text = "ControlJob ID"
        '
        'label7
        '
        Me.label7.AutoSize = True
        Me.label7.Location = New System.Drawing.Point(14, 23)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(80, 12)
        Me.label7.TabIndex = 0
        Me.label7.Text = "ControlJob ID"
        '
        'btnCJReqGetAllJobID
        '
        Me.btnCJReqGetAllJobID.Location = New System.Drawing.Point(16, 74)
        Me.btnCJReqGetAllJobID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJReqGetAllJobID.Name = "btnCJReqGetAllJobID"
        Me.btnCJReqGetAllJobID.Size = New System.Drawing.Size(187, 28)
        Me.btnCJReqGetAllJobID.TabIndex = 8
        Me.btnCJReqGetAllJobID.Text = "CJReqGetAllJobID"
        Me.btnCJReqGetAllJobID.UseVisualStyleBackColor = True
        '
        'btnCJDelJobInfo
        '
        Me.btnCJDelJobInfo.Location = New System.Drawing.Point(15, 57)
        Me.btnCJDelJobInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJDelJobInfo.Name = "btnCJDelJobInfo"
        Me.btnCJDelJobInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnCJDelJobInfo.TabIndex = 6
        Me.btnCJDelJobInfo.Text = "CJDelJobInfo"
        Me.btnCJDelJobInfo.UseVisualStyleBackColor = True
        '
        'btnCJGetAllJobInfo
        '
        Me.btnCJGetAllJobInfo.Location = New System.Drawing.Point(16, 46)
        Me.btnCJGetAllJobInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJGetAllJobInfo.Name = "btnCJGetAllJobInfo"
        Me.btnCJGetAllJobInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnCJGetAllJobInfo.TabIndex = 7
        Me.btnCJGetAllJobInfo.Text = "CJGetAllJobInfo"
        Me.btnCJGetAllJobInfo.UseVisualStyleBackColor = True
        '
        'btnCJGetHOQJob
        '
        Me.btnCJGetHOQJob.Location = New System.Drawing.Point(16, 19)
        Me.btnCJGetHOQJob.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJGetHOQJob.Name = "btnCJGetHOQJob"
        Me.btnCJGetHOQJob.Size = New System.Drawing.Size(187, 28)
        Me.btnCJGetHOQJob.TabIndex = 6
        Me.btnCJGetHOQJob.Text = "CJGetHOQJob"
        Me.btnCJGetHOQJob.UseVisualStyleBackColor = True
        '
        'btnCJDelAllJobInfo
        '
        Me.btnCJDelAllJobInfo.Location = New System.Drawing.Point(16, 101)
        Me.btnCJDelAllJobInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJDelAllJobInfo.Name = "btnCJDelAllJobInfo"
        Me.btnCJDelAllJobInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnCJDelAllJobInfo.TabIndex = 9
        Me.btnCJDelAllJobInfo.Text = "CJDelAllJobInfo"
        Me.btnCJDelAllJobInfo.UseVisualStyleBackColor = True
        '
        'txtControlJobID7
        '
        Me.txtControlJobID7.Location = New System.Drawing.Point(16, 37)
        Me.txtControlJobID7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtControlJobID7.Name = "txtControlJobID7"
        Me.txtControlJobID7.Size = New System.Drawing.Size(189, 21)
        Me.txtControlJobID7.TabIndex = 1
        '
        'groupBox8
        '
        Me.groupBox8.Controls.Add(Me.btnCJDelAllJobInfo)
        Me.groupBox8.Controls.Add(Me.btnCJReqGetAllJobID)
        Me.groupBox8.Controls.Add(Me.btnCJGetAllJobInfo)
        Me.groupBox8.Controls.Add(Me.btnCJGetHOQJob)
        Me.groupBox8.Location = New System.Drawing.Point(479, 300)
        Me.groupBox8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox8.Name = "groupBox8"
        Me.groupBox8.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox8.Size = New System.Drawing.Size(220, 139)
        Me.groupBox8.TabIndex = 19
        Me.groupBox8.TabStop = False
        Me.groupBox8.Text = "8. Other Operation"
        '
        'groupBox7
        '
        Me.groupBox7.Controls.Add(Me.btnCJDelJobInfo)
        Me.groupBox7.Controls.Add(Me.txtControlJobID7)
        Me.groupBox7.Controls.Add(Me.label9)
        Me.groupBox7.Location = New System.Drawing.Point(479, 202)
        Me.groupBox7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox7.Name = "groupBox7"
        Me.groupBox7.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox7.Size = New System.Drawing.Size(220, 94)
        Me.groupBox7.TabIndex = 18
        Me.groupBox7.TabStop = False
        Me.groupBox7.Text = "7. CJDelJobInfo"
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.Location = New System.Drawing.Point(14, 23)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(80, 12)
        Me.label9.TabIndex = 0
        Me.label9.Text = "ControlJob ID"
        '
        'groupBox5
        '
        Me.groupBox5.Controls.Add(Me.btnCJReqGetJob)
        Me.groupBox5.Controls.Add(Me.txtControlJobID5)
        Me.groupBox5.Controls.Add(Me.label7)
        Me.groupBox5.Location = New System.Drawing.Point(253, 300)
        Me.groupBox5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox5.Size = New System.Drawing.Size(220, 95)
        Me.groupBox5.TabIndex = 16
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "5. CJReqGetJob"
        '
        'm_lstMsg
        '
        Me.m_lstMsg.FormattingEnabled = True
        Me.m_lstMsg.ItemHeight = 12
        Me.m_lstMsg.Location = New System.Drawing.Point(10, 443)
        Me.m_lstMsg.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.m_lstMsg.Name = "m_lstMsg"
        Me.m_lstMsg.ScrollAlwaysVisible = True
        Me.m_lstMsg.Size = New System.Drawing.Size(689, 124)
        Me.m_lstMsg.TabIndex = 20
        '
        'btnCJReqSelect
        '
        Me.btnCJReqSelect.Location = New System.Drawing.Point(16, 56)
        Me.btnCJReqSelect.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJReqSelect.Name = "btnCJReqSelect"
        Me.btnCJReqSelect.Size = New System.Drawing.Size(187, 28)
        Me.btnCJReqSelect.TabIndex = 6
        Me.btnCJReqSelect.Text = "CJReqSelect"
        Me.btnCJReqSelect.UseVisualStyleBackColor = True
        '
        'txtControlJobID2
        '
        Me.txtControlJobID2.Location = New System.Drawing.Point(16, 35)
        Me.txtControlJobID2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtControlJobID2.Name = "txtControlJobID2"
        Me.txtControlJobID2.Size = New System.Drawing.Size(189, 21)
        Me.txtControlJobID2.TabIndex = 1
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.btnCJReqHOQJob)
        Me.groupBox4.Controls.Add(Me.txtControlJobID4)
        Me.groupBox4.Controls.Add(Me.label6)
        Me.groupBox4.Location = New System.Drawing.Point(253, 202)
        Me.groupBox4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox4.Size = New System.Drawing.Size(220, 94)
        Me.groupBox4.TabIndex = 15
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "4. CJReqHOQJob"
        '
        'txtControlJobID4
        '
        Me.txtControlJobID4.Location = New System.Drawing.Point(16, 38)
        Me.txtControlJobID4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtControlJobID4.Name = "txtControlJobID4"
        Me.txtControlJobID4.Size = New System.Drawing.Size(189, 21)
        Me.txtControlJobID4.TabIndex = 1
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Location = New System.Drawing.Point(14, 23)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(80, 12)
        Me.label6.TabIndex = 0
        Me.label6.Text = "ControlJob ID"
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(14, 23)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(80, 12)
        Me.label3.TabIndex = 0
        Me.label3.Text = "ControlJob ID"
        '
        'txtParamName3
        '
        Me.txtParamName3.Location = New System.Drawing.Point(17, 102)
        Me.txtParamName3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtParamName3.Name = "txtParamName3"
        Me.txtParamName3.Size = New System.Drawing.Size(189, 21)
        Me.txtParamName3.TabIndex = 8
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(16, 90)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(164, 12)
        Me.label5.TabIndex = 7
        Me.label5.Text = "Command Parameter Name"
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.txtParamName3)
        Me.groupBox3.Controls.Add(Me.label5)
        Me.groupBox3.Controls.Add(Me.btnCJReqCommand)
        Me.groupBox3.Controls.Add(Me.txtParamValue3)
        Me.groupBox3.Controls.Add(Me.label1)
        Me.groupBox3.Controls.Add(Me.cmbCommand3)
        Me.groupBox3.Controls.Add(Me.label2)
        Me.groupBox3.Controls.Add(Me.txtControlJobID3)
        Me.groupBox3.Controls.Add(Me.label4)
        Me.groupBox3.Location = New System.Drawing.Point(253, 6)
        Me.groupBox3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox3.Size = New System.Drawing.Size(220, 194)
        Me.groupBox3.TabIndex = 14
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "3. CJReqCommand"
        '
        'btnCJReqCommand
        '
        Me.btnCJReqCommand.Location = New System.Drawing.Point(16, 158)
        Me.btnCJReqCommand.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCJReqCommand.Name = "btnCJReqCommand"
        Me.btnCJReqCommand.Size = New System.Drawing.Size(187, 28)
        Me.btnCJReqCommand.TabIndex = 6
        Me.btnCJReqCommand.Text = "CJReqCommand"
        Me.btnCJReqCommand.UseVisualStyleBackColor = True
        '
        'txtParamValue3
        '
        Me.txtParamValue3.Location = New System.Drawing.Point(16, 138)
        Me.txtParamValue3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtParamValue3.Name = "txtParamValue3"
        Me.txtParamValue3.Size = New System.Drawing.Size(189, 21)
        Me.txtParamValue3.TabIndex = 5
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(15, 125)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(162, 12)
        Me.label1.TabIndex = 4
        Me.label1.Text = "Command Parameter Value"
        '
        'cmbCommand3
        '
        Me.cmbCommand3.FormattingEnabled = True
        Me.cmbCommand3.Items.AddRange(New Object() {"1: START", "2: PAUSE", "3: RESUME", "4: CANCEL", "5: DESELECT", "6: STOP", "7: ABORT", "8: Head of Queue"})
        Me.cmbCommand3.Location = New System.Drawing.Point(18, 69)
        Me.cmbCommand3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCommand3.Name = "cmbCommand3"
        Me.cmbCommand3.Size = New System.Drawing.Size(187, 20)
        Me.cmbCommand3.TabIndex = 3
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(15, 56)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(128, 12)
        Me.label2.TabIndex = 2
        Me.label2.Text = "ControlJob Command"
        '
        'txtControlJobID3
        '
        Me.txtControlJobID3.Location = New System.Drawing.Point(16, 34)
        Me.txtControlJobID3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtControlJobID3.Name = "txtControlJobID3"
        Me.txtControlJobID3.Size = New System.Drawing.Size(189, 21)
        Me.txtControlJobID3.TabIndex = 1
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(14, 23)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(80, 12)
        Me.label4.TabIndex = 0
        Me.label4.Text = "ControlJob ID"
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnCJReqSelect)
        Me.groupBox2.Controls.Add(Me.txtControlJobID2)
        Me.groupBox2.Controls.Add(Me.label3)
        Me.groupBox2.Location = New System.Drawing.Point(11, 174)
        Me.groupBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox2.Size = New System.Drawing.Size(220, 92)
        Me.groupBox2.TabIndex = 13
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "2. CJReqSelect"
        '
        'btnGetAttribute
        '
        Me.btnGetAttribute.Location = New System.Drawing.Point(15, 59)
        Me.btnGetAttribute.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetAttribute.Name = "btnGetAttribute"
        Me.btnGetAttribute.Size = New System.Drawing.Size(190, 28)
        Me.btnGetAttribute.TabIndex = 6
        Me.btnGetAttribute.Text = "Get Attribute"
        Me.btnGetAttribute.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.btnGetAttribute)
        Me.GroupBox9.Controls.Add(Me.txtAttrControlJobID)
        Me.GroupBox9.Controls.Add(Me.Label13)
        Me.GroupBox9.Location = New System.Drawing.Point(10, 300)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox9.Size = New System.Drawing.Size(220, 94)
        Me.GroupBox9.TabIndex = 21
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "9. Get Attribute of ControlJob"
        '
        'txtAttrControlJobID
        '
        Me.txtAttrControlJobID.Location = New System.Drawing.Point(16, 37)
        Me.txtAttrControlJobID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtAttrControlJobID.Name = "txtAttrControlJobID"
        Me.txtAttrControlJobID.Size = New System.Drawing.Size(189, 21)
        Me.txtAttrControlJobID.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(14, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 12)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "ControlJob ID"
        '
        'CJ
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(709, 573)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.groupBox6)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.groupBox8)
        Me.Controls.Add(Me.groupBox7)
        Me.Controls.Add(Me.groupBox5)
        Me.Controls.Add(Me.m_lstMsg)
        Me.Controls.Add(Me.groupBox4)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "CJ"
        Me.Text = "CJ"
        Me.groupBox6.ResumeLayout(False)
        Me.groupBox6.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.groupBox8.ResumeLayout(False)
        Me.groupBox7.ResumeLayout(False)
        Me.groupBox7.PerformLayout()
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox5.PerformLayout()
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox4.PerformLayout()
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox2.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents cmbStartMethod6 As System.Windows.Forms.ComboBox
    Private WithEvents label12 As System.Windows.Forms.Label
    Private WithEvents txtProcessJobID6 As System.Windows.Forms.TextBox
    Private WithEvents label8 As System.Windows.Forms.Label
    Private WithEvents btnCJSetJobInfo As System.Windows.Forms.Button
    Private WithEvents groupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents cmbState6 As System.Windows.Forms.ComboBox
    Private WithEvents label10 As System.Windows.Forms.Label
    Private WithEvents txtControlJobID6 As System.Windows.Forms.TextBox
    Private WithEvents label11 As System.Windows.Forms.Label
    Private WithEvents btnCJReqHOQJob As System.Windows.Forms.Button
    Private WithEvents btnCJReqGetJob As System.Windows.Forms.Button
    Private WithEvents txtControlJobID5 As System.Windows.Forms.TextBox
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents btnCJReqCreate As System.Windows.Forms.Button
    Private WithEvents txtProcessJobID1 As System.Windows.Forms.TextBox
    Private WithEvents lblProcessJobID1 As System.Windows.Forms.Label
    Private WithEvents cmbStartMethod1 As System.Windows.Forms.ComboBox
    Private WithEvents lblStartMethod As System.Windows.Forms.Label
    Private WithEvents txtControlJobID1 As System.Windows.Forms.TextBox
    Private WithEvents lblControlJobID1 As System.Windows.Forms.Label
    Private WithEvents label7 As System.Windows.Forms.Label
    Private WithEvents btnCJReqGetAllJobID As System.Windows.Forms.Button
    Private WithEvents btnCJDelJobInfo As System.Windows.Forms.Button
    Private WithEvents btnCJGetAllJobInfo As System.Windows.Forms.Button
    Private WithEvents btnCJGetHOQJob As System.Windows.Forms.Button
    Private WithEvents btnCJDelAllJobInfo As System.Windows.Forms.Button
    Private WithEvents txtControlJobID7 As System.Windows.Forms.TextBox
    Private WithEvents groupBox8 As System.Windows.Forms.GroupBox
    Private WithEvents groupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents label9 As System.Windows.Forms.Label
    Private WithEvents groupBox5 As System.Windows.Forms.GroupBox
    Private WithEvents m_lstMsg As System.Windows.Forms.ListBox
    Private WithEvents btnCJReqSelect As System.Windows.Forms.Button
    Private WithEvents txtControlJobID2 As System.Windows.Forms.TextBox
    Private WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents txtControlJobID4 As System.Windows.Forms.TextBox
    Private WithEvents label6 As System.Windows.Forms.Label
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents txtParamName3 As System.Windows.Forms.TextBox
    Private WithEvents label5 As System.Windows.Forms.Label
    Private WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents btnCJReqCommand As System.Windows.Forms.Button
    Private WithEvents txtParamValue3 As System.Windows.Forms.TextBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents cmbCommand3 As System.Windows.Forms.ComboBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents txtControlJobID3 As System.Windows.Forms.TextBox
    Private WithEvents label4 As System.Windows.Forms.Label
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents btnGetAttribute As System.Windows.Forms.Button
    Private WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Private WithEvents txtAttrControlJobID As System.Windows.Forms.TextBox
    Private WithEvents Label13 As System.Windows.Forms.Label
End Class
