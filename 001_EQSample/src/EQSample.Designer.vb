<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EQSample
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
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.label1 = New System.Windows.Forms.Label()
        Me.txtXGemState = New System.Windows.Forms.TextBox()
        Me.label2 = New System.Windows.Forms.Label()
        Me.txtCommState = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.txtControlState = New System.Windows.Forms.TextBox()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.btnCMS = New System.Windows.Forms.Button()
        Me.btnPJ = New System.Windows.Forms.Button()
        Me.btnCJ = New System.Windows.Forms.Button()
        Me.btnSTS = New System.Windows.Forms.Button()
        Me.m_lstMsg = New System.Windows.Forms.ListBox()
        Me.groupBox1.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.label1)
        Me.groupBox1.Controls.Add(Me.txtXGemState)
        Me.groupBox1.Controls.Add(Me.label2)
        Me.groupBox1.Controls.Add(Me.txtCommState)
        Me.groupBox1.Controls.Add(Me.label3)
        Me.groupBox1.Controls.Add(Me.txtControlState)
        Me.groupBox1.Location = New System.Drawing.Point(10, 8)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(320, 100)
        Me.groupBox1.TabIndex = 0
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "State"
        '
        'label1
        '
        Me.label1.AutoSize = True
        Me.label1.Location = New System.Drawing.Point(12, 22)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(72, 12)
        Me.label1.TabIndex = 0
        Me.label1.Text = "XGem State :"
        '
        'txtXGemState
        '
        Me.txtXGemState.Location = New System.Drawing.Point(150, 18)
        Me.txtXGemState.Name = "txtXGemState"
        Me.txtXGemState.ReadOnly = True
        Me.txtXGemState.Size = New System.Drawing.Size(156, 21)
        Me.txtXGemState.TabIndex = 1
        '
        'label2
        '
        Me.label2.AutoSize = True
        Me.label2.Location = New System.Drawing.Point(12, 47)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(126, 12)
        Me.label2.TabIndex = 2
        Me.label2.Text = "Communication State :"
        '
        'txtCommState
        '
        Me.txtCommState.Location = New System.Drawing.Point(150, 43)
        Me.txtCommState.Name = "txtCommState"
        Me.txtCommState.ReadOnly = True
        Me.txtCommState.Size = New System.Drawing.Size(156, 21)
        Me.txtCommState.TabIndex = 3
        '
        'label3
        '
        Me.label3.AutoSize = True
        Me.label3.Location = New System.Drawing.Point(12, 72)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(84, 12)
        Me.label3.TabIndex = 4
        Me.label3.Text = "Control State :"
        '
        'txtControlState
        '
        Me.txtControlState.Location = New System.Drawing.Point(150, 68)
        Me.txtControlState.Name = "txtControlState"
        Me.txtControlState.ReadOnly = True
        Me.txtControlState.Size = New System.Drawing.Size(156, 21)
        Me.txtControlState.TabIndex = 5
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.btnCMS)
        Me.groupBox2.Controls.Add(Me.btnPJ)
        Me.groupBox2.Controls.Add(Me.btnCJ)
        Me.groupBox2.Controls.Add(Me.btnSTS)
        Me.groupBox2.Location = New System.Drawing.Point(340, 8)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(230, 100)
        Me.groupBox2.TabIndex = 1
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "Forms"
        '
        'btnCMS
        '
        Me.btnCMS.Location = New System.Drawing.Point(12, 20)
        Me.btnCMS.Name = "btnCMS"
        Me.btnCMS.Size = New System.Drawing.Size(100, 32)
        Me.btnCMS.TabIndex = 0
        Me.btnCMS.Text = "CMS"
        Me.btnCMS.UseVisualStyleBackColor = True
        '
        'btnPJ
        '
        Me.btnPJ.Location = New System.Drawing.Point(118, 20)
        Me.btnPJ.Name = "btnPJ"
        Me.btnPJ.Size = New System.Drawing.Size(100, 32)
        Me.btnPJ.TabIndex = 1
        Me.btnPJ.Text = "PJ"
        Me.btnPJ.UseVisualStyleBackColor = True
        '
        'btnCJ
        '
        Me.btnCJ.Location = New System.Drawing.Point(12, 58)
        Me.btnCJ.Name = "btnCJ"
        Me.btnCJ.Size = New System.Drawing.Size(100, 32)
        Me.btnCJ.TabIndex = 2
        Me.btnCJ.Text = "CJ"
        Me.btnCJ.UseVisualStyleBackColor = True
        '
        'btnSTS
        '
        Me.btnSTS.Location = New System.Drawing.Point(118, 58)
        Me.btnSTS.Name = "btnSTS"
        Me.btnSTS.Size = New System.Drawing.Size(100, 32)
        Me.btnSTS.TabIndex = 3
        Me.btnSTS.Text = "STS"
        Me.btnSTS.UseVisualStyleBackColor = True
        '
        'm_lstMsg
        '
        Me.m_lstMsg.FormattingEnabled = True
        Me.m_lstMsg.HorizontalScrollbar = True
        Me.m_lstMsg.ItemHeight = 12
        Me.m_lstMsg.Location = New System.Drawing.Point(10, 116)
        Me.m_lstMsg.Name = "m_lstMsg"
        Me.m_lstMsg.Size = New System.Drawing.Size(560, 232)
        Me.m_lstMsg.TabIndex = 2
        '
        'EQSample
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 358)
        Me.Controls.Add(Me.m_lstMsg)
        Me.Controls.Add(Me.groupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Name = "EQSample"
        Me.Text = "EQSample"
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        Me.groupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents txtXGemState As System.Windows.Forms.TextBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents txtCommState As System.Windows.Forms.TextBox
    Private WithEvents label3 As System.Windows.Forms.Label
    Private WithEvents txtControlState As System.Windows.Forms.TextBox
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents btnCMS As System.Windows.Forms.Button
    Private WithEvents btnPJ As System.Windows.Forms.Button
    Private WithEvents btnCJ As System.Windows.Forms.Button
    Private WithEvents btnSTS As System.Windows.Forms.Button
    Private WithEvents m_lstMsg As System.Windows.Forms.ListBox
End Class
