' Receives carrier-management callbacks from the XGem object held by the main form, and logs each
' one through AddMessage with an "[XGEM ==> EQ]" prefix. Notification events stop at the log line.
' Request events (the Event_CMSReq* handlers) also send a reply through m_MainForm.m_XGem, echoing
' the message ID and location, then log whether the call returned zero. Every reply that sends an
' error list sends the same two sample entries, codes 10 and 20. The verify-display event opens
' DlgValid modally and, from the user's choice, tells XGem to proceed with or cancel the carrier.
' SetMainForm must run before any handler that reaches m_MainForm.m_XGem.
Partial Public Class CMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods of this class attach to these controls' events with Handles clauses;
    ''' the fields themselves carry no state beyond the control references.
    ''' </summary>
    Private WithEvents cmbReservationState As System.Windows.Forms.ComboBox
    Private WithEvents cmbCarrierID As System.Windows.Forms.ComboBox
    Private WithEvents cmbAccessMode As System.Windows.Forms.ComboBox
    Private WithEvents cmbTransferState As System.Windows.Forms.ComboBox
    Private WithEvents cmbLocID2 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents cmbLocID As System.Windows.Forms.ComboBox
    Private WithEvents btnRequestCancelCarrier As System.Windows.Forms.Button
    Private WithEvents groupBox8 As System.Windows.Forms.GroupBox
    Private WithEvents btnRequestProceedCarrier As System.Windows.Forms.Button
    Private WithEvents cmbCarrierID8 As System.Windows.Forms.ComboBox
    Private WithEvents cmbLocID8 As System.Windows.Forms.ComboBox
    Private WithEvents label2 As System.Windows.Forms.Label
    Private WithEvents btnReqChangeServiceStatus As System.Windows.Forms.Button
    Private WithEvents groupBox9 As System.Windows.Forms.GroupBox
    Private WithEvents cmbState9 As System.Windows.Forms.ComboBox
    Private WithEvents txtSlotMap7 As System.Windows.Forms.TextBox
    Private WithEvents txtSlotMap As System.Windows.Forms.TextBox
    Private WithEvents btnSlotMap As System.Windows.Forms.Button
    Private WithEvents label1 As System.Windows.Forms.Label
    Private WithEvents groupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents btnRequestCancelBind As System.Windows.Forms.Button
    Private WithEvents btnRequestBind As System.Windows.Forms.Button
    Private WithEvents cmbCarrierID7 As System.Windows.Forms.ComboBox
    Private WithEvents cmbLocID7 As System.Windows.Forms.ComboBox
    Private WithEvents btnSetCarrierID As System.Windows.Forms.Button
    Private WithEvents groupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents cmbResult6 As System.Windows.Forms.ComboBox
    Private WithEvents cmbCarrierID6 As System.Windows.Forms.ComboBox
    Private WithEvents cmbLocID6 As System.Windows.Forms.ComboBox
    Private WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents btnGetAttribute As System.Windows.Forms.Button
    Private WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Private WithEvents txtCarrierID As System.Windows.Forms.TextBox
    Private WithEvents Label7 As System.Windows.Forms.Label

    ''' <summary>
    ''' Stores the main form whose m_XGem object every reply and command in this class is sent
    ''' through; ByRef changes nothing here because only the reference is copied into the field.
    ''' </summary>
    Public Sub SetMainForm(ByRef main As EQSample)
        m_MainForm = main
    End Sub
    ''' <summary>
    ''' Pure notification: the location and numeric state are written to the log and nothing is sent
    ''' back to XGem.
    ''' </summary>
    Public Sub Event_CMSAccessModeStateChanged(ByVal sLocID As String, ByVal nState As Long)
        Dim msg As String = "[XGEM ==> EQ] OnCMSAccessModeStateChanged : LocID = " & sLocID & ", " & "State = " & nState
        AddMessage(msg)
    End Sub
    Public Sub Event_CMSAssociationStateChanged(ByVal sLocID As String, ByVal nState As Long)
        Dim msg As String = "[XGEM ==> EQ] OnCMSAssociationStateChanged : LocID = " & sLocID & ", " & "State = " & nState
        AddMessage(msg)
    End Sub
    Public Sub Event_CMSCancelAllCarrierOut()
        Dim msg As String = "[XGEM ==> EQ] OnCMSCancelAllCarrierOut"
        AddMessage(msg)
    End Sub
    Public Sub Event_CMSCarrierAccessStatusChanged(ByVal sLocID As String, ByVal nState As Long, ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSCarrierAccessStatusChanged : LocID = " & sLocID & ", " & "State = " & nState & ", " & "CarrierID = " & sCarrierID
        AddMessage(msg)
    End Sub
    Public Sub Event_CMSCarrierDeleted(ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSCarrierDeleted : CarrierID = " & sCarrierID
        AddMessage(msg)
    End Sub
    Public Sub Event_CMSCarrierIDStatusChanged(ByVal sLocID As String, ByVal nState As Long, ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSCarrierIDStatusChanged : LocID = " & sLocID & ", " & "State = " & nState & ", " & "CarrierID = " & sCarrierID
        AddMessage(msg)
    End Sub
    ''' <summary>
    ''' The only handler here that waits on the user: ShowDialog blocks the event until DlgValid
    ''' closes, and XGem hears back only through the proceed or cancel call made afterwards, not
    ''' through a return value.
    ''' </summary>
    Public Sub Event_CMSCarrierIDVerifyDisplay(ByVal sLocID As String, ByVal sCarrierID As String, ByVal nType As Long, ByVal nResult As Long)
        Dim msg As String = "[XGEM ==> EQ] OnCMSCarrierIDVerifyDisplay : LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID & ", " & "Type = " & nType & ", " & "Result = " & nResult
        AddMessage(msg)
        AddMessage(String.Format("Execute CMSReqProceedCarrier() or CMSReqCancelCarrier"))
        ' The load port and carrier ID are set before ShowDialog so that the dialog opens with
        ' this event's values. No slot map is handed, so every slot opens unchecked.
        DlgValid.m_sLoadport = sLocID
        DlgValid.m_sCarrierId = sCarrierID
        DlgValid.m_sSlotMap = Nothing
        DlgValid.ShowDialog()
        ' When bResult is not True nothing is sent, so the carrier is left awaiting a decision;
        ' m_eCommand 0 means proceed, 1 means cancel, and any other value also sends nothing.
        If (DlgValid.bResult = True) Then
            If (DlgValid.m_eCommand = 0) Then
                ' Dim X(0) creates a one-element array, so each argument is a valid but empty
                ' array to go with the substrate count of 0 passed below.
                Dim SubstrateIdCnt(0) As String
                Dim SubstrateStatus(0) As String
                ' Carrier ID and slot map are read back from DlgValid after it closes, so whatever
                ' the dialog holds then is sent, not necessarily the values set before it opened;
                ' usage is fixed to "PRODUCT".
                m_MainForm.m_XGem.CMSReqProceedCarrier(sLocID, DlgValid.m_sCarrierId, DlgValid.m_sSlotMap, 0, SubstrateIdCnt, SubstrateStatus, "PRODUCT")
            ElseIf (DlgValid.m_eCommand = 1) Then
                ' The cancel path passes only the location and the dialog's carrier ID; the slot
                ' map is not used.
                m_MainForm.m_XGem.CMSReqCancelCarrier(sLocID, DlgValid.m_sCarrierId)
            End If
        End If
    End Sub
    Public Sub Event_CMSCarrierInStart(ByVal sLocID As String, ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSCarrierInStart : LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID
        AddMessage(msg)
    End Sub
    Public Sub Event_CMSCarrierReCreated(ByVal sLocID As String, ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSCarrierReCreated : LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID
        AddMessage(msg)
    End Sub
    Public Sub Event_CMSCarrierVerifyFailed(ByVal nVerifyType As Long, ByVal sLocID As String, ByVal sCarrierID As String, ByVal nFailReason As Long)
        Dim msg As String = "[XGEM ==> EQ] OnCMSCarrierVerifyFailed : VerifyType = " & nVerifyType & ", " & "LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID & ", " & "FailReason = " & nFailReason
        AddMessage(msg)
    End Sub
    ''' <summary>
    ''' Only the scalar fields are logged; the lot ID and substrate ID arrays and sUsage are
    ''' received but neither logged nor used.
    ''' </summary>
    Public Sub Event_CMSCarrierVerifySucceeded(ByVal nVerifyType As Long, ByVal sLocID As String, ByVal sCarrierID As String, ByVal sSlotMap As String, ByVal nCount As Long, ByVal psLotID() As String, ByVal psSubstrateID() As String, ByVal sUsage As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSCarrierVerifySucceeded : VerifyType = " & nVerifyType & ", " & "LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID & ", " & "SlotMap = " & sSlotMap & ", " & "Count = " & nCount
        AddMessage(msg)
    End Sub
    ''' <summary>
    ''' Pattern shared by every request handler below: log the request, build a fixed two-entry
    ''' error list, reply with the same nMsgId so XGem can match the response to its request, then
    ''' log the outcome.
    ''' </summary>
    Public Sub Event_CMSReqCancelCarrier(ByVal nMsgId As Long, ByVal sLocID As String, ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqCancelCarrier : MsgId = " & nMsgId & ", " & "LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID
        AddMessage(msg)
        ' Dim X(1) creates two elements, indexes 0 and 1, which matches the ErrorCount of 2
        ' assigned below.
        Dim ErrorCode(1) As Long
        Dim ErrorText(1) As String
        Dim ErrorCount As Long
        Dim nRet As Long
        Dim nAck As Long
        ErrorCount = 2 : ErrorCode(0) = 10 : ErrorText(0) = "this is error 1" : ErrorCode(1) = 20 : ErrorText(1) = "this is error 2"
        ' nAck is never assigned, so the Long default of 0 is what the reply carries as its
        ' acknowledge value.
        nRet = m_MainForm.m_XGem.CMSRspCancelCarrier(nMsgId, sLocID, sCarrierID, nAck, ErrorCount, ErrorCode, ErrorText)
        ' A return of 0 is treated as success; any other value is written into the failure message
        ' so the code can be read from the log.
        If (nRet = 0) Then
            AddMessage("[EQ ==> XGEM] Send Response Cancel Carrier successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Cancel Carrier (" & nRet & ")")
        End If
    End Sub
    ''' <summary>
    ''' Same reply shape as the cancel-carrier handler, but addressed by location only, with no
    ''' carrier ID.
    ''' </summary>
    Public Sub Event_CMSReqCancelCarrierAtPort(ByVal nMsgId As Long, ByVal sLocID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqCancelCarrierAtPort : MsgId = " & nMsgId & ", " & "LocID = " & sLocID
        AddMessage(msg)
        Dim ErrorCode(1) As Long
        Dim ErrorText(1) As String
        Dim ErrorCount As Long
        Dim nRet As Long
        Dim nAck As Long
        ErrorCount = 2 : ErrorCode(0) = 10 : ErrorText(0) = "this is error 1" : ErrorCode(1) = 20 : ErrorText(1) = "this is error 2"
        nRet = m_MainForm.m_XGem.CMSRspCancelCarrierAtPort(nMsgId, sLocID, nAck, ErrorCount, ErrorCode, ErrorText)
        If (nRet = 0) Then
            AddMessage("[EQ ==> XGEM] Send Response Cancel Carrier AtPort successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Cancel Carrier AtPort (" & nRet & ")")
        End If
    End Sub
    ''' <summary>
    ''' Despite its name, sMsgID is a Long; this request is only logged, and no response call is
    ''' made for it.
    ''' </summary>
    Public Sub Event_CMSReqCancelCarrierOut(ByVal sMsgID As Long, ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqCancelCarrierOut : MsgID = " & sMsgID & ", " & "CarrierID = " & sCarrierID
        AddMessage(msg)
    End Sub
    ''' <summary>
    ''' Replies to the carrier-in request with nAck at its default 0 and the same two sample errors.
    ''' </summary>
    Public Sub Event_CMSReqCarrierIn(ByVal nMsgId As Long, ByVal sLocID As String, ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqCarrierIn : MsgId = " & nMsgId & ", " & "LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID
        AddMessage(msg)
        Dim ErrorCode(1) As Long
        Dim ErrorText(1) As String
        Dim ErrorCount As Long
        Dim nRet As Long
        Dim nAck As Long
        ErrorCount = 2 : ErrorCode(0) = 10 : ErrorText(0) = "this is error 1" : ErrorCode(1) = 20 : ErrorText(1) = "this is error 2"
        nRet = m_MainForm.m_XGem.CMSRspCarrierIn(nMsgId, sLocID, sCarrierID, nAck, ErrorCount, ErrorCode, ErrorText)
        If (nRet = 0) Then
            AddMessage("[EQ ==> XGEM] Send Response Carrier In successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Carrier In (" & nRet & ")")
        End If
    End Sub
    ''' <summary>
    ''' Carrier-out reply, built exactly as the carrier-in reply but sent through CMSRspCarrierOut.
    ''' </summary>
    Public Sub Event_CMSReqCarrierOut(ByVal nMsgId As Long, ByVal sLocID As String, ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqCarrierOut : MsgId = " & nMsgId & ", " & "LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID
        AddMessage(msg)
        Dim ErrorCode(1) As Long
        Dim ErrorText(1) As String
        Dim ErrorCount As Long
        Dim nRet As Long
        Dim nAck As Long
        ErrorCount = 2 : ErrorCode(0) = 10 : ErrorText(0) = "this is error 1" : ErrorCode(1) = 20 : ErrorText(1) = "this is error 2"
        nRet = m_MainForm.m_XGem.CMSRspCarrierOut(nMsgId, sLocID, sCarrierID, nAck, ErrorCount, ErrorCode, ErrorText)
        If (nRet = 0) Then
            AddMessage("[EQ ==> XGEM] Send Response Carrier Out successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Carrier Out (" & nRet & ")")
        End If
    End Sub
    ''' <summary>
    ''' Carrier-release reply, built the same way and sent through CMSRspCarrierRelease.
    ''' </summary>
    Public Sub Event_CMSReqCarrierRelease(ByVal nMsgId As Long, ByVal sLocID As String, ByVal sCarrierID As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqCarrierRelease : MsgId = " & nMsgId & ", " & "LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID
        AddMessage(msg)
        Dim ErrorCode(1) As Long
        Dim ErrorText(1) As String
        Dim ErrorCount As Long
        Dim nRet As Long
        Dim nAck As Long
        ErrorCount = 2 : ErrorCode(0) = 10 : ErrorText(0) = "this is error 1" : ErrorCode(1) = 20 : ErrorText(1) = "this is error 2"
        nRet = m_MainForm.m_XGem.CMSRspCarrierRelease(nMsgId, sLocID, sCarrierID, nAck, ErrorCount, ErrorCode, ErrorText)
        If (nRet = 0) Then
            AddMessage("[EQ ==> XGEM] Send Response Carrier Release successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Carrier Release (" & nRet & ")")
        End If
    End Sub
    ''' <summary>
    ''' The requested segment name and length are only logged; the reply does not depend on them.
    ''' </summary>
    Public Sub Event_CMSReqCarrierTagReadData(ByVal nMsgId As Long, ByVal sLocID As String, ByVal sCarrierID As String, ByVal sDataSeg As String, ByVal nLength As Long)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqCarrierTagReadData : MsgId = " & nMsgId & ", " & "LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID & ", " & "DataSeg = " & sDataSeg & ", " & "Length = " & nLength
        AddMessage(msg)
        Dim ErrorCode(1) As Long
        Dim ErrorText(1) As String
        Dim ErrorCount As Long
        Dim nRet As Long
        Dim sData As String
        Dim nAck As Long
        ' Fixed reply payload: whatever segment or length was asked for, the string "segment data"
        ' is returned.
        sData = "segment data"
        ErrorCount = 2 : ErrorCode(0) = 10 : ErrorText(0) = "this is error 1" : ErrorCode(1) = 20 : ErrorText(1) = "this is error 2"
        nRet = m_MainForm.m_XGem.CMSRspCarrierTagReadData(nMsgId, sLocID, sCarrierID, sData, nAck, ErrorCount, ErrorCode, ErrorText)
        If (nRet = 0) Then
            AddMessage("[EQ ==> XGEM] Send Response Carrier Tag ReadData successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Carrier Tag ReadData (" & nRet & ")")
        End If
    End Sub
    ''' <summary>
    ''' The data the host asked to write is logged but not stored anywhere; the reply carries no
    ''' data, only the acknowledge value and the error list.
    ''' </summary>
    Public Sub Event_CMSReqCarrierTagWriteData(ByVal nMsgId As Long, ByVal sLocID As String, ByVal sCarrierID As String, ByVal sDataSeg As String, ByVal nLength As Long, ByVal sData As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqCarrierTagWriteData : MsgId = " & nMsgId & ", " & "LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID & ", " & "DataSeg = " & sDataSeg & ", " & "Length = " & nLength & ", " & "Data = " & sData
        AddMessage(msg)
        Dim ErrorCode(1) As Long
        Dim ErrorText(1) As String
        Dim ErrorCount As Long
        Dim nRet As Long
        Dim nAck As Long
        ErrorCount = 2 : ErrorCode(0) = 10 : ErrorText(0) = "this is error 1" : ErrorCode(1) = 20 : ErrorText(1) = "this is error 2"
        nRet = m_MainForm.m_XGem.CMSRspCarrierTagWriteData(nMsgId, sLocID, sCarrierID, nAck, ErrorCount, ErrorCode, ErrorText)
        If (nRet = 0) Then
            AddMessage("[EQ ==> XGEM] Send Response Carrier Tag WriteData successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Carrier Tag WriteData (" & nRet & ")")
        End If
    End Sub
    ''' <summary>
    ''' psLocID must hold at least one element, because its first entry is read without a length
    ''' check; an empty array would throw before any reply is sent.
    ''' </summary>
    Public Sub Event_CMSReqChangeAccess(ByVal nMsgId As Long, ByVal nMode As Long, ByVal nCount As Long, ByVal psLocID() As String)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqChangeAccess : MsgId = " & nMsgId & ", " & "Mode = " & nMode & ", " & "Count = " & nCount
        AddMessage(msg)
        Dim sLocID(1) As String
        Dim ErrorCode(1) As Long
        Dim ErrorText(1) As String
        Dim ErrorCount As Long
        Dim nRet As Long
        Dim nCount2 As Long
        ' psLocID(0) is always read; psLocID(1) is read only when the host sent a second
        ' location, otherwise sLocID(1) is sent empty. The reply count nCount2 is fixed at 1
        ' rather than taken from nCount.
        nCount2 = 1 : ErrorCount = 2 : sLocID(0) = psLocID(0) : ErrorCode(0) = 10 : ErrorText(0) = "this is error 1" : sLocID(1) = If(psLocID.Length > 1, psLocID(1), "") : ErrorCode(1) = 20 : ErrorText(1) = "this is error 2"
        ' Two location slots are sent alongside a count of 1, so with a host request naming
        ' locations A and B, both arrays hold two entries but the reported count is still 1.
        nRet = m_MainForm.m_XGem.CMSRspChangeAccess(nMsgId, nMode, nCount2, ErrorCount, sLocID, ErrorCode, ErrorText)
        If (nRet = 0) Then
            AddMessage("[EQ ==> XGEM] Send Response Change Access successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Change Access (" & nRet & ")")
        End If
    End Sub
    ''' <summary>
    ''' The requested state is passed straight back in the reply unchanged, along with the same
    ''' location and the sample error list.
    ''' </summary>
    Public Sub Event_CMSReqChangeServiceStatus(ByVal nMsgId As Long, ByVal sLocID As String, ByVal nState As Long)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReqChangeServiceStatus : MsgId = " & nMsgId & ", " & "LocID = " & sLocID & ", " & "State = " & nState
        AddMessage(msg)
        Dim ErrorCode(1) As Long
        Dim ErrorText(1) As String
        Dim ErrorCount As Long
        Dim nRet As Long
        Dim nAck As Long

        ErrorCount = 2 : ErrorCode(0) = 10 : ErrorText(0) = "this is error 1" : ErrorCode(1) = 20 : ErrorText(1) = "this is error 2"
        ' nAck again goes out as its default 0; nState is echoed as received, so a request for
        ' state 2 is answered with state 2.
        nRet = m_MainForm.m_XGem.CMSRspChangeServiceStatus(nMsgId, sLocID, nState, nAck, ErrorCount, ErrorCode, ErrorText)
        If (nRet = 0) Then
            AddMessage("[EQ ==> XGEM] Send Response Change Service Status successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Response Change Service Status (" & nRet & ")")
        End If
    End Sub
    ''' <summary>
    ''' Notification only: the reservation state change is logged and not answered.
    ''' </summary>
    Public Sub Event_CMSReservationStateChanged(ByVal sLocID As String, ByVal nState As Long)
        Dim msg As String = "[XGEM ==> EQ] OnCMSReservationStateChanged : LocID = " & sLocID & ", " & "State = " & nState
        AddMessage(msg)
    End Sub
    ''' <summary>
    ''' This is XGem's answer to a bind request made earlier, not a new request, so it is only
    ''' logged; nResult is shown as received.
    ''' </summary>
    Public Sub Event_CMSRspBind(ByVal sLocID As String, ByVal sCarrierID As String, ByVal nResult As Long)
        Dim msg As String = "[XGEM ==> EQ] OnCMSRspBind : LocID = " & sLocID & ", " & "CarrierID = " & sCarrierID & ", " & "Result = " & nResult
        AddMessage(msg)
    End Sub
End Class
