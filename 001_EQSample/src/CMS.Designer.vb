Partial Class CMS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnGetAccessingStatus = New System.Windows.Forms.Button()
        Me.cmbState10 = New System.Windows.Forms.ComboBox()
        Me.btnGetUsage = New System.Windows.Forms.Button()
        Me.btnGetCarrierLocID = New System.Windows.Forms.Button()
        Me.txtSubstCount = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.txtUsage = New System.Windows.Forms.TextBox()
        Me.btnSetSubstrateCount = New System.Windows.Forms.Button()
        Me.m_lstMsg = New System.Windows.Forms.ListBox()
        Me.btnGetContentsMap = New System.Windows.Forms.Button()
        Me.cmbCarrierID14 = New System.Windows.Forms.ComboBox()
        Me.cmbLocID10 = New System.Windows.Forms.ComboBox()
        Me.btnDeleteCarrierInfo = New System.Windows.Forms.Button()
        Me.btnSetCarrierInfo = New System.Windows.Forms.Button()
        Me.btnDeleteAllCarrierInfo = New System.Windows.Forms.Button()
        Me.cmbCarrierID11 = New System.Windows.Forms.ComboBox()
        Me.cmbLocID12 = New System.Windows.Forms.ComboBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.btnGetCarrierID = New System.Windows.Forms.Button()
        Me.txtCarrierIndex = New System.Windows.Forms.TextBox()
        Me.cmbCarrierID12 = New System.Windows.Forms.ComboBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.btnGetSlotMapStatus = New System.Windows.Forms.Button()
        Me.btnGetCarrierIDState = New System.Windows.Forms.Button()
        Me.groupBox19 = New System.Windows.Forms.GroupBox()
        Me.btnSetBufferCapacityChanged = New System.Windows.Forms.Button()
        Me.btnRequestCarrierIn = New System.Windows.Forms.Button()
        Me.btnSetCarrierOutStart = New System.Windows.Forms.Button()
        Me.btnSetCarrierMovement = New System.Windows.Forms.Button()
        Me.cmbCarrierID19 = New System.Windows.Forms.ComboBox()
        Me.cmbLocID19 = New System.Windows.Forms.ComboBox()
        Me.groupBox13 = New System.Windows.Forms.GroupBox()
        Me.btnSetUsage = New System.Windows.Forms.Button()
        Me.btnSetSlotMapStatus = New System.Windows.Forms.Button()
        Me.groupBox12 = New System.Windows.Forms.GroupBox()
        Me.btnRequestChangeAccess = New System.Windows.Forms.Button()
        Me.groupBox11 = New System.Windows.Forms.GroupBox()
        Me.btnSetCarrierIDStatus = New System.Windows.Forms.Button()
        Me.cmbSlotMapState18 = New System.Windows.Forms.ComboBox()
        Me.btnRequestCarrierRecreate = New System.Windows.Forms.Button()
        Me.groupBox15 = New System.Windows.Forms.GroupBox()
        Me.cmbCarrierID15 = New System.Windows.Forms.ComboBox()
        Me.groupBox16 = New System.Windows.Forms.GroupBox()
        Me.cmbCarrierID16 = New System.Windows.Forms.ComboBox()
        Me.cmbLocID16 = New System.Windows.Forms.ComboBox()
        Me.groupBox18 = New System.Windows.Forms.GroupBox()
        Me.cmbIDState18 = New System.Windows.Forms.ComboBox()
        Me.cmbCarrierID18 = New System.Windows.Forms.ComboBox()
        Me.groupBox17 = New System.Windows.Forms.GroupBox()
        Me.btnSetMaterialArrived = New System.Windows.Forms.Button()
        Me.txtMaterialID = New System.Windows.Forms.TextBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.groupBox14 = New System.Windows.Forms.GroupBox()
        Me.groupBox10 = New System.Windows.Forms.GroupBox()
        Me.cmbLocID9 = New System.Windows.Forms.ComboBox()
        Me.btnSetPIOSignalState = New System.Windows.Forms.Button()
        Me.cmbState = New System.Windows.Forms.ComboBox()
        Me.btnSetCarrierOnOff = New System.Windows.Forms.Button()
        Me.btnSetPresenceSensor = New System.Windows.Forms.Button()
        Me.cmbSignal3 = New System.Windows.Forms.ComboBox()
        Me.cmbLocID3 = New System.Windows.Forms.ComboBox()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnSetReadyToUnload = New System.Windows.Forms.Button()
        Me.btnSetReadyToLoad = New System.Windows.Forms.Button()
        Me.cmbLocID4 = New System.Windows.Forms.ComboBox()
        Me.groupBox5 = New System.Windows.Forms.GroupBox()
        Me.btnSetCarrierAccessing = New System.Windows.Forms.Button()
        Me.cmbCarrierID5 = New System.Windows.Forms.ComboBox()
        Me.cmbState5 = New System.Windows.Forms.ComboBox()
        Me.cmbLocID5 = New System.Windows.Forms.ComboBox()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.btnSetLPInfo = New System.Windows.Forms.Button()
        Me.cmbAssociationState = New System.Windows.Forms.ComboBox()
        Me.cmbSensorState2 = New System.Windows.Forms.ComboBox()
        Me.btnSetCarrierLocationInfo = New System.Windows.Forms.Button()
        Me.cmbReservationState = New System.Windows.Forms.ComboBox()
        Me.cmbCarrierID = New System.Windows.Forms.ComboBox()
        Me.cmbAccessMode = New System.Windows.Forms.ComboBox()
        Me.cmbTransferState = New System.Windows.Forms.ComboBox()
        Me.cmbLocID2 = New System.Windows.Forms.ComboBox()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmbLocID = New System.Windows.Forms.ComboBox()
        Me.btnRequestCancelCarrier = New System.Windows.Forms.Button()
        Me.groupBox8 = New System.Windows.Forms.GroupBox()
        Me.btnRequestProceedCarrier = New System.Windows.Forms.Button()
        Me.cmbCarrierID8 = New System.Windows.Forms.ComboBox()
        Me.cmbLocID8 = New System.Windows.Forms.ComboBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.btnReqChangeServiceStatus = New System.Windows.Forms.Button()
        Me.groupBox9 = New System.Windows.Forms.GroupBox()
        Me.cmbState9 = New System.Windows.Forms.ComboBox()
        Me.txtSlotMap7 = New System.Windows.Forms.TextBox()
        Me.txtSlotMap = New System.Windows.Forms.TextBox()
        Me.btnSlotMap = New System.Windows.Forms.Button()
        Me.label1 = New System.Windows.Forms.Label()
        Me.groupBox7 = New System.Windows.Forms.GroupBox()
        Me.btnRequestCancelBind = New System.Windows.Forms.Button()
        Me.btnRequestBind = New System.Windows.Forms.Button()
        Me.cmbCarrierID7 = New System.Windows.Forms.ComboBox()
        Me.cmbLocID7 = New System.Windows.Forms.ComboBox()
        Me.btnSetCarrierID = New System.Windows.Forms.Button()
        Me.groupBox6 = New System.Windows.Forms.GroupBox()
        Me.cmbResult6 = New System.Windows.Forms.ComboBox()
        Me.cmbCarrierID6 = New System.Windows.Forms.ComboBox()
        Me.cmbLocID6 = New System.Windows.Forms.ComboBox()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnGetAttribute = New System.Windows.Forms.Button()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.txtCarrierID = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.groupBox19.SuspendLayout()
        Me.groupBox13.SuspendLayout()
        Me.groupBox12.SuspendLayout()
        Me.groupBox11.SuspendLayout()
        Me.groupBox15.SuspendLayout()
        Me.groupBox16.SuspendLayout()
        Me.groupBox18.SuspendLayout()
        Me.groupBox17.SuspendLayout()
        Me.groupBox14.SuspendLayout()
        Me.groupBox10.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox5.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox8.SuspendLayout()
        Me.groupBox9.SuspendLayout()
        Me.groupBox7.SuspendLayout()
        Me.groupBox6.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnGetAccessingStatus
        '
        Me.btnGetAccessingStatus.Location = New System.Drawing.Point(11, 159)
        Me.btnGetAccessingStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetAccessingStatus.Name = "btnGetAccessingStatus"
        Me.btnGetAccessingStatus.Size = New System.Drawing.Size(187, 28)
        Me.btnGetAccessingStatus.TabIndex = 15
        Me.btnGetAccessingStatus.Text = "Get Accessing Status"
        Me.btnGetAccessingStatus.UseVisualStyleBackColor = True
        '
        'cmbState10
        '
        Me.cmbState10.FormattingEnabled = True
        Me.cmbState10.Items.AddRange(New Object() {"0 - Manual", "1 - Auto"})
        Me.cmbState10.Location = New System.Drawing.Point(14, 41)
        Me.cmbState10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbState10.Name = "cmbState10"
        Me.cmbState10.Size = New System.Drawing.Size(184, 20)
        Me.cmbState10.TabIndex = 1
        '
        'btnGetUsage
        '
        Me.btnGetUsage.Location = New System.Drawing.Point(11, 215)
        Me.btnGetUsage.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetUsage.Name = "btnGetUsage"
        Me.btnGetUsage.Size = New System.Drawing.Size(187, 28)
        Me.btnGetUsage.TabIndex = 14
        Me.btnGetUsage.Text = "Get Usage"
        Me.btnGetUsage.UseVisualStyleBackColor = True
        '
        'btnGetCarrierLocID
        '
        Me.btnGetCarrierLocID.Location = New System.Drawing.Point(11, 75)
        Me.btnGetCarrierLocID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetCarrierLocID.Name = "btnGetCarrierLocID"
        Me.btnGetCarrierLocID.Size = New System.Drawing.Size(187, 28)
        Me.btnGetCarrierLocID.TabIndex = 12
        Me.btnGetCarrierLocID.Text = "Get Carrier LocID"
        Me.btnGetCarrierLocID.UseVisualStyleBackColor = True
        '
        'txtSubstCount
        '
        Me.txtSubstCount.Location = New System.Drawing.Point(102, 42)
        Me.txtSubstCount.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtSubstCount.Name = "txtSubstCount"
        Me.txtSubstCount.Size = New System.Drawing.Size(96, 21)
        Me.txtSubstCount.TabIndex = 10
        '
        'label4
        '
        Me.label4.AutoSize = True
        Me.label4.Location = New System.Drawing.Point(14, 45)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(78, 12)
        Me.label4.TabIndex = 9
        Me.label4.Text = "SubstCount :"
        '
        'txtUsage
        '
        Me.txtUsage.Location = New System.Drawing.Point(71, 39)
        Me.txtUsage.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtUsage.Name = "txtUsage"
        Me.txtUsage.Size = New System.Drawing.Size(126, 21)
        Me.txtUsage.TabIndex = 10
        '
        'btnSetSubstrateCount
        '
        Me.btnSetSubstrateCount.Location = New System.Drawing.Point(11, 62)
        Me.btnSetSubstrateCount.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetSubstrateCount.Name = "btnSetSubstrateCount"
        Me.btnSetSubstrateCount.Size = New System.Drawing.Size(187, 28)
        Me.btnSetSubstrateCount.TabIndex = 7
        Me.btnSetSubstrateCount.Text = "Set Substrate Count"
        Me.btnSetSubstrateCount.UseVisualStyleBackColor = True
        '
        'm_lstMsg
        '
        Me.m_lstMsg.FormattingEnabled = True
        Me.m_lstMsg.ItemHeight = 12
        Me.m_lstMsg.Location = New System.Drawing.Point(11, 584)
        Me.m_lstMsg.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.m_lstMsg.Name = "m_lstMsg"
        Me.m_lstMsg.ScrollAlwaysVisible = True
        Me.m_lstMsg.Size = New System.Drawing.Size(1076, 100)
        Me.m_lstMsg.TabIndex = 39
        '
        'btnGetContentsMap
        '
        Me.btnGetContentsMap.Location = New System.Drawing.Point(11, 187)
        Me.btnGetContentsMap.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetContentsMap.Name = "btnGetContentsMap"
        Me.btnGetContentsMap.Size = New System.Drawing.Size(187, 28)
        Me.btnGetContentsMap.TabIndex = 13
        Me.btnGetContentsMap.Text = "Get Contents Map"
        Me.btnGetContentsMap.UseVisualStyleBackColor = True
        '
        'cmbCarrierID14
        '
        Me.cmbCarrierID14.FormattingEnabled = True
        Me.cmbCarrierID14.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID14.Location = New System.Drawing.Point(14, 22)
        Me.cmbCarrierID14.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID14.Name = "cmbCarrierID14"
        Me.cmbCarrierID14.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID14.TabIndex = 0
        '
        'cmbLocID10
        '
        Me.cmbLocID10.FormattingEnabled = True
        Me.cmbLocID10.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID10.Location = New System.Drawing.Point(14, 21)
        Me.cmbLocID10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID10.Name = "cmbLocID10"
        Me.cmbLocID10.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID10.TabIndex = 0
        '
        'btnDeleteCarrierInfo
        '
        Me.btnDeleteCarrierInfo.Location = New System.Drawing.Point(11, 39)
        Me.btnDeleteCarrierInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnDeleteCarrierInfo.Name = "btnDeleteCarrierInfo"
        Me.btnDeleteCarrierInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnDeleteCarrierInfo.TabIndex = 8
        Me.btnDeleteCarrierInfo.Text = "Delete Carrier Info"
        Me.btnDeleteCarrierInfo.UseVisualStyleBackColor = True
        '
        'btnSetCarrierInfo
        '
        Me.btnSetCarrierInfo.Location = New System.Drawing.Point(11, 62)
        Me.btnSetCarrierInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetCarrierInfo.Name = "btnSetCarrierInfo"
        Me.btnSetCarrierInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnSetCarrierInfo.TabIndex = 7
        Me.btnSetCarrierInfo.Text = "Set Carrier Info"
        Me.btnSetCarrierInfo.UseVisualStyleBackColor = True
        '
        'btnDeleteAllCarrierInfo
        '
        Me.btnDeleteAllCarrierInfo.Location = New System.Drawing.Point(11, 68)
        Me.btnDeleteAllCarrierInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnDeleteAllCarrierInfo.Name = "btnDeleteAllCarrierInfo"
        Me.btnDeleteAllCarrierInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnDeleteAllCarrierInfo.TabIndex = 7
        Me.btnDeleteAllCarrierInfo.Text = "Delete All Carrier Info"
        Me.btnDeleteAllCarrierInfo.UseVisualStyleBackColor = True
        '
        'cmbCarrierID11
        '
        Me.cmbCarrierID11.FormattingEnabled = True
        Me.cmbCarrierID11.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID11.Location = New System.Drawing.Point(14, 18)
        Me.cmbCarrierID11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID11.Name = "cmbCarrierID11"
        Me.cmbCarrierID11.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID11.TabIndex = 1
        '
        'cmbLocID12
        '
        Me.cmbLocID12.FormattingEnabled = True
        Me.cmbLocID12.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID12.Location = New System.Drawing.Point(14, 41)
        Me.cmbLocID12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID12.Name = "cmbLocID12"
        Me.cmbLocID12.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID12.TabIndex = 1
        '
        'label5
        '
        Me.label5.AutoSize = True
        Me.label5.Location = New System.Drawing.Point(14, 42)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(49, 12)
        Me.label5.TabIndex = 9
        Me.label5.Text = "Usage :"
        '
        'btnGetCarrierID
        '
        Me.btnGetCarrierID.Location = New System.Drawing.Point(11, 47)
        Me.btnGetCarrierID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetCarrierID.Name = "btnGetCarrierID"
        Me.btnGetCarrierID.Size = New System.Drawing.Size(187, 28)
        Me.btnGetCarrierID.TabIndex = 11
        Me.btnGetCarrierID.Text = "Get Carrier ID"
        Me.btnGetCarrierID.UseVisualStyleBackColor = True
        '
        'txtCarrierIndex
        '
        Me.txtCarrierIndex.Location = New System.Drawing.Point(106, 21)
        Me.txtCarrierIndex.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCarrierIndex.Name = "txtCarrierIndex"
        Me.txtCarrierIndex.Size = New System.Drawing.Size(92, 21)
        Me.txtCarrierIndex.TabIndex = 10
        '
        'cmbCarrierID12
        '
        Me.cmbCarrierID12.FormattingEnabled = True
        Me.cmbCarrierID12.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID12.Location = New System.Drawing.Point(14, 21)
        Me.cmbCarrierID12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID12.Name = "cmbCarrierID12"
        Me.cmbCarrierID12.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID12.TabIndex = 0
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(14, 24)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(86, 12)
        Me.label3.TabIndex = 9
        Me.label3.Text = "Carrier Index :"
        '
        'btnGetSlotMapStatus
        '
        Me.btnGetSlotMapStatus.Location = New System.Drawing.Point(11, 131)
        Me.btnGetSlotMapStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetSlotMapStatus.Name = "btnGetSlotMapStatus"
        Me.btnGetSlotMapStatus.Size = New System.Drawing.Size(187, 28)
        Me.btnGetSlotMapStatus.TabIndex = 8
        Me.btnGetSlotMapStatus.Text = "Get SlotMap Status"
        Me.btnGetSlotMapStatus.UseVisualStyleBackColor = True
        '
        'btnGetCarrierIDState
        '
        Me.btnGetCarrierIDState.Location = New System.Drawing.Point(11, 103)
        Me.btnGetCarrierIDState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetCarrierIDState.Name = "btnGetCarrierIDState"
        Me.btnGetCarrierIDState.Size = New System.Drawing.Size(187, 28)
        Me.btnGetCarrierIDState.TabIndex = 7
        Me.btnGetCarrierIDState.Text = "Get CarrierID State"
        Me.btnGetCarrierIDState.UseVisualStyleBackColor = True
        '
        'groupBox19
        '
        Me.groupBox19.Controls.Add(Me.btnSetBufferCapacityChanged)
        Me.groupBox19.Controls.Add(Me.btnRequestCarrierIn)
        Me.groupBox19.Controls.Add(Me.btnSetCarrierOutStart)
        Me.groupBox19.Controls.Add(Me.btnSetCarrierMovement)
        Me.groupBox19.Controls.Add(Me.cmbCarrierID19)
        Me.groupBox19.Controls.Add(Me.cmbLocID19)
        Me.groupBox19.Location = New System.Drawing.Point(878, 327)
        Me.groupBox19.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox19.Name = "groupBox19"
        Me.groupBox19.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox19.Size = New System.Drawing.Size(211, 171)
        Me.groupBox19.TabIndex = 38
        Me.groupBox19.TabStop = False
        Me.groupBox19.Text = "19. Internal Buffer Type Only API"
        '
        'btnSetBufferCapacityChanged
        '
        Me.btnSetBufferCapacityChanged.Location = New System.Drawing.Point(12, 137)
        Me.btnSetBufferCapacityChanged.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetBufferCapacityChanged.Name = "btnSetBufferCapacityChanged"
        Me.btnSetBufferCapacityChanged.Size = New System.Drawing.Size(187, 28)
        Me.btnSetBufferCapacityChanged.TabIndex = 10
        Me.btnSetBufferCapacityChanged.Text = "Set Buffer Capacity Changed"
        Me.btnSetBufferCapacityChanged.UseVisualStyleBackColor = True
        '
        'btnRequestCarrierIn
        '
        Me.btnRequestCarrierIn.Location = New System.Drawing.Point(12, 110)
        Me.btnRequestCarrierIn.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestCarrierIn.Name = "btnRequestCarrierIn"
        Me.btnRequestCarrierIn.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestCarrierIn.TabIndex = 9
        Me.btnRequestCarrierIn.Text = "Request Carrier In"
        Me.btnRequestCarrierIn.UseVisualStyleBackColor = True
        '
        'btnSetCarrierOutStart
        '
        Me.btnSetCarrierOutStart.Location = New System.Drawing.Point(12, 83)
        Me.btnSetCarrierOutStart.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetCarrierOutStart.Name = "btnSetCarrierOutStart"
        Me.btnSetCarrierOutStart.Size = New System.Drawing.Size(187, 28)
        Me.btnSetCarrierOutStart.TabIndex = 8
        Me.btnSetCarrierOutStart.Text = "Set Carrier Out Start"
        Me.btnSetCarrierOutStart.UseVisualStyleBackColor = True
        '
        'btnSetCarrierMovement
        '
        Me.btnSetCarrierMovement.Location = New System.Drawing.Point(12, 55)
        Me.btnSetCarrierMovement.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetCarrierMovement.Name = "btnSetCarrierMovement"
        Me.btnSetCarrierMovement.Size = New System.Drawing.Size(187, 28)
        Me.btnSetCarrierMovement.TabIndex = 7
        Me.btnSetCarrierMovement.Text = "Set Carrier Movement"
        Me.btnSetCarrierMovement.UseVisualStyleBackColor = True
        '
        'cmbCarrierID19
        '
        Me.cmbCarrierID19.FormattingEnabled = True
        Me.cmbCarrierID19.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID19.Location = New System.Drawing.Point(14, 35)
        Me.cmbCarrierID19.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID19.Name = "cmbCarrierID19"
        Me.cmbCarrierID19.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID19.TabIndex = 1
        '
        'cmbLocID19
        '
        Me.cmbLocID19.FormattingEnabled = True
        Me.cmbLocID19.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID19.Location = New System.Drawing.Point(14, 15)
        Me.cmbLocID19.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID19.Name = "cmbLocID19"
        Me.cmbLocID19.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID19.TabIndex = 0
        '
        'groupBox13
        '
        Me.groupBox13.Controls.Add(Me.btnGetAccessingStatus)
        Me.groupBox13.Controls.Add(Me.btnGetUsage)
        Me.groupBox13.Controls.Add(Me.btnGetContentsMap)
        Me.groupBox13.Controls.Add(Me.btnGetCarrierLocID)
        Me.groupBox13.Controls.Add(Me.btnGetCarrierID)
        Me.groupBox13.Controls.Add(Me.txtCarrierIndex)
        Me.groupBox13.Controls.Add(Me.label3)
        Me.groupBox13.Controls.Add(Me.btnGetSlotMapStatus)
        Me.groupBox13.Controls.Add(Me.btnGetCarrierIDState)
        Me.groupBox13.Location = New System.Drawing.Point(662, 116)
        Me.groupBox13.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox13.Name = "groupBox13"
        Me.groupBox13.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox13.Size = New System.Drawing.Size(211, 251)
        Me.groupBox13.TabIndex = 32
        Me.groupBox13.TabStop = False
        Me.groupBox13.Text = "13. Get Information / Status"
        '
        'btnSetUsage
        '
        Me.btnSetUsage.Location = New System.Drawing.Point(11, 60)
        Me.btnSetUsage.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetUsage.Name = "btnSetUsage"
        Me.btnSetUsage.Size = New System.Drawing.Size(187, 28)
        Me.btnSetUsage.TabIndex = 7
        Me.btnSetUsage.Text = "Set Usage"
        Me.btnSetUsage.UseVisualStyleBackColor = True
        '
        'btnSetSlotMapStatus
        '
        Me.btnSetSlotMapStatus.Location = New System.Drawing.Point(13, 102)
        Me.btnSetSlotMapStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetSlotMapStatus.Name = "btnSetSlotMapStatus"
        Me.btnSetSlotMapStatus.Size = New System.Drawing.Size(185, 28)
        Me.btnSetSlotMapStatus.TabIndex = 8
        Me.btnSetSlotMapStatus.Text = "Set SlotMap Status"
        Me.btnSetSlotMapStatus.UseVisualStyleBackColor = True
        '
        'groupBox12
        '
        Me.groupBox12.Controls.Add(Me.btnSetCarrierInfo)
        Me.groupBox12.Controls.Add(Me.cmbLocID12)
        Me.groupBox12.Controls.Add(Me.cmbCarrierID12)
        Me.groupBox12.Location = New System.Drawing.Point(662, 9)
        Me.groupBox12.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox12.Name = "groupBox12"
        Me.groupBox12.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox12.Size = New System.Drawing.Size(211, 102)
        Me.groupBox12.TabIndex = 31
        Me.groupBox12.TabStop = False
        Me.groupBox12.Text = "12. Set Carrier Info"
        '
        'btnRequestChangeAccess
        '
        Me.btnRequestChangeAccess.Location = New System.Drawing.Point(11, 62)
        Me.btnRequestChangeAccess.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestChangeAccess.Name = "btnRequestChangeAccess"
        Me.btnRequestChangeAccess.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestChangeAccess.TabIndex = 7
        Me.btnRequestChangeAccess.Text = "Request Change Access"
        Me.btnRequestChangeAccess.UseVisualStyleBackColor = True
        '
        'groupBox11
        '
        Me.groupBox11.Controls.Add(Me.btnDeleteCarrierInfo)
        Me.groupBox11.Controls.Add(Me.btnDeleteAllCarrierInfo)
        Me.groupBox11.Controls.Add(Me.cmbCarrierID11)
        Me.groupBox11.Location = New System.Drawing.Point(445, 379)
        Me.groupBox11.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox11.Name = "groupBox11"
        Me.groupBox11.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox11.Size = New System.Drawing.Size(211, 102)
        Me.groupBox11.TabIndex = 30
        Me.groupBox11.TabStop = False
        Me.groupBox11.Text = "11. Delete Carrier Info"
        '
        'btnSetCarrierIDStatus
        '
        Me.btnSetCarrierIDStatus.Location = New System.Drawing.Point(13, 75)
        Me.btnSetCarrierIDStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetCarrierIDStatus.Name = "btnSetCarrierIDStatus"
        Me.btnSetCarrierIDStatus.Size = New System.Drawing.Size(185, 28)
        Me.btnSetCarrierIDStatus.TabIndex = 7
        Me.btnSetCarrierIDStatus.Text = "Set CarrierID Status"
        Me.btnSetCarrierIDStatus.UseVisualStyleBackColor = True
        '
        'cmbSlotMapState18
        '
        Me.cmbSlotMapState18.FormattingEnabled = True
        Me.cmbSlotMapState18.Items.AddRange(New Object() {"0 - SLOT MAP NOT READ", "1 - WAITING FOR HOST", "2 - SLOT MAP VERIFICATION OK", "3 - SLOT MAP VERIFICATION FAILED"})
        Me.cmbSlotMapState18.Location = New System.Drawing.Point(14, 55)
        Me.cmbSlotMapState18.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSlotMapState18.Name = "cmbSlotMapState18"
        Me.cmbSlotMapState18.Size = New System.Drawing.Size(184, 20)
        Me.cmbSlotMapState18.TabIndex = 2
        '
        'btnRequestCarrierRecreate
        '
        Me.btnRequestCarrierRecreate.Location = New System.Drawing.Point(11, 63)
        Me.btnRequestCarrierRecreate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestCarrierRecreate.Name = "btnRequestCarrierRecreate"
        Me.btnRequestCarrierRecreate.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestCarrierRecreate.TabIndex = 7
        Me.btnRequestCarrierRecreate.Text = "Request Carrier Recreate"
        Me.btnRequestCarrierRecreate.UseVisualStyleBackColor = True
        '
        'groupBox15
        '
        Me.groupBox15.Controls.Add(Me.txtUsage)
        Me.groupBox15.Controls.Add(Me.label5)
        Me.groupBox15.Controls.Add(Me.btnSetUsage)
        Me.groupBox15.Controls.Add(Me.cmbCarrierID15)
        Me.groupBox15.Location = New System.Drawing.Point(662, 478)
        Me.groupBox15.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox15.Name = "groupBox15"
        Me.groupBox15.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox15.Size = New System.Drawing.Size(211, 99)
        Me.groupBox15.TabIndex = 34
        Me.groupBox15.TabStop = False
        Me.groupBox15.Text = "15. Set Carrier Usage"
        '
        'cmbCarrierID15
        '
        Me.cmbCarrierID15.FormattingEnabled = True
        Me.cmbCarrierID15.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID15.Location = New System.Drawing.Point(14, 17)
        Me.cmbCarrierID15.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID15.Name = "cmbCarrierID15"
        Me.cmbCarrierID15.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID15.TabIndex = 0
        '
        'groupBox16
        '
        Me.groupBox16.Controls.Add(Me.btnRequestCarrierRecreate)
        Me.groupBox16.Controls.Add(Me.cmbCarrierID16)
        Me.groupBox16.Controls.Add(Me.cmbLocID16)
        Me.groupBox16.Location = New System.Drawing.Point(878, 9)
        Me.groupBox16.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox16.Name = "groupBox16"
        Me.groupBox16.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox16.Size = New System.Drawing.Size(211, 102)
        Me.groupBox16.TabIndex = 35
        Me.groupBox16.TabStop = False
        Me.groupBox16.Text = "16. Request Carrier Recreate"
        '
        'cmbCarrierID16
        '
        Me.cmbCarrierID16.FormattingEnabled = True
        Me.cmbCarrierID16.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID16.Location = New System.Drawing.Point(14, 42)
        Me.cmbCarrierID16.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID16.Name = "cmbCarrierID16"
        Me.cmbCarrierID16.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID16.TabIndex = 1
        '
        'cmbLocID16
        '
        Me.cmbLocID16.FormattingEnabled = True
        Me.cmbLocID16.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID16.Location = New System.Drawing.Point(14, 22)
        Me.cmbLocID16.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID16.Name = "cmbLocID16"
        Me.cmbLocID16.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID16.TabIndex = 0
        '
        'groupBox18
        '
        Me.groupBox18.Controls.Add(Me.btnSetSlotMapStatus)
        Me.groupBox18.Controls.Add(Me.btnSetCarrierIDStatus)
        Me.groupBox18.Controls.Add(Me.cmbSlotMapState18)
        Me.groupBox18.Controls.Add(Me.cmbIDState18)
        Me.groupBox18.Controls.Add(Me.cmbCarrierID18)
        Me.groupBox18.Location = New System.Drawing.Point(878, 189)
        Me.groupBox18.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox18.Name = "groupBox18"
        Me.groupBox18.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox18.Size = New System.Drawing.Size(211, 136)
        Me.groupBox18.TabIndex = 37
        Me.groupBox18.TabStop = False
        Me.groupBox18.Text = "18. Set Carrier Data"
        '
        'cmbIDState18
        '
        Me.cmbIDState18.FormattingEnabled = True
        Me.cmbIDState18.Items.AddRange(New Object() {"0 - ID NOT READ", "1 - WAITING FOR HOST", "2 - ID VERIFICATION OK", "3 - ID VERIFICATION FAILED"})
        Me.cmbIDState18.Location = New System.Drawing.Point(14, 35)
        Me.cmbIDState18.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbIDState18.Name = "cmbIDState18"
        Me.cmbIDState18.Size = New System.Drawing.Size(184, 20)
        Me.cmbIDState18.TabIndex = 1
        '
        'cmbCarrierID18
        '
        Me.cmbCarrierID18.FormattingEnabled = True
        Me.cmbCarrierID18.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID18.Location = New System.Drawing.Point(14, 15)
        Me.cmbCarrierID18.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID18.Name = "cmbCarrierID18"
        Me.cmbCarrierID18.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID18.TabIndex = 0
        '
        'groupBox17
        '
        Me.groupBox17.Controls.Add(Me.btnSetMaterialArrived)
        Me.groupBox17.Controls.Add(Me.txtMaterialID)
        Me.groupBox17.Controls.Add(Me.label6)
        Me.groupBox17.Location = New System.Drawing.Point(878, 115)
        Me.groupBox17.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox17.Name = "groupBox17"
        Me.groupBox17.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox17.Size = New System.Drawing.Size(211, 72)
        Me.groupBox17.TabIndex = 36
        Me.groupBox17.TabStop = False
        Me.groupBox17.Text = "17. Set Carrier Data"
        '
        'btnSetMaterialArrived
        '
        Me.btnSetMaterialArrived.Location = New System.Drawing.Point(11, 38)
        Me.btnSetMaterialArrived.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetMaterialArrived.Name = "btnSetMaterialArrived"
        Me.btnSetMaterialArrived.Size = New System.Drawing.Size(187, 28)
        Me.btnSetMaterialArrived.TabIndex = 11
        Me.btnSetMaterialArrived.Text = "Set Material Arrived"
        Me.btnSetMaterialArrived.UseVisualStyleBackColor = True
        '
        'txtMaterialID
        '
        Me.txtMaterialID.Location = New System.Drawing.Point(94, 16)
        Me.txtMaterialID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtMaterialID.Name = "txtMaterialID"
        Me.txtMaterialID.Size = New System.Drawing.Size(104, 21)
        Me.txtMaterialID.TabIndex = 10
        '
        'label6
        '
        Me.label6.AutoSize = True
        Me.label6.Location = New System.Drawing.Point(14, 19)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(73, 12)
        Me.label6.TabIndex = 9
        Me.label6.Text = "Material ID :"
        '
        'groupBox14
        '
        Me.groupBox14.Controls.Add(Me.txtSubstCount)
        Me.groupBox14.Controls.Add(Me.label4)
        Me.groupBox14.Controls.Add(Me.btnSetSubstrateCount)
        Me.groupBox14.Controls.Add(Me.cmbCarrierID14)
        Me.groupBox14.Location = New System.Drawing.Point(662, 372)
        Me.groupBox14.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox14.Name = "groupBox14"
        Me.groupBox14.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox14.Size = New System.Drawing.Size(211, 102)
        Me.groupBox14.TabIndex = 33
        Me.groupBox14.TabStop = False
        Me.groupBox14.Text = "14. Set Substrate Count"
        '
        'groupBox10
        '
        Me.groupBox10.Controls.Add(Me.btnRequestChangeAccess)
        Me.groupBox10.Controls.Add(Me.cmbState10)
        Me.groupBox10.Controls.Add(Me.cmbLocID10)
        Me.groupBox10.Location = New System.Drawing.Point(445, 273)
        Me.groupBox10.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox10.Name = "groupBox10"
        Me.groupBox10.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox10.Size = New System.Drawing.Size(211, 102)
        Me.groupBox10.TabIndex = 29
        Me.groupBox10.TabStop = False
        Me.groupBox10.Text = "10. Request Change Access"
        '
        'cmbLocID9
        '
        Me.cmbLocID9.FormattingEnabled = True
        Me.cmbLocID9.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID9.Location = New System.Drawing.Point(14, 40)
        Me.cmbLocID9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID9.Name = "cmbLocID9"
        Me.cmbLocID9.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID9.TabIndex = 0
        '
        'btnSetPIOSignalState
        '
        Me.btnSetPIOSignalState.Location = New System.Drawing.Point(11, 84)
        Me.btnSetPIOSignalState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetPIOSignalState.Name = "btnSetPIOSignalState"
        Me.btnSetPIOSignalState.Size = New System.Drawing.Size(187, 28)
        Me.btnSetPIOSignalState.TabIndex = 7
        Me.btnSetPIOSignalState.Text = "Set PIO Signal State"
        Me.btnSetPIOSignalState.UseVisualStyleBackColor = True
        '
        'cmbState
        '
        Me.cmbState.FormattingEnabled = True
        Me.cmbState.Items.AddRange(New Object() {"0 - Signal Off", "1 - Signal On"})
        Me.cmbState.Location = New System.Drawing.Point(14, 62)
        Me.cmbState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbState.Name = "cmbState"
        Me.cmbState.Size = New System.Drawing.Size(184, 20)
        Me.cmbState.TabIndex = 2
        '
        'btnSetCarrierOnOff
        '
        Me.btnSetCarrierOnOff.Location = New System.Drawing.Point(11, 90)
        Me.btnSetCarrierOnOff.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetCarrierOnOff.Name = "btnSetCarrierOnOff"
        Me.btnSetCarrierOnOff.Size = New System.Drawing.Size(187, 28)
        Me.btnSetCarrierOnOff.TabIndex = 8
        Me.btnSetCarrierOnOff.Text = "Set Carrier On Off"
        Me.btnSetCarrierOnOff.UseVisualStyleBackColor = True
        '
        'btnSetPresenceSensor
        '
        Me.btnSetPresenceSensor.Location = New System.Drawing.Point(11, 62)
        Me.btnSetPresenceSensor.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetPresenceSensor.Name = "btnSetPresenceSensor"
        Me.btnSetPresenceSensor.Size = New System.Drawing.Size(187, 28)
        Me.btnSetPresenceSensor.TabIndex = 7
        Me.btnSetPresenceSensor.Text = "Set Presence Sensor"
        Me.btnSetPresenceSensor.UseVisualStyleBackColor = True
        '
        'cmbSignal3
        '
        Me.cmbSignal3.FormattingEnabled = True
        Me.cmbSignal3.Items.AddRange(New Object() {"1 - Valid", "2 - CS_0", "3 - CS_1", "4 - TR_REQ", "5 - L_REQ", "6 - U_REQ", "7 - READY", "8 - BUSY", "9 - COMPT", "10 - CONT", "11 - H0_AVBL", "12 - ES"})
        Me.cmbSignal3.Location = New System.Drawing.Point(14, 42)
        Me.cmbSignal3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSignal3.Name = "cmbSignal3"
        Me.cmbSignal3.Size = New System.Drawing.Size(184, 20)
        Me.cmbSignal3.TabIndex = 1
        '
        'cmbLocID3
        '
        Me.cmbLocID3.FormattingEnabled = True
        Me.cmbLocID3.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID3.Location = New System.Drawing.Point(14, 22)
        Me.cmbLocID3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID3.Name = "cmbLocID3"
        Me.cmbLocID3.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID3.TabIndex = 0
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.btnSetReadyToUnload)
        Me.groupBox4.Controls.Add(Me.btnSetReadyToLoad)
        Me.groupBox4.Controls.Add(Me.cmbLocID4)
        Me.groupBox4.Location = New System.Drawing.Point(10, 466)
        Me.groupBox4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox4.Size = New System.Drawing.Size(211, 106)
        Me.groupBox4.TabIndex = 23
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "4. Ready to Load / Unload"
        '
        'btnSetReadyToUnload
        '
        Me.btnSetReadyToUnload.Location = New System.Drawing.Point(11, 71)
        Me.btnSetReadyToUnload.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetReadyToUnload.Name = "btnSetReadyToUnload"
        Me.btnSetReadyToUnload.Size = New System.Drawing.Size(187, 28)
        Me.btnSetReadyToUnload.TabIndex = 8
        Me.btnSetReadyToUnload.Text = "Set Ready To Unload"
        Me.btnSetReadyToUnload.UseVisualStyleBackColor = True
        '
        'btnSetReadyToLoad
        '
        Me.btnSetReadyToLoad.Location = New System.Drawing.Point(11, 42)
        Me.btnSetReadyToLoad.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetReadyToLoad.Name = "btnSetReadyToLoad"
        Me.btnSetReadyToLoad.Size = New System.Drawing.Size(187, 28)
        Me.btnSetReadyToLoad.TabIndex = 7
        Me.btnSetReadyToLoad.Text = "Set Ready To Load"
        Me.btnSetReadyToLoad.UseVisualStyleBackColor = True
        '
        'cmbLocID4
        '
        Me.cmbLocID4.FormattingEnabled = True
        Me.cmbLocID4.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID4.Location = New System.Drawing.Point(14, 22)
        Me.cmbLocID4.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID4.Name = "cmbLocID4"
        Me.cmbLocID4.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID4.TabIndex = 0
        '
        'groupBox5
        '
        Me.groupBox5.Controls.Add(Me.btnSetCarrierAccessing)
        Me.groupBox5.Controls.Add(Me.cmbCarrierID5)
        Me.groupBox5.Controls.Add(Me.cmbState5)
        Me.groupBox5.Controls.Add(Me.cmbLocID5)
        Me.groupBox5.Location = New System.Drawing.Point(229, 9)
        Me.groupBox5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox5.Name = "groupBox5"
        Me.groupBox5.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox5.Size = New System.Drawing.Size(211, 115)
        Me.groupBox5.TabIndex = 24
        Me.groupBox5.TabStop = False
        Me.groupBox5.Text = "5. Set Carrier Accessing"
        '
        'btnSetCarrierAccessing
        '
        Me.btnSetCarrierAccessing.Location = New System.Drawing.Point(11, 82)
        Me.btnSetCarrierAccessing.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetCarrierAccessing.Name = "btnSetCarrierAccessing"
        Me.btnSetCarrierAccessing.Size = New System.Drawing.Size(187, 28)
        Me.btnSetCarrierAccessing.TabIndex = 7
        Me.btnSetCarrierAccessing.Text = "Set Carrier Accessing"
        Me.btnSetCarrierAccessing.UseVisualStyleBackColor = True
        '
        'cmbCarrierID5
        '
        Me.cmbCarrierID5.FormattingEnabled = True
        Me.cmbCarrierID5.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID5.Location = New System.Drawing.Point(14, 62)
        Me.cmbCarrierID5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID5.Name = "cmbCarrierID5"
        Me.cmbCarrierID5.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID5.TabIndex = 2
        '
        'cmbState5
        '
        Me.cmbState5.FormattingEnabled = True
        Me.cmbState5.Items.AddRange(New Object() {"0 - NOT ACCESSED", "1 - IN ACCESSED", "2 - CARRIER COMPLETED", "3 - CARRIER STOPPED"})
        Me.cmbState5.Location = New System.Drawing.Point(14, 42)
        Me.cmbState5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbState5.Name = "cmbState5"
        Me.cmbState5.Size = New System.Drawing.Size(184, 20)
        Me.cmbState5.TabIndex = 1
        '
        'cmbLocID5
        '
        Me.cmbLocID5.FormattingEnabled = True
        Me.cmbLocID5.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID5.Location = New System.Drawing.Point(14, 22)
        Me.cmbLocID5.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID5.Name = "cmbLocID5"
        Me.cmbLocID5.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID5.TabIndex = 0
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.btnSetPIOSignalState)
        Me.groupBox3.Controls.Add(Me.cmbState)
        Me.groupBox3.Controls.Add(Me.cmbSignal3)
        Me.groupBox3.Controls.Add(Me.cmbLocID3)
        Me.groupBox3.Location = New System.Drawing.Point(11, 339)
        Me.groupBox3.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox3.Size = New System.Drawing.Size(211, 122)
        Me.groupBox3.TabIndex = 22
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "3. PIO Signal State"
        '
        'btnSetLPInfo
        '
        Me.btnSetLPInfo.Location = New System.Drawing.Point(11, 133)
        Me.btnSetLPInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetLPInfo.Name = "btnSetLPInfo"
        Me.btnSetLPInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnSetLPInfo.TabIndex = 7
        Me.btnSetLPInfo.Text = "SetLPInfo"
        Me.btnSetLPInfo.UseVisualStyleBackColor = True
        '
        'cmbAssociationState
        '
        Me.cmbAssociationState.FormattingEnabled = True
        Me.cmbAssociationState.Items.AddRange(New Object() {"0 - NotAssociated", "1 - Associated"})
        Me.cmbAssociationState.Location = New System.Drawing.Point(14, 114)
        Me.cmbAssociationState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbAssociationState.Name = "cmbAssociationState"
        Me.cmbAssociationState.Size = New System.Drawing.Size(184, 20)
        Me.cmbAssociationState.TabIndex = 5
        '
        'cmbSensorState2
        '
        Me.cmbSensorState2.FormattingEnabled = True
        Me.cmbSensorState2.Items.AddRange(New Object() {"0 - Sensor Off", "1 - Sensor On"})
        Me.cmbSensorState2.Location = New System.Drawing.Point(14, 42)
        Me.cmbSensorState2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbSensorState2.Name = "cmbSensorState2"
        Me.cmbSensorState2.Size = New System.Drawing.Size(184, 20)
        Me.cmbSensorState2.TabIndex = 1
        '
        'btnSetCarrierLocationInfo
        '
        Me.btnSetCarrierLocationInfo.Location = New System.Drawing.Point(11, 161)
        Me.btnSetCarrierLocationInfo.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetCarrierLocationInfo.Name = "btnSetCarrierLocationInfo"
        Me.btnSetCarrierLocationInfo.Size = New System.Drawing.Size(187, 28)
        Me.btnSetCarrierLocationInfo.TabIndex = 8
        Me.btnSetCarrierLocationInfo.Text = "Set Carrier Location Info"
        Me.btnSetCarrierLocationInfo.UseVisualStyleBackColor = True
        '
        'cmbReservationState
        '
        Me.cmbReservationState.FormattingEnabled = True
        Me.cmbReservationState.Items.AddRange(New Object() {"0 - NotReserved", "1 - Reserved"})
        Me.cmbReservationState.Location = New System.Drawing.Point(14, 95)
        Me.cmbReservationState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbReservationState.Name = "cmbReservationState"
        Me.cmbReservationState.Size = New System.Drawing.Size(184, 20)
        Me.cmbReservationState.TabIndex = 4
        '
        'cmbCarrierID
        '
        Me.cmbCarrierID.FormattingEnabled = True
        Me.cmbCarrierID.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID.Location = New System.Drawing.Point(14, 77)
        Me.cmbCarrierID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID.Name = "cmbCarrierID"
        Me.cmbCarrierID.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID.TabIndex = 3
        '
        'cmbAccessMode
        '
        Me.cmbAccessMode.FormattingEnabled = True
        Me.cmbAccessMode.Items.AddRange(New Object() {"0 - Manual", "1 - Auto"})
        Me.cmbAccessMode.Location = New System.Drawing.Point(14, 58)
        Me.cmbAccessMode.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbAccessMode.Name = "cmbAccessMode"
        Me.cmbAccessMode.Size = New System.Drawing.Size(184, 20)
        Me.cmbAccessMode.TabIndex = 2
        '
        'cmbTransferState
        '
        Me.cmbTransferState.FormattingEnabled = True
        Me.cmbTransferState.Items.AddRange(New Object() {"0 - OutOfService", "1 - TransferBlocked", "2 - ReadyToLoad", "3 - ReadyToUnload", "100 - InService"})
        Me.cmbTransferState.Location = New System.Drawing.Point(14, 40)
        Me.cmbTransferState.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbTransferState.Name = "cmbTransferState"
        Me.cmbTransferState.Size = New System.Drawing.Size(184, 20)
        Me.cmbTransferState.TabIndex = 1
        '
        'cmbLocID2
        '
        Me.cmbLocID2.FormattingEnabled = True
        Me.cmbLocID2.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID2.Location = New System.Drawing.Point(14, 22)
        Me.cmbLocID2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID2.Name = "cmbLocID2"
        Me.cmbLocID2.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID2.TabIndex = 0
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnSetCarrierOnOff)
        Me.groupBox2.Controls.Add(Me.btnSetPresenceSensor)
        Me.groupBox2.Controls.Add(Me.cmbSensorState2)
        Me.groupBox2.Controls.Add(Me.cmbLocID2)
        Me.groupBox2.Location = New System.Drawing.Point(10, 210)
        Me.groupBox2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox2.Size = New System.Drawing.Size(211, 124)
        Me.groupBox2.TabIndex = 21
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "2. Sensor or Carrier On / Off"
        '
        'cmbLocID
        '
        Me.cmbLocID.FormattingEnabled = True
        Me.cmbLocID.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID.Location = New System.Drawing.Point(14, 22)
        Me.cmbLocID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID.Name = "cmbLocID"
        Me.cmbLocID.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID.TabIndex = 0
        '
        'btnRequestCancelCarrier
        '
        Me.btnRequestCancelCarrier.Location = New System.Drawing.Point(11, 90)
        Me.btnRequestCancelCarrier.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestCancelCarrier.Name = "btnRequestCancelCarrier"
        Me.btnRequestCancelCarrier.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestCancelCarrier.TabIndex = 8
        Me.btnRequestCancelCarrier.Text = "Request Cancel Carrier"
        Me.btnRequestCancelCarrier.UseVisualStyleBackColor = True
        '
        'groupBox8
        '
        Me.groupBox8.Controls.Add(Me.btnRequestCancelCarrier)
        Me.groupBox8.Controls.Add(Me.btnRequestProceedCarrier)
        Me.groupBox8.Controls.Add(Me.cmbCarrierID8)
        Me.groupBox8.Controls.Add(Me.cmbLocID8)
        Me.groupBox8.Location = New System.Drawing.Point(445, 8)
        Me.groupBox8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox8.Name = "groupBox8"
        Me.groupBox8.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox8.Size = New System.Drawing.Size(211, 129)
        Me.groupBox8.TabIndex = 27
        Me.groupBox8.TabStop = False
        Me.groupBox8.Text = "8. Request Proceed Carrier"
        '
        'btnRequestProceedCarrier
        '
        Me.btnRequestProceedCarrier.Location = New System.Drawing.Point(11, 62)
        Me.btnRequestProceedCarrier.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestProceedCarrier.Name = "btnRequestProceedCarrier"
        Me.btnRequestProceedCarrier.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestProceedCarrier.TabIndex = 7
        Me.btnRequestProceedCarrier.Text = "Request Proceed Carrier"
        Me.btnRequestProceedCarrier.UseVisualStyleBackColor = True
        '
        'cmbCarrierID8
        '
        Me.cmbCarrierID8.FormattingEnabled = True
        Me.cmbCarrierID8.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID8.Location = New System.Drawing.Point(14, 42)
        Me.cmbCarrierID8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID8.Name = "cmbCarrierID8"
        Me.cmbCarrierID8.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID8.TabIndex = 1
        '
        'cmbLocID8
        '
        Me.cmbLocID8.FormattingEnabled = True
        Me.cmbLocID8.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID8.Location = New System.Drawing.Point(14, 22)
        Me.cmbLocID8.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID8.Name = "cmbLocID8"
        Me.cmbLocID8.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID8.TabIndex = 0
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(14, 46)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(59, 12)
        Me.label2.TabIndex = 9
        Me.label2.Text = "SlotMap :"
        '
        'btnReqChangeServiceStatus
        '
        Me.btnReqChangeServiceStatus.Location = New System.Drawing.Point(11, 81)
        Me.btnReqChangeServiceStatus.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnReqChangeServiceStatus.Name = "btnReqChangeServiceStatus"
        Me.btnReqChangeServiceStatus.Size = New System.Drawing.Size(187, 28)
        Me.btnReqChangeServiceStatus.TabIndex = 7
        Me.btnReqChangeServiceStatus.Text = "Req Change Service Status"
        Me.btnReqChangeServiceStatus.UseVisualStyleBackColor = True
        '
        'groupBox9
        '
        Me.groupBox9.Controls.Add(Me.btnReqChangeServiceStatus)
        Me.groupBox9.Controls.Add(Me.cmbState9)
        Me.groupBox9.Controls.Add(Me.cmbLocID9)
        Me.groupBox9.Location = New System.Drawing.Point(445, 141)
        Me.groupBox9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox9.Name = "groupBox9"
        Me.groupBox9.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox9.Size = New System.Drawing.Size(211, 122)
        Me.groupBox9.TabIndex = 28
        Me.groupBox9.TabStop = False
        Me.groupBox9.Text = "9. Request Change Service Status"
        '
        'cmbState9
        '
        Me.cmbState9.FormattingEnabled = True
        Me.cmbState9.Items.AddRange(New Object() {"0 - OutOfService", "1 - TransferBlocked", "2 - ReadyToLoad", "3 - ReadyToUnload", "100 - InService"})
        Me.cmbState9.Location = New System.Drawing.Point(14, 60)
        Me.cmbState9.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbState9.Name = "cmbState9"
        Me.cmbState9.Size = New System.Drawing.Size(184, 20)
        Me.cmbState9.TabIndex = 1
        '
        'txtSlotMap7
        '
        Me.txtSlotMap7.Location = New System.Drawing.Point(80, 42)
        Me.txtSlotMap7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtSlotMap7.Name = "txtSlotMap7"
        Me.txtSlotMap7.Size = New System.Drawing.Size(118, 21)
        Me.txtSlotMap7.TabIndex = 10
        '
        'txtSlotMap
        '
        Me.txtSlotMap.Location = New System.Drawing.Point(80, 42)
        Me.txtSlotMap.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtSlotMap.Name = "txtSlotMap"
        Me.txtSlotMap.Size = New System.Drawing.Size(118, 21)
        Me.txtSlotMap.TabIndex = 10
        '
        'btnSlotMap
        '
        Me.btnSlotMap.Location = New System.Drawing.Point(11, 134)
        Me.btnSlotMap.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSlotMap.Name = "btnSlotMap"
        Me.btnSlotMap.Size = New System.Drawing.Size(187, 28)
        Me.btnSlotMap.TabIndex = 8
        Me.btnSlotMap.Text = "Set SlotMap"
        Me.btnSlotMap.UseVisualStyleBackColor = True
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(14, 46)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(59, 12)
        Me.label1.TabIndex = 9
        Me.label1.Text = "SlotMap :"
        '
        'groupBox7
        '
        Me.groupBox7.Controls.Add(Me.txtSlotMap7)
        Me.groupBox7.Controls.Add(Me.label2)
        Me.groupBox7.Controls.Add(Me.btnRequestCancelBind)
        Me.groupBox7.Controls.Add(Me.btnRequestBind)
        Me.groupBox7.Controls.Add(Me.cmbCarrierID7)
        Me.groupBox7.Controls.Add(Me.cmbLocID7)
        Me.groupBox7.Location = New System.Drawing.Point(228, 309)
        Me.groupBox7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox7.Name = "groupBox7"
        Me.groupBox7.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox7.Size = New System.Drawing.Size(211, 151)
        Me.groupBox7.TabIndex = 26
        Me.groupBox7.TabStop = False
        Me.groupBox7.Text = "7. Req Bind / Cancel Bind,Carrier"
        '
        'btnRequestCancelBind
        '
        Me.btnRequestCancelBind.Location = New System.Drawing.Point(11, 112)
        Me.btnRequestCancelBind.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestCancelBind.Name = "btnRequestCancelBind"
        Me.btnRequestCancelBind.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestCancelBind.TabIndex = 8
        Me.btnRequestCancelBind.Text = "Request Cancel Bind"
        Me.btnRequestCancelBind.UseVisualStyleBackColor = True
        '
        'btnRequestBind
        '
        Me.btnRequestBind.Location = New System.Drawing.Point(11, 84)
        Me.btnRequestBind.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnRequestBind.Name = "btnRequestBind"
        Me.btnRequestBind.Size = New System.Drawing.Size(187, 28)
        Me.btnRequestBind.TabIndex = 7
        Me.btnRequestBind.Text = "Request Bind"
        Me.btnRequestBind.UseVisualStyleBackColor = True
        '
        'cmbCarrierID7
        '
        Me.cmbCarrierID7.FormattingEnabled = True
        Me.cmbCarrierID7.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID7.Location = New System.Drawing.Point(14, 64)
        Me.cmbCarrierID7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID7.Name = "cmbCarrierID7"
        Me.cmbCarrierID7.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID7.TabIndex = 1
        '
        'cmbLocID7
        '
        Me.cmbLocID7.FormattingEnabled = True
        Me.cmbLocID7.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID7.Location = New System.Drawing.Point(14, 22)
        Me.cmbLocID7.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID7.Name = "cmbLocID7"
        Me.cmbLocID7.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID7.TabIndex = 0
        '
        'btnSetCarrierID
        '
        Me.btnSetCarrierID.Location = New System.Drawing.Point(11, 106)
        Me.btnSetCarrierID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnSetCarrierID.Name = "btnSetCarrierID"
        Me.btnSetCarrierID.Size = New System.Drawing.Size(187, 28)
        Me.btnSetCarrierID.TabIndex = 7
        Me.btnSetCarrierID.Text = "Set Carrier ID"
        Me.btnSetCarrierID.UseVisualStyleBackColor = True
        '
        'groupBox6
        '
        Me.groupBox6.Controls.Add(Me.txtSlotMap)
        Me.groupBox6.Controls.Add(Me.label1)
        Me.groupBox6.Controls.Add(Me.btnSlotMap)
        Me.groupBox6.Controls.Add(Me.btnSetCarrierID)
        Me.groupBox6.Controls.Add(Me.cmbResult6)
        Me.groupBox6.Controls.Add(Me.cmbCarrierID6)
        Me.groupBox6.Controls.Add(Me.cmbLocID6)
        Me.groupBox6.Location = New System.Drawing.Point(229, 129)
        Me.groupBox6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox6.Name = "groupBox6"
        Me.groupBox6.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox6.Size = New System.Drawing.Size(211, 170)
        Me.groupBox6.TabIndex = 25
        Me.groupBox6.TabStop = False
        Me.groupBox6.Text = "6. Set Carrier ID / Slot Map"
        '
        'cmbResult6
        '
        Me.cmbResult6.FormattingEnabled = True
        Me.cmbResult6.Items.AddRange(New Object() {"0 - Succeeded", "1 - Failed(Read failed or Abnormal position)"})
        Me.cmbResult6.Location = New System.Drawing.Point(14, 84)
        Me.cmbResult6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbResult6.Name = "cmbResult6"
        Me.cmbResult6.Size = New System.Drawing.Size(184, 20)
        Me.cmbResult6.TabIndex = 2
        '
        'cmbCarrierID6
        '
        Me.cmbCarrierID6.FormattingEnabled = True
        Me.cmbCarrierID6.Items.AddRange(New Object() {"CARRIER01", "CARRIER02", "CARRIER03", "CARRIER04", "CARRIER05", "CARRIER06", "CARRIER07", "CARRIER08", "CARRIER09", "CARRIER010"})
        Me.cmbCarrierID6.Location = New System.Drawing.Point(14, 64)
        Me.cmbCarrierID6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbCarrierID6.Name = "cmbCarrierID6"
        Me.cmbCarrierID6.Size = New System.Drawing.Size(184, 20)
        Me.cmbCarrierID6.TabIndex = 1
        '
        'cmbLocID6
        '
        Me.cmbLocID6.FormattingEnabled = True
        Me.cmbLocID6.Items.AddRange(New Object() {"LP1", "LP2", "LP3", "LP4"})
        Me.cmbLocID6.Location = New System.Drawing.Point(14, 22)
        Me.cmbLocID6.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.cmbLocID6.Name = "cmbLocID6"
        Me.cmbLocID6.Size = New System.Drawing.Size(184, 20)
        Me.cmbLocID6.TabIndex = 0
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.btnSetCarrierLocationInfo)
        Me.groupBox1.Controls.Add(Me.btnSetLPInfo)
        Me.groupBox1.Controls.Add(Me.cmbAssociationState)
        Me.groupBox1.Controls.Add(Me.cmbReservationState)
        Me.groupBox1.Controls.Add(Me.cmbCarrierID)
        Me.groupBox1.Controls.Add(Me.cmbAccessMode)
        Me.groupBox1.Controls.Add(Me.cmbTransferState)
        Me.groupBox1.Controls.Add(Me.cmbLocID)
        Me.groupBox1.Location = New System.Drawing.Point(11, 9)
        Me.groupBox1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.groupBox1.Size = New System.Drawing.Size(211, 200)
        Me.groupBox1.TabIndex = 20
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "1. Set LP and Carrier Information"
        '
        'btnGetAttribute
        '
        Me.btnGetAttribute.Location = New System.Drawing.Point(11, 38)
        Me.btnGetAttribute.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnGetAttribute.Name = "btnGetAttribute"
        Me.btnGetAttribute.Size = New System.Drawing.Size(187, 28)
        Me.btnGetAttribute.TabIndex = 11
        Me.btnGetAttribute.Text = "Get Attribute"
        Me.btnGetAttribute.UseVisualStyleBackColor = True
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.btnGetAttribute)
        Me.GroupBox20.Controls.Add(Me.txtCarrierID)
        Me.GroupBox20.Controls.Add(Me.Label7)
        Me.GroupBox20.Location = New System.Drawing.Point(878, 503)
        Me.GroupBox20.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Padding = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.GroupBox20.Size = New System.Drawing.Size(211, 74)
        Me.GroupBox20.TabIndex = 40
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "20. Get Attribute of Carrier"
        '
        'txtCarrierID
        '
        Me.txtCarrierID.Location = New System.Drawing.Point(94, 16)
        Me.txtCarrierID.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtCarrierID.Name = "txtCarrierID"
        Me.txtCarrierID.Size = New System.Drawing.Size(104, 21)
        Me.txtCarrierID.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 12)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Carrier ID :"
        '
        'CMS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1097, 688)
        Me.Controls.Add(Me.GroupBox20)
        Me.Controls.Add(Me.m_lstMsg)
        Me.Controls.Add(Me.groupBox19)
        Me.Controls.Add(Me.groupBox13)
        Me.Controls.Add(Me.groupBox11)
        Me.Controls.Add(Me.groupBox12)
        Me.Controls.Add(Me.groupBox15)
        Me.Controls.Add(Me.groupBox16)
        Me.Controls.Add(Me.groupBox18)
        Me.Controls.Add(Me.groupBox17)
        Me.Controls.Add(Me.groupBox14)
        Me.Controls.Add(Me.groupBox10)
        Me.Controls.Add(Me.groupBox4)
        Me.Controls.Add(Me.groupBox5)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox8)
        Me.Controls.Add(Me.groupBox9)
        Me.Controls.Add(Me.groupBox7)
        Me.Controls.Add(Me.groupBox6)
        Me.Controls.Add(Me.groupBox1)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "CMS"
        Me.Text = "CMS"
        Me.groupBox19.ResumeLayout(False)
        Me.groupBox13.ResumeLayout(False)
        Me.groupBox13.PerformLayout()
        Me.groupBox12.ResumeLayout(False)
        Me.groupBox11.ResumeLayout(False)
        Me.groupBox15.ResumeLayout(False)
        Me.groupBox15.PerformLayout()
        Me.groupBox16.ResumeLayout(False)
        Me.groupBox18.ResumeLayout(False)
        Me.groupBox17.ResumeLayout(False)
        Me.groupBox17.PerformLayout()
        Me.groupBox14.ResumeLayout(False)
        Me.groupBox14.PerformLayout()
        Me.groupBox10.ResumeLayout(False)
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox5.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox8.ResumeLayout(False)
        Me.groupBox9.ResumeLayout(False)
        Me.groupBox7.ResumeLayout(False)
        Me.groupBox7.PerformLayout()
        Me.groupBox6.ResumeLayout(False)
        Me.groupBox6.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
