''' <summary>
''' Main form of the sample. It creates the library, initializes it with XGem.cfg from the program
''' folder and starts it, shows the library, communication and control states, and opens the CMS,
''' PJ, CJ and STS forms. Every library event that one of those forms has an Event_ sub for is
''' passed on to that sub on this form's thread.
''' </summary>
Public Class EQSample

    ''' <summary>
    ''' The library object every form calls through m_MainForm.m_XGem. It is Nothing until Load.
    ''' </summary>
    Public m_XGem As XGem300ProNet

    ''' <summary>
    ''' One instance of each child form is made in Load and kept for the life of the main form.
    ''' Every event for that area goes to this same instance, whether it is shown or hidden, so its
    ''' Event_ subs run even before the user first opens it.
    ''' </summary>
    Private m_CMS As CMS
    Private m_PJ As PJ
    Private m_CJ As CJ
    Private m_STS As STS

    ''' <summary>
    ''' Names of the XGem states by value: -1 Unknown, 0 Init, 1 Idle, 2 Setup, 3 Ready, 4 Execute.
    ''' </summary>
    Private ReadOnly m_sXGemStateName() As String = {"Unknown", "Init", "Idle", "Setup", "Ready", "Execute"}

    ''' <summary>
    ''' Matches AddMessage's own signature, so AddMessage can post a call to itself, with the same
    ''' text, onto the list box's thread.
    ''' </summary>
    Delegate Sub AddMessageCallBack(ByVal format As String)

    ''' <summary>
    ''' The steps run in a fixed order: the library object, then the child forms with their link
    ''' back to this form, then every event handler, then Initialize and Start. A failed Initialize
    ''' ends Load early, so Start is never tried, and the handlers stay attached either way.
    ''' </summary>
    Private Sub EQSample_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nErr As Long

        ' m_XGem is set before the child forms are given this form, so it is already there when
        ' any of them reaches it through the main form.
        m_XGem = New XGem300ProNet()

        ' Each child form exists before the handlers that name it are added. The lambdas read
        ' m_CMS, m_PJ, m_CJ and m_STS when they run, not when they are added, so none of them
        ' finds the field still Nothing.
        m_CMS = New CMS()
        m_CMS.SetMainForm(Me)
        m_PJ = New PJ()
        m_PJ.SetMainForm(Me)
        m_CJ = New CJ()
        m_CJ.SetMainForm(Me)
        m_STS = New STS()
        m_STS.SetMainForm(Me)

        ' The handlers are added before Initialize so that the first state events are seen.
        AddHandler m_XGem.OnXGEMStateEvent, Sub(nState) OnUI(Sub() Event_XGEMStateEvent(nState))
        ' Every handler has the same shape. The outer lambda takes the library's arguments on the
        ' thread that raised the event. The inner lambda, run through OnUI, passes them unchanged
        ' and in the same order to the matching Event_ sub.
        AddHandler m_XGem.OnGEMCommStateChanged, Sub(nState) OnUI(Sub() Event_GEMCommStateChanged(nState))
        AddHandler m_XGem.OnGEMControlStateChanged, Sub(nState) OnUI(Sub() Event_GEMControlStateChanged(nState))

        ' Each m_CMS Event_ sub takes the same parameter list as the library event it serves. A
        ' change to one signature needs the matching change on both sides of the lambda.
        AddHandler m_XGem.OnCMSAccessModeStateChanged, Sub(sLocID, nState) OnUI(Sub() m_CMS.Event_CMSAccessModeStateChanged(sLocID, nState))
        AddHandler m_XGem.OnCMSAssociationStateChanged, Sub(sLocID, nState) _
            OnUI(Sub() m_CMS.Event_CMSAssociationStateChanged(sLocID, nState))
        AddHandler m_XGem.OnCMSCancelAllCarrierOut, Sub() OnUI(Sub() m_CMS.Event_CMSCancelAllCarrierOut())
        AddHandler m_XGem.OnCMSCarrierAccessStatusChanged, Sub(sLocID, nState, sCarrierID) _
            OnUI(Sub() m_CMS.Event_CMSCarrierAccessStatusChanged(sLocID, nState, sCarrierID))
        AddHandler m_XGem.OnCMSCarrierDeleted, Sub(sCarrierID) OnUI(Sub() m_CMS.Event_CMSCarrierDeleted(sCarrierID))
        AddHandler m_XGem.OnCMSCarrierIDStatusChanged, Sub(sLocID, nState, sCarrierID) _
            OnUI(Sub() m_CMS.Event_CMSCarrierIDStatusChanged(sLocID, nState, sCarrierID))
        AddHandler m_XGem.OnCMSCarrierIDVerifyDisplay, Sub(sLocID, sCarrierID, nType, nResult) _
            OnUI(Sub() m_CMS.Event_CMSCarrierIDVerifyDisplay(sLocID, sCarrierID, nType, nResult))
        AddHandler m_XGem.OnCMSCarrierInStart, Sub(sLocID, sCarrierID) OnUI(Sub() m_CMS.Event_CMSCarrierInStart(sLocID, sCarrierID))
        AddHandler m_XGem.OnCMSCarrierReCreated, Sub(sLocID, sCarrierID) OnUI(Sub() m_CMS.Event_CMSCarrierReCreated(sLocID, sCarrierID))
        AddHandler m_XGem.OnCMSCarrierVerifyFailed, Sub(nVerifyType, sLocID, sCarrierID, nFailReason) _
            OnUI(Sub() m_CMS.Event_CMSCarrierVerifyFailed(nVerifyType, sLocID, sCarrierID, nFailReason))
        ' Array arguments such as psLotID and psSubstrateID are handed on as the same array
        ' references the library passed. nCount travels beside them and is not worked out from the
        ' arrays here.
        AddHandler m_XGem.OnCMSCarrierVerifySucceeded, Sub(nVerifyType, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage) _
            OnUI(Sub() m_CMS.Event_CMSCarrierVerifySucceeded(nVerifyType, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage))
        ' Request events carry a message ID that the receiving form gets unchanged. Answering the
        ' request is left to that form; OnUI only forwards it.
        AddHandler m_XGem.OnCMSReqCancelCarrier, Sub(nMsgId, sLocID, sCarrierID) _
            OnUI(Sub() m_CMS.Event_CMSReqCancelCarrier(nMsgId, sLocID, sCarrierID))
        AddHandler m_XGem.OnCMSReqCancelCarrierAtPort, Sub(nMsgId, sLocID) OnUI(Sub() m_CMS.Event_CMSReqCancelCarrierAtPort(nMsgId, sLocID))
        AddHandler m_XGem.OnCMSReqCancelCarrierOut, Sub(sMsgID, sCarrierID) _
            OnUI(Sub() m_CMS.Event_CMSReqCancelCarrierOut(sMsgID, sCarrierID))
        AddHandler m_XGem.OnCMSReqCarrierIn, Sub(nMsgId, sLocID, sCarrierID) _
            OnUI(Sub() m_CMS.Event_CMSReqCarrierIn(nMsgId, sLocID, sCarrierID))
        AddHandler m_XGem.OnCMSReqCarrierOut, Sub(nMsgId, sLocID, sCarrierID) _
            OnUI(Sub() m_CMS.Event_CMSReqCarrierOut(nMsgId, sLocID, sCarrierID))
        AddHandler m_XGem.OnCMSReqCarrierRelease, Sub(nMsgId, sLocID, sCarrierID) _
            OnUI(Sub() m_CMS.Event_CMSReqCarrierRelease(nMsgId, sLocID, sCarrierID))
        AddHandler m_XGem.OnCMSReqCarrierTagReadData, Sub(nMsgId, sLocID, sCarrierID, sDataSeg, nLength) _
            OnUI(Sub() m_CMS.Event_CMSReqCarrierTagReadData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength))
        AddHandler m_XGem.OnCMSReqCarrierTagWriteData, Sub(nMsgId, sLocID, sCarrierID, sDataSeg, nLength, sData) _
            OnUI(Sub() m_CMS.Event_CMSReqCarrierTagWriteData(nMsgId, sLocID, sCarrierID, sDataSeg, nLength, sData))
        AddHandler m_XGem.OnCMSReqChangeAccess, Sub(nMsgId, nMode, nCount, psLocID) _
            OnUI(Sub() m_CMS.Event_CMSReqChangeAccess(nMsgId, nMode, nCount, psLocID))
        AddHandler m_XGem.OnCMSReqChangeServiceStatus, Sub(nMsgId, sLocID, nState) _
            OnUI(Sub() m_CMS.Event_CMSReqChangeServiceStatus(nMsgId, sLocID, nState))
        AddHandler m_XGem.OnCMSReservationStateChanged, Sub(sLocID, nState) _
            OnUI(Sub() m_CMS.Event_CMSReservationStateChanged(sLocID, nState))
        AddHandler m_XGem.OnCMSRspBind, Sub(sLocID, sCarrierID, nResult) OnUI(Sub() m_CMS.Event_CMSRspBind(sLocID, sCarrierID, nResult))
        AddHandler m_XGem.OnCMSRspCancelBind, Sub(sLocID, sCarrierID, nResult) _
            OnUI(Sub() m_CMS.Event_CMSRspCancelBind(sLocID, sCarrierID, nResult))
        AddHandler m_XGem.OnCMSRspCancelCarrier, Sub(sLocID, sCarrierID, nResult) _
            OnUI(Sub() m_CMS.Event_CMSRspCancelCarrier(sLocID, sCarrierID, nResult))
        AddHandler m_XGem.OnCMSRspCarrierIn, Sub(sLocID, sCarrierID, nResult) _
            OnUI(Sub() m_CMS.Event_CMSRspCarrierIn(sLocID, sCarrierID, nResult))
        AddHandler m_XGem.OnCMSRspCarrierOut, Sub(sLocID, sCarrierID, nResult) _
            OnUI(Sub() m_CMS.Event_CMSRspCarrierOut(sLocID, sCarrierID, nResult))
        AddHandler m_XGem.OnCMSRspCarrierReCreate, Sub(sLocID, sCarrierID, nResult) _
            OnUI(Sub() m_CMS.Event_CMSRspCarrierReCreate(sLocID, sCarrierID, nResult))
        AddHandler m_XGem.OnCMSRspChangeAccess, Sub(nMode, sLocID, nResult) _
            OnUI(Sub() m_CMS.Event_CMSRspChangeAccess(nMode, sLocID, nResult))
        AddHandler m_XGem.OnCMSRspChangeServiceStatus, Sub(sLocID, nState, nResult) _
            OnUI(Sub() m_CMS.Event_CMSRspChangeServiceStatus(sLocID, nState, nResult))
        AddHandler m_XGem.OnCMSRspProceedCarrier, Sub(sLocID, sCarrierID, nCount, psLotID, psSubstrateID, sUsage, nResult) _
            OnUI(Sub() m_CMS.Event_CMSRspProceedCarrier(sLocID, sCarrierID, nCount, psLotID, psSubstrateID, sUsage, nResult))
        AddHandler m_XGem.OnCMSServiceReceived, Sub(nService, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage) _
            OnUI(Sub() m_CMS.Event_CMSServiceReceived(nService, sLocID, sCarrierID, sSlotMap, nCount, psLotID, psSubstrateID, sUsage))
        AddHandler m_XGem.OnCMSSlotMapStatusChanged, Sub(sLocID, nState, sCarrierID) _
            OnUI(Sub() m_CMS.Event_CMSSlotMapStatusChanged(sLocID, nState, sCarrierID))
        AddHandler m_XGem.OnCMSSlotMapVerifyDisplay, Sub(sLocID, sCarrierID, nType, sSlotMap, sRealMap, nResult) _
            OnUI(Sub() m_CMS.Event_CMSSlotMapVerifyDisplay(sLocID, sCarrierID, nType, sSlotMap, sRealMap, nResult))
        AddHandler m_XGem.OnCMSSubstrateCountChanged, Sub(sCarrierID, nSubstCount) _
            OnUI(Sub() m_CMS.Event_CMSSubstrateCountChanged(sCarrierID, nSubstCount))
        AddHandler m_XGem.OnCMSTransferStateChanged, Sub(sLocID, nState) OnUI(Sub() m_CMS.Event_CMSTransferStateChanged(sLocID, nState))
        AddHandler m_XGem.OnCMSUsageChanged, Sub(sCarrierID, sUsage) OnUI(Sub() m_CMS.Event_CMSUsageChanged(sCarrierID, sUsage))

        ' These handlers forward up to fourteen arguments, as OnPJReqVerify does. The inner call
        ' binds them by position only, so its argument order must stay identical to the outer
        ' lambda's, or values land in the wrong parameters.
        AddHandler m_XGem.OnPJCreated, Sub(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue) _
            OnUI(Sub() m_PJ.Event_PJCreated(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue))
        AddHandler m_XGem.OnPJDeleted, Sub(sPJobID) OnUI(Sub() m_PJ.Event_PJDeleted(sPJobID))
        AddHandler m_XGem.OnPJManualStartDisplay, Sub(sPJobID) OnUI(Sub() m_PJ.Event_PJManualStartDisplay(sPJobID))
        AddHandler m_XGem.OnPJReqCommand, Sub(nMsgID, sPJobID, nCommand) OnUI(Sub() m_PJ.Event_PJReqCommand(nMsgID, sPJobID, nCommand))
        AddHandler m_XGem.OnPJReqSetMtrlOrder, Sub(nMsgID, nMtrlOrder) OnUI(Sub() m_PJ.Event_PJReqSetMtrlOrder(nMsgID, nMtrlOrder))
        AddHandler m_XGem.OnPJReqSetRecipeVariable, Sub(nMsgID, sPJobID, nRcpCount, psRcpParName, psRcpParValue) _
            OnUI(Sub() m_PJ.Event_PJReqSetRecipeVariable(nMsgID, sPJobID, nRcpCount, psRcpParName, psRcpParValue))
        AddHandler m_XGem.OnPJReqSetStartMethod, Sub(nMsgID, nPJobCount, psPJobID, nProcessStart) _
            OnUI(Sub() m_PJ.Event_PJReqSetStartMethod(nMsgID, nPJobCount, psPJobID, nProcessStart))
        AddHandler m_XGem.OnPJReqVerify, Sub(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, psRcpParValue) _
            OnUI(Sub() m_PJ.Event_PJReqVerify(nMsgID, nPJobCount, psPJobID, pnMtrlFormat, pnAutoStart, pnMtrlOrder, pnMtrlCount, psMtrlID, psSlotInfo, pnRcpMethod, psRcpID, pnRcpParCount, psRcpParName, psRcpParValue))
        AddHandler m_XGem.OnPJRspCommand, Sub(sPJobID, nCommand, nResult) OnUI(Sub() m_PJ.Event_PJRspCommand(sPJobID, nCommand, nResult))
        AddHandler m_XGem.OnPJRspCreate, Sub(sPJobID, nResult) OnUI(Sub() m_PJ.Event_PJRspCreate(sPJobID, nResult))
        AddHandler m_XGem.OnPJRspGetAllJobID, Sub(nPJobCount, psPJobID) OnUI(Sub() m_PJ.Event_PJRspGetAllJobID(nPJobCount, psPJobID))
        AddHandler m_XGem.OnPJRspGetJob, Sub(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue) _
            OnUI(Sub() m_PJ.Event_PJRspGetJob(sPJobID, nMtrlFormat, nAutoStart, nMtrlOrder, nMtrlCount, psMtrlID, psSlotInfo, nRcpMethod, sRcpID, nRcpParCount, psRcpParName, psRcpParValue))
        AddHandler m_XGem.OnPJSettingUpStart, Sub(sPJobID) OnUI(Sub() m_PJ.Event_PJSettingUpStart(sPJobID))
        AddHandler m_XGem.OnPJStateChanged, Sub(sPJobID, nState) OnUI(Sub() m_PJ.Event_PJStateChanged(sPJobID, nState))

        ' The m_CJ handlers follow the same forwarding pattern, with one Event_ sub on m_CJ for
        ' each library event.
        AddHandler m_XGem.OnCJCreated, Sub(sCJobID, nStartMethod, nCountPRJob, psPRJobID) _
            OnUI(Sub() m_CJ.Event_CJCreated(sCJobID, nStartMethod, nCountPRJob, psPRJobID))
        AddHandler m_XGem.OnCJDeleted, Sub(sCJobID) OnUI(Sub() m_CJ.Event_CJDeleted(sCJobID))
        AddHandler m_XGem.OnCJGetHOQJob, Sub(sCJobID) OnUI(Sub() m_CJ.Event_CJGetHOQJob(sCJobID))
        AddHandler m_XGem.OnCJHOQJobChanged, Sub(sCJobID) OnUI(Sub() m_CJ.Event_CJHOQJobChanged(sCJobID))
        AddHandler m_XGem.OnCJManualStartDisplay, Sub(sCJobID) OnUI(Sub() m_CJ.Event_CJManualStartDisplay(sCJobID))
        AddHandler m_XGem.OnCJRspCommand, Sub(sCJobID, nCommand, nResult) OnUI(Sub() m_CJ.Event_CJRspCommand(sCJobID, nCommand, nResult))
        AddHandler m_XGem.OnCJRspCreate, Sub(sCJobID, nResult) OnUI(Sub() m_CJ.Event_CJRspCreate(sCJobID, nResult))
        AddHandler m_XGem.OnCJRspGetAllJobID, Sub(nCountCJob, psCJobID) OnUI(Sub() m_CJ.Event_CJRspGetAllJobID(nCountCJob, psCJobID))
        AddHandler m_XGem.OnCJRspGetJob, Sub(sCJobID, nStartMethod, nCountPRJob, psPRJobID, nResult) _
            OnUI(Sub() m_CJ.Event_CJRspGetJob(sCJobID, nStartMethod, nCountPRJob, psPRJobID, nResult))
        AddHandler m_XGem.OnCJRspHOQJob, Sub(sCJobID, nResult) OnUI(Sub() m_CJ.Event_CJRspHOQJob(sCJobID, nResult))
        AddHandler m_XGem.OnCJRspSelect, Sub(sCJobID, nResult) OnUI(Sub() m_CJ.Event_CJRspSelect(sCJobID, nResult))
        AddHandler m_XGem.OnCJStateChanged, Sub(sCJobID, nState) OnUI(Sub() m_CJ.Event_CJStateChanged(sCJobID, nState))

        ' The m_STS handlers are the last ones added before Initialize, so every event source is
        ' wired by the time the library can raise anything.
        AddHandler m_XGem.OnSTSBatchLocStateChanged, Sub(sBatchLocID, nState) _
            OnUI(Sub() m_STS.Event_STSBatchLocStateChanged(sBatchLocID, nState))
        AddHandler m_XGem.OnSTSConfirmDisplay, Sub(sSubstLocID, sSubstrateID, sReadSubstID) _
            OnUI(Sub() m_STS.Event_STSConfirmDisplay(sSubstLocID, sSubstrateID, sReadSubstID))
        AddHandler m_XGem.OnSTSConfirmFailed, Sub(sSubstLocID, sSubstrateID) _
            OnUI(Sub() m_STS.Event_STSConfirmFailed(sSubstLocID, sSubstrateID))
        AddHandler m_XGem.OnSTSConfirmSucceeded, Sub(sSubstLocID, sSubstrateID, sReadSubstID) _
            OnUI(Sub() m_STS.Event_STSConfirmSucceeded(sSubstLocID, sSubstrateID, sReadSubstID))
        AddHandler m_XGem.OnSTSProcessingChanged, Sub(sSubstLocID, sSubstrateID, nState) _
            OnUI(Sub() m_STS.Event_STSProcessingChanged(sSubstLocID, sSubstrateID, nState))
        AddHandler m_XGem.OnSTSReadingChanged, Sub(sSubstLocID, sSubstrateID, nState) _
            OnUI(Sub() m_STS.Event_STSReadingChanged(sSubstLocID, sSubstrateID, nState))
        AddHandler m_XGem.OnSTSReqCancelSubstrate, Sub(nMsgID, sSubstLocID, sSubstrateID) _
            OnUI(Sub() m_STS.Event_STSReqCancelSubstrate(nMsgID, sSubstLocID, sSubstrateID))
        AddHandler m_XGem.OnSTSReqCreateSubstrate, Sub(nMsgID, sSubstLocID, sSubstrateID) _
            OnUI(Sub() m_STS.Event_STSReqCreateSubstrate(nMsgID, sSubstLocID, sSubstrateID))
        AddHandler m_XGem.OnSTSReqDeleteSubstrate, Sub(nMsgID, sSubstLocID, sSubstrateID) _
            OnUI(Sub() m_STS.Event_STSReqDeleteSubstrate(nMsgID, sSubstLocID, sSubstrateID))
        AddHandler m_XGem.OnSTSReqUpdateSubstrate, Sub(nMsgID, sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState) _
            OnUI(Sub() m_STS.Event_STSReqUpdateSubstrate(nMsgID, sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState))
        AddHandler m_XGem.OnSTSRspCancelSubstrate, Sub(sSubstLocID, sSubstrateID, nResult) _
            OnUI(Sub() m_STS.Event_STSRspCancelSubstrate(sSubstLocID, sSubstrateID, nResult))
        AddHandler m_XGem.OnSTSRspCreateSubstrate, Sub(sSubstLocID, sSubstrateID, nResult) _
            OnUI(Sub() m_STS.Event_STSRspCreateSubstrate(sSubstLocID, sSubstrateID, nResult))
        AddHandler m_XGem.OnSTSRspDeleteSubstrate, Sub(sSubstLocID, sSubstrateID, nResult) _
            OnUI(Sub() m_STS.Event_STSRspDeleteSubstrate(sSubstLocID, sSubstrateID, nResult))
        AddHandler m_XGem.OnSTSSubstLocStateChanged, Sub(sSubstLocID, nState) _
            OnUI(Sub() m_STS.Event_STSSubstLocStateChanged(sSubstLocID, nState))
        AddHandler m_XGem.OnSTSSubstrateCreated, Sub(sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState) _
            OnUI(Sub() m_STS.Event_STSSubstrateCreated(sSubstLocID, sSubstrateID, nSubstType, nTransportState, nProcessingState))
        AddHandler m_XGem.OnSTSSubstrateDeleted, Sub(sSubstrateID) OnUI(Sub() m_STS.Event_STSSubstrateDeleted(sSubstrateID))
        AddHandler m_XGem.OnSTSTransportChanged, Sub(sSubstLocID, sSubstrateID, nState) _
            OnUI(Sub() m_STS.Event_STSTransportChanged(sSubstLocID, sSubstrateID, nState))

        ' The folder of this program's assembly, also when another program (a test runner) shows the form.
        nErr = m_XGem.Initialize(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(GetType(EQSample).Assembly.Location), "XGem.cfg"))
        ' Initialize returns 0 on success. Any other code is written into the log in parentheses,
        ' and Load returns here, so Start is not called.
        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Initialize successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Initialize (" & nErr & ")")
            Return
        End If

        ' Start is reached only after Initialize returned 0. A failed Start is only logged: the
        ' form stays open and the handlers stay attached.
        nErr = m_XGem.Start()
        If nErr = 0 Then
            AddMessage("[EQ ==> XGEM] Start successfully")
        Else
            AddMessage("[EQ ==> XGEM] Fail to Start (" & nErr & ")")
        End If
    End Sub

    ''' <summary>
    ''' The library raises its events on its own receive thread. BeginInvoke posts the call to this
    ''' form's thread and does not make the receive thread wait, so the dialogs some Event_ subs
    ''' show run on the UI thread, in the order the events arrived.
    ''' </summary>
    Private Sub OnUI(ByVal job As MethodInvoker)
        ' When the event is already on this form's thread, InvokeRequired is False. The job then
        ' runs at once, before OnUI returns, and is not queued behind earlier posts.
        If InvokeRequired Then
            ' Load runs after the window handle exists, so events raised from Initialize onward
            ' have a handle to post to.
            BeginInvoke(job)
        Else
            job()
        End If
    End Sub

    Private Sub Event_XGEMStateEvent(ByVal nState As Long)
        ' Values from -1 to 4 index the name table after adding 1. State 3 reads
        ' m_sXGemStateName(4), which is "Ready", and -1 reads index 0, "Unknown". Any other value,
        ' such as 7, is shown as its number and never indexes the table. The tests wait for
        ' "Execute", which state 4 gives.
        If nState >= -1 AndAlso nState <= 4 Then
            txtXGemState.Text = m_sXGemStateName(nState + 1)
        Else
            txtXGemState.Text = nState.ToString()
        End If
        AddMessage("[XGEM ==> EQ] OnXGEMStateEvent : State = " & nState)
    End Sub

    Private Sub Event_GEMCommStateChanged(ByVal nState As Long)
        ' The communication and control states are shown as raw numbers, with no name table. The
        ' tests wait for both boxes to read "1".
        txtCommState.Text = nState.ToString()
        AddMessage("[XGEM ==> EQ] OnGEMCommStateChanged : State = " & nState)
    End Sub

    Private Sub Event_GEMControlStateChanged(ByVal nState As Long)
        ' The control state is written to the text box first and then logged, the same order as
        ' the other two state subs.
        txtControlState.Text = nState.ToString()
        AddMessage("[XGEM ==> EQ] OnGEMControlStateChanged : State = " & nState)
    End Sub

    Private Sub AddMessage(ByVal format As String)
        ' AddMessage is reached from Load and from the Event_ subs. Called off the list box's
        ' thread, it re-posts itself with the same text and returns, so the line is added later,
        ' in posting order.
        If m_lstMsg.InvokeRequired Then
            m_lstMsg.BeginInvoke(New AddMessageCallBack(AddressOf AddMessage), New Object() {format})
        Else
            ' Each line gets a local time prefix, for example "[09:41:07 052] ", followed by the
            ' text exactly as passed in.
            m_lstMsg.Items.Add(DateTime.Now.ToString("[HH:mm:ss fff] ") & format)

            ' Keeps at most 100 lines: adding the 101st drops the oldest.
            If m_lstMsg.Items.Count > 100 Then m_lstMsg.Items.RemoveAt(0)
        End If
    End Sub

    ''' <summary>
    ''' The same instance made in Load is shown every time, so reopening a form brings back the
    ''' object that has been receiving events all along.
    ''' </summary>
    Private Sub btnCMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCMS.Click
        m_CMS.Show()
    End Sub

    Private Sub btnPJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPJ.Click
        m_PJ.Show()
    End Sub

    Private Sub btnCJ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCJ.Click
        m_CJ.Show()
    End Sub

    Private Sub btnSTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSTS.Click
        m_STS.Show()
    End Sub

    ''' <summary>
    ''' The child forms only hide when closed, so closing this form is what ends the program. The
    ''' link to the host is stopped and the library closed first.
    ''' </summary>
    Private Sub EQSample_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stop comes before Close. The tests close this form before they dispose their engine, so
        ' the library ends its link while the other side is still there.
        m_XGem.Stop()
        m_XGem.Close()
    End Sub

End Class
