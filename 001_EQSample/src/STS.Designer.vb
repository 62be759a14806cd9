<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class STS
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
    '코드 편집기에는 수정할 수 없습니다.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.groupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnRequestCancelSubstrate = New System.Windows.Forms.Button()
        Me.cmbSubstID8 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstLocID8 = New System.Windows.Forms.ComboBox()
        Me.groupBox18 = New System.Windows.Forms.GroupBox()
        Me.btnSetBatchLocInfo = New System.Windows.Forms.Button()
        Me.btnSetSubstrateLocInfo = New System.Windows.Forms.Button()
        Me.cmbSubstID1 = New System.Windows.Forms.ComboBox()
        Me.cmbBatchLocID1 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstLocID1 = New System.Windows.Forms.ComboBox()
        Me.btnRequestCreateSubstrate = New System.Windows.Forms.Button()
        Me.btnSetSubstrateInfo = New System.Windows.Forms.Button()
        Me.cmbSubstID6 = New System.Windows.Forms.ComboBox()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmbSubstID7 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstLocID7 = New System.Windows.Forms.ComboBox()
        Me.cmbReadingState5 = New System.Windows.Forms.ComboBox()
        Me.groupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnRequestProceedSubstrate = New System.Windows.Forms.Button()
        Me.cmbReadSubstID9 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstID9 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstLocID9 = New System.Windows.Forms.ComboBox()
        Me.cmbProcessingState5 = New System.Windows.Forms.ComboBox()
        Me.cmbTransportState5 = New System.Windows.Forms.ComboBox()
        Me.btnRequestDeleteSubstrate = New System.Windows.Forms.Button()
        Me.btnSetSubstrateID = New System.Windows.Forms.Button()
        Me.cmbSubstID10 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstReadID11 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstID11 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstLocID11 = New System.Windows.Forms.ComboBox()
        Me.m_lstMsg = New System.Windows.Forms.ListBox()
        Me.groupBox8 = New System.Windows.Forms.GroupBox()
        Me.cmbResult = New System.Windows.Forms.ComboBox()
        Me.cmbSubstLocID10 = New System.Windows.Forms.ComboBox()
        Me.groupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnSetMaterialArrived = New System.Windows.Forms.Button()
        Me.btnSetBatchTransportState = New System.Windows.Forms.Button()
        Me.btnSetTransportState = New System.Windows.Forms.Button()
        Me.cmbState2 = New System.Windows.Forms.ComboBox()
        Me.groupBox10 = New System.Windows.Forms.GroupBox()
        Me.cmbSubstID2 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstLocID2 = New System.Windows.Forms.ComboBox()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnSetBatchProcessingState = New System.Windows.Forms.Button()
        Me.btnSetProcessingState = New System.Windows.Forms.Button()
        Me.cmbState3 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstID3 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstLocID3 = New System.Windows.Forms.ComboBox()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmbSubstID5 = New System.Windows.Forms.ComboBox()
        Me.cmbSubstLocID5 = New System.Windows.Forms.ComboBox()
        Me.btnDeleteAllSubstrateInfo = New System.Windows.Forms.Button()
        Me.groupBox11 = New System.Windows.Forms.GroupBox()
        Me.btnDeleteSubstrateInfo = New System.Windows.Forms.Button()
        Me.cmbSubstID4 = New System.Windows.Forms.ComboBox()
        Me.groupBox9 = New System.Windows.Forms.GroupBox()
        Me.btnGetSubstrateState = New System.Windows.Forms.Button()
        Me.btnGetSubstrateLocID = New System.Windows.Forms.Button()
        Me.btnGetSubstrateID = New System.Windows.Forms.Button()
        Me.btnGetAllSubstrateInfo = New System.Windows.Forms.Button()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.txtAttrSubstrateID = New System.Windows.Forms.TextBox()
        Me.btnGetAttribute = New System.Windows.Forms.Button()
        Me.groupBox5.SuspendLayout()
        Me.groupBox18.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox6.SuspendLayout()
        Me.groupBox8.SuspendLayout()
        Me.groupBox7.SuspendLayout()
        Me.groupBox10.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox11.SuspendLayout()
        Me.groupBox9.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox5
        '
        Me.groupBox5.Controls.Add(Me.btnRequestCancelSubstrate)
        Me.groupBox5.Controls.Add(Me.cmbSubstID8)
        Me.groupBox5.Controls.Add(Me.cmbSubstLocID8)
        Me.groupBox5.Location = New System.Drawing.Point(462, 7)
        Me.groupBox5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox5.Size = New System.Drawing.Size(211, 90)
        Me.groupBox5.TabIndex = 37
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "8. Request Cancel Substrate"
        '
        'btnRequestCancelSubstrate
        '
        Me.btnRequestCancelSubstrate.Location = New System.Drawing.Point(11, 58)
        Me.btnRequestCancelSubstrate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestCancelSubstrate.Name = "btnRequestCancelSubstrate"
        Me.btnRequestCancelSubstrate.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestCancelSubstrate.TabIndex = 7
        Me.btnRequestCancelSubstrate.Text = "Request Cancel Substrate"
        Me.btnRequestCancelSubstrate.UseVisualStyleBackColor = True
        '
        'cmbSubstID8
        '
        Me.cmbSubstID8.FormattingEnabled = True
        Me.cmbSubstID8.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID8.Location = New System.Drawing.Point(14, 39)
        Me.cmbSubstID8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID8.Name = "cmbSubstID8"
        Me.cmbSubstID8.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID8.TabIndex = 1
        '
        'cmbSubstLocID8
        '
        Me.cmbSubstLocID8.FormattingEnabled = True
        Me.cmbSubstLocID8.Items.AddRange(New Object() {"SUBLOC1", "SUBLOC2", "SUBLOC3", "SUBLOC4", "SUBLOC5"})
        Me.cmbSubstLocID8.Location = New System.Drawing.Point(14, 21)
        Me.cmbSubstLocID8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstLocID8.Name = "cmbSubstLocID8"
        Me.cmbSubstLocID8.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstLocID8.TabIndex = 0
        '
        'groupBox18
        '
        Me.groupBox18.Controls.Add(Me.btnSetBatchLocInfo)
        Me.groupBox18.Controls.Add(Me.btnSetSubstrateLocInfo)
        Me.groupBox18.Controls.Add(Me.cmbSubstID1)
        Me.groupBox18.Controls.Add(Me.cmbBatchLocID1)
        Me.groupBox18.Controls.Add(Me.cmbSubstLocID1)
        Me.groupBox18.Location = New System.Drawing.Point(10, 9)
        Me.groupBox18.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox18.Name = "groupBox18"
        Me.groupBox18.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox18.Size = New System.Drawing.Size(211, 151)
        Me.groupBox18.TabIndex = 30
        Me.groupBox18.TabStop = False
        Me.groupBox18.Text = "1. Set Substrate Location"
        '
        'btnSetBatchLocInfo
        '
        Me.btnSetBatchLocInfo.Location = New System.Drawing.Point(11, 112)
        Me.btnSetBatchLocInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetBatchLocInfo.Name = "btnSetBatchLocInfo"
        Me.btnSetBatchLocInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnSetBatchLocInfo.TabIndex = 8
        Me.btnSetBatchLocInfo.Text = "Set Batch Loc Info"
        Me.btnSetBatchLocInfo.UseVisualStyleBackColor = True
        '
        'btnSetSubstrateLocInfo
        '
        Me.btnSetSubstrateLocInfo.Location = New System.Drawing.Point(11, 84)
        Me.btnSetSubstrateLocInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetSubstrateLocInfo.Name = "btnSetSubstrateLocInfo"
        Me.btnSetSubstrateLocInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnSetSubstrateLocInfo.TabIndex = 7
        Me.btnSetSubstrateLocInfo.Text = "Set Substrate Loc Info"
        Me.btnSetSubstrateLocInfo.UseVisualStyleBackColor = True
        '
        'cmbSubstID1
        '
        Me.cmbSubstID1.FormattingEnabled = True
        Me.cmbSubstID1.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID1.Location = New System.Drawing.Point(14, 62)
        Me.cmbSubstID1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID1.Name = "cmbSubstID1"
        Me.cmbSubstID1.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID1.TabIndex = 2
        '
        'cmbBatchLocID1
        '
        Me.cmbBatchLocID1.FormattingEnabled = True
        Me.cmbBatchLocID1.Items.AddRange(New Object() {"BATCHLOC1.01", "BATCHLOC1.25", "BATCHLOC2.01", "BATCHLOC2.25", "BATCHLOC3.01", "BATCHLOC3.25", "BATCHLOC4.01", "BATCHLOC4.25", "BATCHLOC5.01", "BATCHLOC5.25"})
        Me.cmbBatchLocID1.Location = New System.Drawing.Point(14, 42)
        Me.cmbBatchLocID1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbBatchLocID1.Name = "cmbBatchLocID1"
        Me.cmbBatchLocID1.Size = New System.Drawing.Size(184, 20)
        Me.cmbBatchLocID1.TabIndex = 1
        '
        'cmbSubstLocID1
        '
        Me.cmbSubstLocID1.FormattingEnabled = True
        Me.cmbSubstLocID1.Items.AddRange(New Object() {"SUBLOC1", "SUBLOC2", "SUBLOC3", "SUBLOC4", "SUBLOC5"})
        Me.cmbSubstLocID1.Location = New System.Drawing.Point(14, 22)
        Me.cmbSubstLocID1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstLocID1.Name = "cmbSubstLocID1"
        Me.cmbSubstLocID1.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstLocID1.TabIndex = 0
        '
        'btnRequestCreateSubstrate
        '
        Me.btnRequestCreateSubstrate.Location = New System.Drawing.Point(11, 62)
        Me.btnRequestCreateSubstrate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestCreateSubstrate.Name = "btnRequestCreateSubstrate"
        Me.btnRequestCreateSubstrate.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestCreateSubstrate.TabIndex = 7
        Me.btnRequestCreateSubstrate.Text = "Request Create Substrate"
        Me.btnRequestCreateSubstrate.UseVisualStyleBackColor = True
        '
        'btnSetSubstrateInfo
        '
        Me.btnSetSubstrateInfo.Location = New System.Drawing.Point(11, 122)
        Me.btnSetSubstrateInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetSubstrateInfo.Name = "btnSetSubstrateInfo"
        Me.btnSetSubstrateInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnSetSubstrateInfo.TabIndex = 7
        Me.btnSetSubstrateInfo.Text = "Set Substrate Info"
        Me.btnSetSubstrateInfo.UseVisualStyleBackColor = True
        '
        'cmbSubstID6
        '
        Me.cmbSubstID6.FormattingEnabled = True
        Me.cmbSubstID6.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID6.Location = New System.Drawing.Point(14, 21)
        Me.cmbSubstID6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID6.Name = "cmbSubstID6"
        Me.cmbSubstID6.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID6.TabIndex = 0
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.btnRequestCreateSubstrate)
        Me.groupBox4.Controls.Add(Me.cmbSubstID7)
        Me.groupBox4.Controls.Add(Me.cmbSubstLocID7)
        Me.groupBox4.Location = New System.Drawing.Point(235, 371)
        Me.groupBox4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox4.Size = New System.Drawing.Size(211, 102)
        Me.groupBox4.TabIndex = 36
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "7. Request Create Substrate"
        '
        'cmbSubstID7
        '
        Me.cmbSubstID7.FormattingEnabled = True
        Me.cmbSubstID7.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID7.Location = New System.Drawing.Point(14, 41)
        Me.cmbSubstID7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID7.Name = "cmbSubstID7"
        Me.cmbSubstID7.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID7.TabIndex = 1
        '
        'cmbSubstLocID7
        '
        Me.cmbSubstLocID7.FormattingEnabled = True
        Me.cmbSubstLocID7.Items.AddRange(New Object() {"SUBLOC1", "SUBLOC2", "SUBLOC3", "SUBLOC4", "SUBLOC5"})
        Me.cmbSubstLocID7.Location = New System.Drawing.Point(14, 21)
        Me.cmbSubstLocID7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstLocID7.Name = "cmbSubstLocID7"
        Me.cmbSubstLocID7.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstLocID7.TabIndex = 0
        '
        'cmbReadingState5
        '
        Me.cmbReadingState5.FormattingEnabled = True
        Me.cmbReadingState5.Items.AddRange(New Object() {"0 - SubID_NotConfirm", "1 - SubID_WaitingForHost", "2 - SubID_Confirmed", "3 - SubID_Failed"})
        Me.cmbReadingState5.Location = New System.Drawing.Point(14, 102)
        Me.cmbReadingState5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbReadingState5.Name = "cmbReadingState5"
        Me.cmbReadingState5.Size = New System.Drawing.Size(184, 20)
        Me.cmbReadingState5.TabIndex = 4
        '
        'groupBox6
        '
        Me.groupBox6.Controls.Add(Me.btnRequestProceedSubstrate)
        Me.groupBox6.Controls.Add(Me.cmbReadSubstID9)
        Me.groupBox6.Controls.Add(Me.cmbSubstID9)
        Me.groupBox6.Controls.Add(Me.cmbSubstLocID9)
        Me.groupBox6.Location = New System.Drawing.Point(462, 101)
        Me.groupBox6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox6.Name = "groupBox6"
        Me.groupBox6.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox6.Size = New System.Drawing.Size(211, 110)
        Me.groupBox6.TabIndex = 38
        Me.groupBox6.TabStop = False
        Me.groupBox6.Text = "9. Set Processing State"
        '
        'btnRequestProceedSubstrate
        '
        Me.btnRequestProceedSubstrate.Location = New System.Drawing.Point(11, 77)
        Me.btnRequestProceedSubstrate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestProceedSubstrate.Name = "btnRequestProceedSubstrate"
        Me.btnRequestProceedSubstrate.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestProceedSubstrate.TabIndex = 7
        Me.btnRequestProceedSubstrate.Text = "Request Proceed Substrate"
        Me.btnRequestProceedSubstrate.UseVisualStyleBackColor = True
        '
        'cmbReadSubstID9
        '
        Me.cmbReadSubstID9.FormattingEnabled = True
        Me.cmbReadSubstID9.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbReadSubstID9.Location = New System.Drawing.Point(14, 58)
        Me.cmbReadSubstID9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbReadSubstID9.Name = "cmbReadSubstID9"
        Me.cmbReadSubstID9.Size = New System.Drawing.Size(184, 20)
        Me.cmbReadSubstID9.TabIndex = 2
        '
        'cmbSubstID9
        '
        Me.cmbSubstID9.FormattingEnabled = True
        Me.cmbSubstID9.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID9.Location = New System.Drawing.Point(14, 40)
        Me.cmbSubstID9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID9.Name = "cmbSubstID9"
        Me.cmbSubstID9.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID9.TabIndex = 1
        '
        'cmbSubstLocID9
        '
        Me.cmbSubstLocID9.FormattingEnabled = True
        Me.cmbSubstLocID9.Items.AddRange(New Object() {"SUBLOC1", "SUBLOC2", "SUBLOC3", "SUBLOC4", "SUBLOC5"})
        Me.cmbSubstLocID9.Location = New System.Drawing.Point(14, 22)
        Me.cmbSubstLocID9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstLocID9.Name = "cmbSubstLocID9"
        Me.cmbSubstLocID9.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstLocID9.TabIndex = 0
        '
        'cmbProcessingState5
        '
        Me.cmbProcessingState5.FormattingEnabled = True
        Me.cmbProcessingState5.Items.AddRange(New Object() {"0 - NeedsProcessing", "1 - InProcess", "2 - Processed", "3 - Aborted", "4 - Stopped", "5 - Rejected", "6 - Skipped"})
        Me.cmbProcessingState5.Location = New System.Drawing.Point(14, 82)
        Me.cmbProcessingState5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbProcessingState5.Name = "cmbProcessingState5"
        Me.cmbProcessingState5.Size = New System.Drawing.Size(184, 20)
        Me.cmbProcessingState5.TabIndex = 3
        '
        'cmbTransportState5
        '
        Me.cmbTransportState5.FormattingEnabled = True
        Me.cmbTransportState5.Items.AddRange(New Object() {"0 - AtSource", "1 - AtWork", "2 - AtDestination"})
        Me.cmbTransportState5.Location = New System.Drawing.Point(14, 62)
        Me.cmbTransportState5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbTransportState5.Name = "cmbTransportState5"
        Me.cmbTransportState5.Size = New System.Drawing.Size(184, 20)
        Me.cmbTransportState5.TabIndex = 2
        '
        'btnRequestDeleteSubstrate
        '
        Me.btnRequestDeleteSubstrate.Location = New System.Drawing.Point(11, 58)
        Me.btnRequestDeleteSubstrate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestDeleteSubstrate.Name = "btnRequestDeleteSubstrate"
        Me.btnRequestDeleteSubstrate.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestDeleteSubstrate.TabIndex = 7
        Me.btnRequestDeleteSubstrate.Text = "Request Delete Substrate"
        Me.btnRequestDeleteSubstrate.UseVisualStyleBackColor = True
        '
        'btnSetSubstrateID
        '
        Me.btnSetSubstrateID.Location = New System.Drawing.Point(11, 98)
        Me.btnSetSubstrateID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetSubstrateID.Name = "btnSetSubstrateID"
        Me.btnSetSubstrateID.Size = New System.Drawing.Size(187, 28)
        Me.btnSetSubstrateID.TabIndex = 7
        Me.btnSetSubstrateID.Text = "Set Substrate ID"
        Me.btnSetSubstrateID.UseVisualStyleBackColor = True
        '
        'cmbSubstID10
        '
        Me.cmbSubstID10.FormattingEnabled = True
        Me.cmbSubstID10.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID10.Location = New System.Drawing.Point(14, 39)
        Me.cmbSubstID10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID10.Name = "cmbSubstID10"
        Me.cmbSubstID10.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID10.TabIndex = 1
        '
        'cmbSubstReadID11
        '
        Me.cmbSubstReadID11.FormattingEnabled = True
        Me.cmbSubstReadID11.Items.AddRange(New Object() {"SUBSTID1", "SUBSTID2", "SUBSTID3", "SUBSTID4", "SUBSTID5", "SUBSTID6", "SUBSTID7", "SUBSTID8", "SUBSTID9", "SUBSTID10"})
        Me.cmbSubstReadID11.Location = New System.Drawing.Point(14, 60)
        Me.cmbSubstReadID11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstReadID11.Name = "cmbSubstReadID11"
        Me.cmbSubstReadID11.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstReadID11.TabIndex = 2
        '
        'cmbSubstID11
        '
        Me.cmbSubstID11.FormattingEnabled = True
        Me.cmbSubstID11.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID11.Location = New System.Drawing.Point(14, 41)
        Me.cmbSubstID11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID11.Name = "cmbSubstID11"
        Me.cmbSubstID11.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID11.TabIndex = 1
        '
        'cmbSubstLocID11
        '
        Me.cmbSubstLocID11.FormattingEnabled = True
        Me.cmbSubstLocID11.Items.AddRange(New Object() {"SUBLOC1", "SUBLOC2", "SUBLOC3", "SUBLOC4", "SUBLOC5"})
        Me.cmbSubstLocID11.Location = New System.Drawing.Point(14, 22)
        Me.cmbSubstLocID11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstLocID11.Name = "cmbSubstLocID11"
        Me.cmbSubstLocID11.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstLocID11.TabIndex = 0
        '
        'm_lstMsg
        '
        Me.m_lstMsg.FormattingEnabled = True
        Me.m_lstMsg.HorizontalScrollbar = True
        Me.m_lstMsg.ItemHeight = 12
        Me.m_lstMsg.Location = New System.Drawing.Point(10, 480)
        Me.m_lstMsg.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.m_lstMsg.Name = "m_lstMsg"
        Me.m_lstMsg.Size = New System.Drawing.Size(879, 112)
        Me.m_lstMsg.TabIndex = 41
        '
        'groupBox8
        '
        Me.groupBox8.Controls.Add(Me.cmbResult)
        Me.groupBox8.Controls.Add(Me.btnSetSubstrateID)
        Me.groupBox8.Controls.Add(Me.cmbSubstReadID11)
        Me.groupBox8.Controls.Add(Me.cmbSubstID11)
        Me.groupBox8.Controls.Add(Me.cmbSubstLocID11)
        Me.groupBox8.Location = New System.Drawing.Point(462, 304)
        Me.groupBox8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox8.Name = "groupBox8"
        Me.groupBox8.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox8.Size = New System.Drawing.Size(211, 131)
        Me.groupBox8.TabIndex = 40
        Me.groupBox8.TabStop = False
        Me.groupBox8.Text = "11. Set Substrate ID"
        '
        'cmbResult
        '
        Me.cmbResult.FormattingEnabled = True
        Me.cmbResult.Items.AddRange(New Object() {"0 - Read Success", "1 - Read Failed"})
        Me.cmbResult.Location = New System.Drawing.Point(14, 79)
        Me.cmbResult.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbResult.Name = "cmbResult"
        Me.cmbResult.Size = New System.Drawing.Size(184, 20)
        Me.cmbResult.TabIndex = 8
        '
        'cmbSubstLocID10
        '
        Me.cmbSubstLocID10.FormattingEnabled = True
        Me.cmbSubstLocID10.Items.AddRange(New Object() {"SUBLOC1", "SUBLOC2", "SUBLOC3", "SUBLOC4", "SUBLOC5"})
        Me.cmbSubstLocID10.Location = New System.Drawing.Point(14, 21)
        Me.cmbSubstLocID10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstLocID10.Name = "cmbSubstLocID10"
        Me.cmbSubstLocID10.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstLocID10.TabIndex = 0
        '
        'groupBox7
        '
        Me.groupBox7.Controls.Add(Me.btnRequestDeleteSubstrate)
        Me.groupBox7.Controls.Add(Me.cmbSubstID10)
        Me.groupBox7.Controls.Add(Me.cmbSubstLocID10)
        Me.groupBox7.Location = New System.Drawing.Point(462, 212)
        Me.groupBox7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox7.Name = "groupBox7"
        Me.groupBox7.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox7.Size = New System.Drawing.Size(211, 90)
        Me.groupBox7.TabIndex = 39
        Me.groupBox7.TabStop = False
        Me.groupBox7.Text = "10. Request Delete Substrate"
        '
        'btnSetMaterialArrived
        '
        Me.btnSetMaterialArrived.Location = New System.Drawing.Point(11, 42)
        Me.btnSetMaterialArrived.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetMaterialArrived.Name = "btnSetMaterialArrived"
        Me.btnSetMaterialArrived.Size = New System.Drawing.Size(187, 28)
        Me.btnSetMaterialArrived.TabIndex = 7
        Me.btnSetMaterialArrived.Text = "Set Material Arrived"
        Me.btnSetMaterialArrived.UseVisualStyleBackColor = True
        '
        'btnSetBatchTransportState
        '
        Me.btnSetBatchTransportState.Location = New System.Drawing.Point(11, 112)
        Me.btnSetBatchTransportState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetBatchTransportState.Name = "btnSetBatchTransportState"
        Me.btnSetBatchTransportState.Size = New System.Drawing.Size(187, 28)
        Me.btnSetBatchTransportState.TabIndex = 8
        Me.btnSetBatchTransportState.Text = "Set Batch Transport State"
        Me.btnSetBatchTransportState.UseVisualStyleBackColor = True
        '
        'btnSetTransportState
        '
        Me.btnSetTransportState.Location = New System.Drawing.Point(11, 84)
        Me.btnSetTransportState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetTransportState.Name = "btnSetTransportState"
        Me.btnSetTransportState.Size = New System.Drawing.Size(187, 28)
        Me.btnSetTransportState.TabIndex = 7
        Me.btnSetTransportState.Text = "Set Transport State"
        Me.btnSetTransportState.UseVisualStyleBackColor = True
        '
        'cmbState2
        '
        Me.cmbState2.FormattingEnabled = True
        Me.cmbState2.Items.AddRange(New Object() {"0 - AtSource", "1 - AtWork", "2 - AtDestination"})
        Me.cmbState2.Location = New System.Drawing.Point(14, 62)
        Me.cmbState2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbState2.Name = "cmbState2"
        Me.cmbState2.Size = New System.Drawing.Size(184, 20)
        Me.cmbState2.TabIndex = 2
        '
        'groupBox10
        '
        Me.groupBox10.Controls.Add(Me.btnSetMaterialArrived)
        Me.groupBox10.Controls.Add(Me.cmbSubstID6)
        Me.groupBox10.Location = New System.Drawing.Point(235, 285)
        Me.groupBox10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox10.Name = "groupBox10"
        Me.groupBox10.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox10.Size = New System.Drawing.Size(211, 80)
        Me.groupBox10.TabIndex = 35
        Me.groupBox10.TabStop = False
        Me.groupBox10.Text = "6. Set Material Arrived"
        '
        'cmbSubstID2
        '
        Me.cmbSubstID2.FormattingEnabled = True
        Me.cmbSubstID2.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID2.Location = New System.Drawing.Point(14, 42)
        Me.cmbSubstID2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID2.Name = "cmbSubstID2"
        Me.cmbSubstID2.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID2.TabIndex = 1
        '
        'cmbSubstLocID2
        '
        Me.cmbSubstLocID2.FormattingEnabled = True
        Me.cmbSubstLocID2.Items.AddRange(New Object() {"SUBLOC1", "SUBLOC2", "SUBLOC3", "SUBLOC4", "SUBLOC5"})
        Me.cmbSubstLocID2.Location = New System.Drawing.Point(14, 22)
        Me.cmbSubstLocID2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstLocID2.Name = "cmbSubstLocID2"
        Me.cmbSubstLocID2.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstLocID2.TabIndex = 0
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnSetBatchProcessingState)
        Me.groupBox2.Controls.Add(Me.btnSetProcessingState)
        Me.groupBox2.Controls.Add(Me.cmbState3)
        Me.groupBox2.Controls.Add(Me.cmbSubstID3)
        Me.groupBox2.Controls.Add(Me.cmbSubstLocID3)
        Me.groupBox2.Location = New System.Drawing.Point(10, 323)
        Me.groupBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox2.Size = New System.Drawing.Size(211, 151)
        Me.groupBox2.TabIndex = 32
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "3. Set Processing State"
        '
        'btnSetBatchProcessingState
        '
        Me.btnSetBatchProcessingState.Location = New System.Drawing.Point(11, 112)
        Me.btnSetBatchProcessingState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetBatchProcessingState.Name = "btnSetBatchProcessingState"
        Me.btnSetBatchProcessingState.Size = New System.Drawing.Size(187, 28)
        Me.btnSetBatchProcessingState.TabIndex = 8
        Me.btnSetBatchProcessingState.Text = "Set Batch Processing State"
        Me.btnSetBatchProcessingState.UseVisualStyleBackColor = True
        '
        'btnSetProcessingState
        '
        Me.btnSetProcessingState.Location = New System.Drawing.Point(11, 84)
        Me.btnSetProcessingState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetProcessingState.Name = "btnSetProcessingState"
        Me.btnSetProcessingState.Size = New System.Drawing.Size(187, 28)
        Me.btnSetProcessingState.TabIndex = 7
        Me.btnSetProcessingState.Text = "Set Processing State"
        Me.btnSetProcessingState.UseVisualStyleBackColor = True
        '
        'cmbState3
        '
        Me.cmbState3.FormattingEnabled = True
        Me.cmbState3.Items.AddRange(New Object() {"0 - NeedsProcessing", "1 - InProcess", "2 - Processed", "3 - Aborted", "4 - Stopped", "5 - Rejected", "6 - Skipped"})
        Me.cmbState3.Location = New System.Drawing.Point(14, 62)
        Me.cmbState3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbState3.Name = "cmbState3"
        Me.cmbState3.Size = New System.Drawing.Size(184, 20)
        Me.cmbState3.TabIndex = 2
        '
        'cmbSubstID3
        '
        Me.cmbSubstID3.FormattingEnabled = True
        Me.cmbSubstID3.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID3.Location = New System.Drawing.Point(14, 42)
        Me.cmbSubstID3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID3.Name = "cmbSubstID3"
        Me.cmbSubstID3.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID3.TabIndex = 1
        '
        'cmbSubstLocID3
        '
        Me.cmbSubstLocID3.FormattingEnabled = True
        Me.cmbSubstLocID3.Items.AddRange(New Object() {"SUBLOC1", "SUBLOC2", "SUBLOC3", "SUBLOC4", "SUBLOC5"})
        Me.cmbSubstLocID3.Location = New System.Drawing.Point(14, 22)
        Me.cmbSubstLocID3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstLocID3.Name = "cmbSubstLocID3"
        Me.cmbSubstLocID3.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstLocID3.TabIndex = 0
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.btnSetBatchTransportState)
        Me.groupBox1.Controls.Add(Me.btnSetTransportState)
        Me.groupBox1.Controls.Add(Me.cmbState2)
        Me.groupBox1.Controls.Add(Me.cmbSubstID2)
        Me.groupBox1.Controls.Add(Me.cmbSubstLocID2)
        Me.groupBox1.Location = New System.Drawing.Point(10, 165)
        Me.groupBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox1.Size = New System.Drawing.Size(211, 151)
        Me.groupBox1.TabIndex = 31
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "2. Set Transport State"
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.btnSetSubstrateInfo)
        Me.groupBox3.Controls.Add(Me.cmbReadingState5)
        Me.groupBox3.Controls.Add(Me.cmbProcessingState5)
        Me.groupBox3.Controls.Add(Me.cmbTransportState5)
        Me.groupBox3.Controls.Add(Me.cmbSubstID5)
        Me.groupBox3.Controls.Add(Me.cmbSubstLocID5)
        Me.groupBox3.Location = New System.Drawing.Point(235, 121)
        Me.groupBox3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox3.Size = New System.Drawing.Size(211, 156)
        Me.groupBox3.TabIndex = 34
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "5. Set Substrate Info"
        '
        'cmbSubstID5
        '
        Me.cmbSubstID5.FormattingEnabled = True
        Me.cmbSubstID5.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID5.Location = New System.Drawing.Point(14, 42)
        Me.cmbSubstID5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID5.Name = "cmbSubstID5"
        Me.cmbSubstID5.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID5.TabIndex = 1
        '
        'cmbSubstLocID5
        '
        Me.cmbSubstLocID5.FormattingEnabled = True
        Me.cmbSubstLocID5.Items.AddRange(New Object() {"SUBLOC1", "SUBLOC2", "SUBLOC3", "SUBLOC4", "SUBLOC5"})
        Me.cmbSubstLocID5.Location = New System.Drawing.Point(14, 22)
        Me.cmbSubstLocID5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstLocID5.Name = "cmbSubstLocID5"
        Me.cmbSubstLocID5.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstLocID5.TabIndex = 0
        '
        'btnDeleteAllSubstrateInfo
        '
        Me.btnDeleteAllSubstrateInfo.Location = New System.Drawing.Point(11, 39)
        Me.btnDeleteAllSubstrateInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnDeleteAllSubstrateInfo.Name = "btnDeleteAllSubstrateInfo"
        Me.btnDeleteAllSubstrateInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnDeleteAllSubstrateInfo.TabIndex = 8
        Me.btnDeleteAllSubstrateInfo.Text = "Delete All Substrate Info"
        Me.btnDeleteAllSubstrateInfo.UseVisualStyleBackColor = True
        '
        'groupBox11
        '
        Me.groupBox11.Controls.Add(Me.btnDeleteAllSubstrateInfo)
        Me.groupBox11.Controls.Add(Me.btnDeleteSubstrateInfo)
        Me.groupBox11.Controls.Add(Me.cmbSubstID4)
        Me.groupBox11.Location = New System.Drawing.Point(235, 9)
        Me.groupBox11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox11.Name = "groupBox11"
        Me.groupBox11.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox11.Size = New System.Drawing.Size(211, 102)
        Me.groupBox11.TabIndex = 33
        Me.groupBox11.TabStop = False
        Me.groupBox11.Text = "4. Delete Substrate"
        '
        'btnDeleteSubstrateInfo
        '
        Me.btnDeleteSubstrateInfo.Location = New System.Drawing.Point(11, 68)
        Me.btnDeleteSubstrateInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnDeleteSubstrateInfo.Name = "btnDeleteSubstrateInfo"
        Me.btnDeleteSubstrateInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnDeleteSubstrateInfo.TabIndex = 7
        Me.btnDeleteSubstrateInfo.Text = "Delete Substrate Info"
        Me.btnDeleteSubstrateInfo.UseVisualStyleBackColor = True
        '
        'cmbSubstID4
        '
        Me.cmbSubstID4.FormattingEnabled = True
        Me.cmbSubstID4.Items.AddRange(New Object() {"SUBSTID.01", "SUBSTID.02", "SUBSTID.03", "SUBSTID.04", "SUBSTID.05", "SUBSTID.06", "SUBSTID.07", "SUBSTID.08", "SUBSTID.09", "SUBSTID.10"})
        Me.cmbSubstID4.Location = New System.Drawing.Point(14, 18)
        Me.cmbSubstID4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSubstID4.Name = "cmbSubstID4"
        Me.cmbSubstID4.Size = New System.Drawing.Size(184, 20)
        Me.cmbSubstID4.TabIndex = 1
        '
        'groupBox9
        '
        Me.groupBox9.Controls.Add(Me.btnGetSubstrateState)
        Me.groupBox9.Controls.Add(Me.btnGetSubstrateLocID)
        Me.groupBox9.Controls.Add(Me.btnGetSubstrateID)
        Me.groupBox9.Controls.Add(Me.btnGetAllSubstrateInfo)
        Me.groupBox9.Location = New System.Drawing.Point(681, 6)
        Me.groupBox9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox9.Name = "groupBox9"
        Me.groupBox9.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox9.Size = New System.Drawing.Size(209, 161)
        Me.groupBox9.TabIndex = 43
        Me.groupBox9.TabStop = False
        Me.groupBox9.Text = "12. Get Information"
        '
        'btnGetSubstrateState
        '
        Me.btnGetSubstrateState.Location = New System.Drawing.Point(11, 122)
        Me.btnGetSubstrateState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetSubstrateState.Name = "btnGetSubstrateState"
        Me.btnGetSubstrateState.Size = New System.Drawing.Size(186, 30)
        Me.btnGetSubstrateState.TabIndex = 33
        Me.btnGetSubstrateState.Text = "GetSubstrateState"
        Me.btnGetSubstrateState.UseVisualStyleBackColor = True
        '
        'btnGetSubstrateLocID
        '
        Me.btnGetSubstrateLocID.Location = New System.Drawing.Point(11, 91)
        Me.btnGetSubstrateLocID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetSubstrateLocID.Name = "btnGetSubstrateLocID"
        Me.btnGetSubstrateLocID.Size = New System.Drawing.Size(186, 30)
        Me.btnGetSubstrateLocID.TabIndex = 32
        Me.btnGetSubstrateLocID.Text = "GetSubstrateLocID"
        Me.btnGetSubstrateLocID.UseVisualStyleBackColor = True
        '
        'btnGetSubstrateID
        '
        Me.btnGetSubstrateID.Location = New System.Drawing.Point(11, 62)
        Me.btnGetSubstrateID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetSubstrateID.Name = "btnGetSubstrateID"
        Me.btnGetSubstrateID.Size = New System.Drawing.Size(186, 30)
        Me.btnGetSubstrateID.TabIndex = 31
        Me.btnGetSubstrateID.Text = "GetSubstrateID"
        Me.btnGetSubstrateID.UseVisualStyleBackColor = True
        '
        'btnGetAllSubstrateInfo
        '
        Me.btnGetAllSubstrateInfo.Location = New System.Drawing.Point(11, 21)
        Me.btnGetAllSubstrateInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetAllSubstrateInfo.Name = "btnGetAllSubstrateInfo"
        Me.btnGetAllSubstrateInfo.Size = New System.Drawing.Size(186, 30)
        Me.btnGetAllSubstrateInfo.TabIndex = 30
        Me.btnGetAllSubstrateInfo.Text = "GetAllSubstrateInfo"
        Me.btnGetAllSubstrateInfo.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(17, 21)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(73, 12)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "Substrate ID"
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.txtAttrSubstrateID)
        Me.GroupBox12.Controls.Add(Me.Label29)
        Me.GroupBox12.Controls.Add(Me.btnGetAttribute)
        Me.GroupBox12.Location = New System.Drawing.Point(681, 178)
        Me.GroupBox12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox12.Size = New System.Drawing.Size(211, 89)
        Me.GroupBox12.TabIndex = 44
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "12. Get Attribute of Substrate"
        '
        'txtAttrSubstrateID
        '
        Me.txtAttrSubstrateID.Location = New System.Drawing.Point(17, 33)
        Me.txtAttrSubstrateID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtAttrSubstrateID.Name = "txtAttrSubstrateID"
        Me.txtAttrSubstrateID.Size = New System.Drawing.Size(184, 21)
        Me.txtAttrSubstrateID.TabIndex = 10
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
        'STS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 598)
        Me.Controls.Add(Me.GroupBox12)
        Me.Controls.Add(Me.groupBox9)
        Me.Controls.Add(Me.groupBox5)
        Me.Controls.Add(Me.groupBox18)
        Me.Controls.Add(Me.groupBox4)
        Me.Controls.Add(Me.groupBox6)
        Me.Controls.Add(Me.m_lstMsg)
        Me.Controls.Add(Me.groupBox8)
        Me.Controls.Add(Me.groupBox7)
        Me.Controls.Add(Me.groupBox10)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox11)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "STS"
        Me.Text = "STS"
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox18.ResumeLayout(False)
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox6.ResumeLayout(False)
        Me.groupBox8.ResumeLayout(False)
        Me.groupBox7.ResumeLayout(False)
        Me.groupBox10.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox11.ResumeLayout(False)
        Me.groupBox9.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents groupBox5 As System.Windows.Forms.GroupBox
    Private WithEvents btnRequestCancelSubstrate As System.Windows.Forms.Button
    Private WithEvents cmbSubstID8 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstLocID8 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox18 As System.Windows.Forms.GroupBox
    Private WithEvents btnSetBatchLocInfo As System.Windows.Forms.Button
    Private WithEvents btnSetSubstrateLocInfo As System.Windows.Forms.Button
    Private WithEvents cmbSubstID1 As System.Windows.Forms.ComboBox
    Private WithEvents cmbBatchLocID1 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstLocID1 As System.Windows.Forms.ComboBox
    Private WithEvents btnRequestCreateSubstrate As System.Windows.Forms.Button
    Private WithEvents btnSetSubstrateInfo As System.Windows.Forms.Button
    Private WithEvents cmbSubstID6 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents cmbSubstID7 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstLocID7 As System.Windows.Forms.ComboBox
    Private WithEvents cmbReadingState5 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents btnRequestProceedSubstrate As System.Windows.Forms.Button
    Private WithEvents cmbReadSubstID9 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstID9 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstLocID9 As System.Windows.Forms.ComboBox
    Private WithEvents cmbProcessingState5 As System.Windows.Forms.ComboBox
    Private WithEvents cmbTransportState5 As System.Windows.Forms.ComboBox
    Private WithEvents btnRequestDeleteSubstrate As System.Windows.Forms.Button
    Private WithEvents btnSetSubstrateID As System.Windows.Forms.Button
    Private WithEvents cmbSubstID10 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstReadID11 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstID11 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstLocID11 As System.Windows.Forms.ComboBox
    Private WithEvents m_lstMsg As System.Windows.Forms.ListBox
    Private WithEvents groupBox8 As System.Windows.Forms.GroupBox
    Private WithEvents cmbResult As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstLocID10 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents btnSetMaterialArrived As System.Windows.Forms.Button
    Private WithEvents btnSetBatchTransportState As System.Windows.Forms.Button
    Private WithEvents btnSetTransportState As System.Windows.Forms.Button
    Private WithEvents cmbState2 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox10 As System.Windows.Forms.GroupBox
    Private WithEvents cmbSubstID2 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstLocID2 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents btnSetBatchProcessingState As System.Windows.Forms.Button
    Private WithEvents btnSetProcessingState As System.Windows.Forms.Button
    Private WithEvents cmbState3 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstID3 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstLocID3 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents cmbSubstID5 As System.Windows.Forms.ComboBox
    Private WithEvents cmbSubstLocID5 As System.Windows.Forms.ComboBox
    Private WithEvents btnDeleteAllSubstrateInfo As System.Windows.Forms.Button
    Private WithEvents groupBox11 As System.Windows.Forms.GroupBox
    Private WithEvents btnDeleteSubstrateInfo As System.Windows.Forms.Button
    Private WithEvents cmbSubstID4 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox9 As System.Windows.Forms.GroupBox
    Private WithEvents btnGetSubstrateState As System.Windows.Forms.Button
    Private WithEvents btnGetSubstrateLocID As System.Windows.Forms.Button
    Private WithEvents btnGetSubstrateID As System.Windows.Forms.Button
    Private WithEvents btnGetAllSubstrateInfo As System.Windows.Forms.Button
    Private WithEvents Label29 As System.Windows.Forms.Label
    Private WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Private WithEvents txtAttrSubstrateID As System.Windows.Forms.TextBox
    Private WithEvents btnGetAttribute As System.Windows.Forms.Button
End Class
