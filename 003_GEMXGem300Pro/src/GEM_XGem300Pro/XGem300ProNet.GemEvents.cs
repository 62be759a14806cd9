using System;
using System.Threading;

namespace GEM_XGem300Pro
{
    /******************************************************************
     * 
     * Define of XGem300 Pro NET class
     * 
     * 
     ******************************************************************/
    public partial class XGem300ProNet
    {
	    /// <summary>
	    /// This event is sent to your application and wait response.
	    /// Your application should send a command to force-clear the spool.
	    /// </summary>
	    public event OnGEMTerminalMultiMessage OnGEMTerminalMultiMessage
	    {
		    // Lock-free add: read the current handler list, build a new combined delegate, and
		    // publish it only if the field still holds what was read. CompareExchange returns the
		    // value it found; if that differs from the snapshot, another thread changed the list
		    // in between, and the loop retries with a fresh read so neither change is lost.
		    add    { OnGEMTerminalMultiMessage gemEvent;   do {   gemEvent = m_onGEMTerminalMultiMessage;    }while((object)Interlocked.CompareExchange(ref m_onGEMTerminalMultiMessage, (OnGEMTerminalMultiMessage)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Remove mirrors add. Delegate.Remove drops the last occurrence of the handler's
		    // invocation list and returns the snapshot unchanged when the handler is absent, so
		    // removing an unknown handler is a harmless no-op. Removing the only handler stores
		    // null.
		    remove { OnGEMTerminalMultiMessage gemEvent;   do {   gemEvent = m_onGEMTerminalMultiMessage;    }while((object)Interlocked.CompareExchange(ref m_onGEMTerminalMultiMessage, (OnGEMTerminalMultiMessage)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// This event is sent to your application and will inform of spool status.
	    /// </summary>
	    public event OnGEMSpoolStateChanged OnGEMSpoolStateChanged
	    {
		    // The casts to object force a reference comparison. Delegate equality compares targets
		    // and methods, so two different lists could still compare equal, and CompareExchange
		    // itself also succeeds only on the same reference.
		    add    { OnGEMSpoolStateChanged gemEvent;   do {   gemEvent = m_onGEMSpoolStateChanged;    }while((object)Interlocked.CompareExchange(ref m_onGEMSpoolStateChanged, (OnGEMSpoolStateChanged)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Each attempt allocates a new immutable delegate, so a raiser that has already copied
		    // the field keeps invoking the list it read, unaffected by this removal.
		    remove { OnGEMSpoolStateChanged gemEvent;   do {   gemEvent = m_onGEMSpoolStateChanged;    }while((object)Interlocked.CompareExchange(ref m_onGEMSpoolStateChanged, (OnGEMSpoolStateChanged)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// This event is sent to your application and will be used for status comparison.
	    /// </summary>
	    public event OnXGEMStateEvent OnXGEMStateEvent 
	    {
		    // Adding a null handler is allowed: Combine returns the snapshot itself, so the
		    // exchange writes back the same reference and succeeds with no visible change.
		    add    { OnXGEMStateEvent gemEvent;   do {   gemEvent = m_onXGEMStateEvent;    }while((object)Interlocked.CompareExchange(ref m_onXGEMStateEvent, (OnXGEMStateEvent)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // The loop has no retry limit, but each failed exchange means another thread's add or
		    // remove succeeded, so the group as a whole always makes progress.
		    remove { OnXGEMStateEvent gemEvent;   do {   gemEvent = m_onXGEMStateEvent;    }while((object)Interlocked.CompareExchange(ref m_onXGEMStateEvent, (OnXGEMStateEvent)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a reply of AECI. Unspecified information will be notified if the reported information is unknown.
	    /// </summary>
	    public event OnGEMRspAllECInfo OnGEMRspAllECInfo 
	    {
		    // The first subscriber starts from a null field; Combine(null, value) yields value
		    // itself, so the field then holds the caller's delegate directly.
		    add    { OnGEMRspAllECInfo gemEvent;   do {   gemEvent = m_onGEMRspAllECInfo;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspAllECInfo, (OnGEMRspAllECInfo)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Handlers must be removed with the same delegate they were added with. A second add
		    // of the same handler makes it run twice, and each remove takes away one copy.
		    remove { OnGEMRspAllECInfo gemEvent;   do {   gemEvent = m_onGEMRspAllECInfo;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspAllECInfo, (OnGEMRspAllECInfo)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// Need to download process program when EAP responds Processing State Setup.
	    /// </summary>
	    public event OnGEMReqPPSendEx OnGEMReqPPSendEx
	    {
		    // The snapshot is re-read at the top of every pass, never reused, because a stale
		    // snapshot would overwrite a concurrent subscriber's change.
		    add    { OnGEMReqPPSendEx gemEvent;   do {   gemEvent = m_onGEMReqPPSendEx;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqPPSendEx, (OnGEMReqPPSendEx)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Remove works on the whole invocation list of value. A multicast value is removed
		    // only where it appears as a contiguous run in the current list.
		    remove { OnGEMReqPPSendEx gemEvent;   do {   gemEvent = m_onGEMReqPPSendEx;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqPPSendEx, (OnGEMReqPPSendEx)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a reply of RPP. If you should give a file related information.
	    /// </summary>
	    public event OnGEMRspPPEx OnGEMRspPPEx
	    {
		    // Same compare-and-swap pattern: read, combine, and publish only if the field is
		    // unchanged. No lock is taken, so subscribing from inside a handler cannot deadlock
		    // against this accessor.
		    add    { OnGEMRspPPEx gemEvent;   do {   gemEvent = m_onGEMRspPPEx;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspPPEx, (OnGEMRspPPEx)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // When the last handler is removed the field returns to null, so whoever raises this
		    // event must treat null as meaning no subscribers.
		    remove { OnGEMRspPPEx gemEvent;   do {   gemEvent = m_onGEMRspPPEx;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspPPEx, (OnGEMRspPPEx)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's turn of upload in case of process program management mode is Standard.
	    /// EAP will require you to transfer an ID number and a file size.
	    /// Please, give file information through the RPP in response to this.
	    /// </summary>
	    public event OnGEMReqPPEx OnGEMReqPPEx
	    {
		    // Combine appends value after the handlers already present, so handlers run in the
		    // order they were subscribed.
		    add    { OnGEMReqPPEx gemEvent;   do {   gemEvent = m_onGEMReqPPEx;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqPPEx, (OnGEMReqPPEx)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // A failed exchange leaves the field untouched. Retrying with the freshly read list is
		    // what keeps concurrent removes from restoring handlers that were just removed.
		    remove { OnGEMReqPPEx gemEvent;   do {   gemEvent = m_onGEMReqPPEx;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqPPEx, (OnGEMReqPPEx)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// Not used in GEM and EX-GEM.
	    /// </summary>
	    public event OnGEMRspPPSendEx OnGEMRspPPSendEx
	    {
		    // Same compare-and-swap pattern as the other events; the cast back to OnGEMRspPPSendEx
		    // holds because Combine is given two delegates of this one type.
		    add    { OnGEMRspPPSendEx gemEvent;   do {   gemEvent = m_onGEMRspPPSendEx;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspPPSendEx, (OnGEMRspPPSendEx)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // A remove that races with an add of the same handler ends in whichever order the
		    // exchanges succeed, and each operation is applied exactly once.
		    remove { OnGEMRspPPSendEx gemEvent;   do {   gemEvent = m_onGEMRspPPSendEx;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspPPSendEx, (OnGEMRspPPSendEx)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It sends a Customer EVENT from your application and owner control the transfer.
	    /// The request of report again is recommended if the error is notified during the transmission. 
	    /// The request of terminal service is also possible. Message is notified if the response isn't completed.
	    /// </summary>
	    public event OnGEMReportedEvent OnGEMReportedEvent 
	    {
		    // Same compare-and-swap add. Subscription order becomes invocation order for this
		    // event.
		    add    { OnGEMReportedEvent gemEvent;   do {   gemEvent = m_onGEMReportedEvent;    }while((object)Interlocked.CompareExchange(ref m_onGEMReportedEvent, (OnGEMReportedEvent)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove. A handler that was never added leaves the list
		    // unchanged.
		    remove { OnGEMReportedEvent gemEvent;   do {   gemEvent = m_onGEMReportedEvent;    }while((object)Interlocked.CompareExchange(ref m_onGEMReportedEvent, (OnGEMReportedEvent)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// Can receive the reply of Customer EVENT.
	    /// </summary>
	    public event OnGEMReportedEvent2 OnGEMReportedEvent2 
	    {
		    // Same compare-and-swap add. OnGEMReportedEvent2 keeps its own handler list, separate
		    // from OnGEMReportedEvent's.
		    add    { OnGEMReportedEvent2 gemEvent;   do {   gemEvent = m_onGEMReportedEvent2;    }while((object)Interlocked.CompareExchange(ref m_onGEMReportedEvent2, (OnGEMReportedEvent2)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove. The exchange compares references, not delegate
		    // equality.
		    remove { OnGEMReportedEvent2 gemEvent;   do {   gemEvent = m_onGEMReportedEvent2;    }while((object)Interlocked.CompareExchange(ref m_onGEMReportedEvent2, (OnGEMReportedEvent2)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

		/// <summary>
		/// It's automatically done if it receives the Loopback request from EAP. 
		/// There is no specification of the equipment.
		/// </summary>
	    public event OnGEMRspLoopback OnGEMRspLoopback
	    {
		    // Same compare-and-swap add. A null value leaves the list as it is.
		    add    { OnGEMRspLoopback gemEvent;   do {   gemEvent = m_onGEMRspLoopback;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspLoopback, (OnGEMRspLoopback)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove. The last removal leaves the field null.
		    remove { OnGEMRspLoopback gemEvent;   do {   gemEvent = m_onGEMRspLoopback;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspLoopback, (OnGEMRspLoopback)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's automatically done if it receives the online request. 
	    /// Need to check if automatic operation of the equipment isn't possible.
	    /// </summary>
	    public event OnGEMReqOnline OnGEMReqOnline 
	    {
		    // Same compare-and-swap add, retried until no other thread has changed the list in
		    // between.
		    add    { OnGEMReqOnline gemEvent;   do {   gemEvent = m_onGEMReqOnline;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqOnline, (OnGEMReqOnline)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove. Only one occurrence of a duplicated handler is removed
		    // per call.
		    remove { OnGEMReqOnline gemEvent;   do {   gemEvent = m_onGEMReqOnline;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqOnline, (OnGEMReqOnline)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }
	    
	    /// <summary>
	    /// It's automatically done if it receives the offline request.
	    /// </summary>
	    public event OnGEMReqOffline OnGEMReqOffline 
	    {
		    // Same compare-and-swap add for the offline notification's handler list.
		    add    { OnGEMReqOffline gemEvent;   do {   gemEvent = m_onGEMReqOffline;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqOffline, (OnGEMReqOffline)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove for the offline notification's handler list.
		    remove { OnGEMReqOffline gemEvent;   do {   gemEvent = m_onGEMReqOffline;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqOffline, (OnGEMReqOffline)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// Raised to report performance warnings; subscription follows the same thread-safe pattern
	    /// as the other events.
	    /// </summary>
	    public event OnGEMNotifyPerformanceWarning OnGEMNotifyPerformanceWarning 
	    {
		    // Same compare-and-swap add; the new handler runs after those already subscribed.
		    add    { OnGEMNotifyPerformanceWarning gemEvent;   do {   gemEvent = m_onGEMNotifyPerformanceWarning;    }while((object)Interlocked.CompareExchange(ref m_onGEMNotifyPerformanceWarning, (OnGEMNotifyPerformanceWarning)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove; removing an absent handler has no effect.
		    remove { OnGEMNotifyPerformanceWarning gemEvent;   do {   gemEvent = m_onGEMNotifyPerformanceWarning;    }while((object)Interlocked.CompareExchange(ref m_onGEMNotifyPerformanceWarning, (OnGEMNotifyPerformanceWarning)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }
	    
	    /// <summary>
	    /// It was announced when having received the message which couldn't originally reply.
	    /// </summary>
	    public event OnGEMSecondaryMsgReceived OnGEMSecondaryMsgReceived
	    {
		    // Same compare-and-swap add for secondary-message notifications.
		    add    {OnGEMSecondaryMsgReceived gemEvent;   do {   gemEvent = m_onGEMSecondaryMsgReceived;    }while((object)Interlocked.CompareExchange(ref m_onGEMSecondaryMsgReceived, (OnGEMSecondaryMsgReceived)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove for secondary-message notifications.
		    remove {OnGEMSecondaryMsgReceived gemEvent;   do {   gemEvent = m_onGEMSecondaryMsgReceived;    }while((object)Interlocked.CompareExchange(ref m_onGEMSecondaryMsgReceived, (OnGEMSecondaryMsgReceived)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }
	    
	    /// <summary>
	    /// You need to check whether the message is correct.
	    /// </summary>
	    public event OnGEMRecvUserMessage OnGEMRecvUserMessage
	    {
		    // Same compare-and-swap add. Adding a handler twice makes it run twice for each
		    // received user message.
		    add    {OnGEMRecvUserMessage gemEvent;   do {   gemEvent = m_onGEMRecvUserMessage;    }while((object)Interlocked.CompareExchange(ref m_onGEMRecvUserMessage, (OnGEMRecvUserMessage)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove, one occurrence per call.
		    remove {OnGEMRecvUserMessage gemEvent;   do {   gemEvent = m_onGEMRecvUserMessage;    }while((object)Interlocked.CompareExchange(ref m_onGEMRecvUserMessage, (OnGEMRecvUserMessage)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// Need to download process program when EAP responds Processing State Setup.
	    /// </summary>
	    public event OnGEMReqEnhancedPPSend OnGEMReqEnhancedPPSend
	    {
		    // Same compare-and-swap add for enhanced process-program send requests.
		    add    { OnGEMReqEnhancedPPSend gemEvent;   do {   gemEvent = m_onGEMReqEnhancedPPSend;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqEnhancedPPSend, (OnGEMReqEnhancedPPSend)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove for enhanced process-program send requests.
		    remove { OnGEMReqEnhancedPPSend gemEvent;   do {   gemEvent = m_onGEMReqEnhancedPPSend;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqEnhancedPPSend, (OnGEMReqEnhancedPPSend)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }
        
	    /// <summary>
	    /// Not used in GEM and EX-GEM.
	    /// </summary>
	    public event OnGEMRspEnhancedPPSend OnGEMRspEnhancedPPSend
	    {
		    // Same compare-and-swap add. The handler list is kept even if the event is never
		    // raised.
		    add    { OnGEMRspEnhancedPPSend gemEvent;   do {   gemEvent = m_onGEMRspEnhancedPPSend;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspEnhancedPPSend, (OnGEMRspEnhancedPPSend)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnGEMRspEnhancedPPSend gemEvent;   do {   gemEvent = m_onGEMRspEnhancedPPSend;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspEnhancedPPSend, (OnGEMRspEnhancedPPSend)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's direction of file transfer when using the superscript instruction. 
	    /// If it is noticed that the return value direction is correct. 
	    /// If remotely, 1 is returned for the file. 
	    /// If it is determined that it is inaccurate, return a value other than 1. 
	    /// If it does not answer or if the response is slow, it is judged to be inaccurate.
	    /// </summary>
	    public event OnGEMReqEnhancedPP OnGEMReqEnhancedPP
	    {
		    // Same compare-and-swap add. With several handlers, a raiser that uses the delegate's
		    // return value directly gets only the last handler's result.
		    add    { OnGEMReqEnhancedPP gemEvent;   do {   gemEvent = m_onGEMReqEnhancedPP;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqEnhancedPP, (OnGEMReqEnhancedPP)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnGEMReqEnhancedPP gemEvent;   do {   gemEvent = m_onGEMReqEnhancedPP;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqEnhancedPP, (OnGEMReqEnhancedPP)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }
        
	    /// <summary>
	    /// Send filename and filesize.
	    /// </summary>
	    public event OnGEMRspEnhancedPP OnGEMRspEnhancedPP
	    {
		    // Same compare-and-swap add.
		    add    { OnGEMRspEnhancedPP gemEvent;   do {   gemEvent = m_onGEMRspEnhancedPP;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspEnhancedPP, (OnGEMRspEnhancedPP)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnGEMRspEnhancedPP gemEvent;   do {   gemEvent = m_onGEMRspEnhancedPP;    }while((object)Interlocked.CompareExchange(ref m_onGEMRspEnhancedPP, (OnGEMRspEnhancedPP)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }
	    
	    /// <summary>
	    /// Requests the process-program list; subscription is thread-safe, like the other events.
	    /// </summary>
	    public event OnGEMReqEnhancedPPList OnGEMReqEnhancedPPList
	    {
		    // Same compare-and-swap add.
		    add    { OnGEMReqEnhancedPPList gemEvent;   do {   gemEvent = m_onGEMReqEnhancedPPList;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqEnhancedPPList, (OnGEMReqEnhancedPPList)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnGEMReqEnhancedPPList gemEvent;   do {   gemEvent = m_onGEMReqEnhancedPPList;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqEnhancedPPList, (OnGEMReqEnhancedPPList)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// Requests deletion of process programs; subscription is thread-safe, like the other
	    /// events.
	    /// </summary>
	    public event OnGEMReqEnhancedPPDelete OnGEMReqEnhancedPPDelete
	    {
		    // Same compare-and-swap add.
		    add    { OnGEMReqEnhancedPPDelete gemEvent;   do {   gemEvent = m_onGEMReqEnhancedPPDelete;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqEnhancedPPDelete, (OnGEMReqEnhancedPPDelete)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnGEMReqEnhancedPPDelete gemEvent;   do {   gemEvent = m_onGEMReqEnhancedPPDelete;    }while((object)Interlocked.CompareExchange(ref m_onGEMReqEnhancedPPDelete, (OnGEMReqEnhancedPPDelete)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a tool used with CMS.
	    /// Send when Transfer State have changed in Strage.
	    /// </summary>
	    public event OnCMSTransferStateChanged OnCMSTransferStateChanged
	    {
		    // Same compare-and-swap add for carrier transfer-state changes.
		    add    { OnCMSTransferStateChanged gemEvent;   do {   gemEvent = m_onCMSTransferStateChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSTransferStateChanged, (OnCMSTransferStateChanged)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove for carrier transfer-state changes.
		    remove { OnCMSTransferStateChanged gemEvent;   do {   gemEvent = m_onCMSTransferStateChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSTransferStateChanged, (OnCMSTransferStateChanged)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a tool used with CMS.
	    /// It's send at deleting Carrier that was specied by Carrier ID.
	    /// </summary>
	    public event OnCMSCarrierDeleted OnCMSCarrierDeleted
	    {
		    // Same compare-and-swap add.
		    add    { OnCMSCarrierDeleted gemEvent;   do {   gemEvent = m_onCMSCarrierDeleted;    }while((object)Interlocked.CompareExchange(ref m_onCMSCarrierDeleted, (OnCMSCarrierDeleted)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnCMSCarrierDeleted gemEvent;   do {   gemEvent = m_onCMSCarrierDeleted;    }while((object)Interlocked.CompareExchange(ref m_onCMSCarrierDeleted, (OnCMSCarrierDeleted)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a tool used with CMS.
	    /// It's send at detecting carrier asking Carrier automatic process.
	    /// </summary>
	    public event OnCMSCarrierInStart OnCMSCarrierInStart
	    {
		    // Same compare-and-swap add.
		    add    { OnCMSCarrierInStart gemEvent;   do {   gemEvent = m_onCMSCarrierInStart;    }while((object)Interlocked.CompareExchange(ref m_onCMSCarrierInStart, (OnCMSCarrierInStart)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnCMSCarrierInStart gemEvent;   do {   gemEvent = m_onCMSCarrierInStart;    }while((object)Interlocked.CompareExchange(ref m_onCMSCarrierInStart, (OnCMSCarrierInStart)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a tool used with CMS.
	    /// It's send when Carrier reservation satatus has changed.
	    /// </summary>
	    public event OnCMSReservationStateChanged OnCMSReservationStateChanged
	    {
		    // Same compare-and-swap add.
		    add    { OnCMSReservationStateChanged gemEvent;   do {   gemEvent = m_onCMSReservationStateChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSReservationStateChanged, (OnCMSReservationStateChanged)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnCMSReservationStateChanged gemEvent;   do {   gemEvent = m_onCMSReservationStateChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSReservationStateChanged, (OnCMSReservationStateChanged)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a tool used with CMS.
	    /// It's send when association state have chenged.
	    /// </summary>
	    public event OnCMSAssociationStateChanged OnCMSAssociationStateChanged
	    {
		    // Same compare-and-swap add.
		    add    { OnCMSAssociationStateChanged gemEvent;   do {   gemEvent = m_onCMSAssociationStateChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSAssociationStateChanged, (OnCMSAssociationStateChanged)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnCMSAssociationStateChanged gemEvent;   do {   gemEvent = m_onCMSAssociationStateChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSAssociationStateChanged, (OnCMSAssociationStateChanged)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a tool used with CMS.
	    /// It's send when carrier ID read state are changed.
	    /// </summary>
	    public event OnCMSCarrierIDStatusChanged OnCMSCarrierIDStatusChanged
	    {
		    // Same compare-and-swap add.
		    add    { OnCMSCarrierIDStatusChanged gemEvent;   do {   gemEvent = m_onCMSCarrierIDStatusChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSCarrierIDStatusChanged, (OnCMSCarrierIDStatusChanged)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnCMSCarrierIDStatusChanged gemEvent;   do {   gemEvent = m_onCMSCarrierIDStatusChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSCarrierIDStatusChanged, (OnCMSCarrierIDStatusChanged)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a tool used with CMS.
	    /// It's send when carrier Slot map read state are changed.
	    /// </summary>
	    public event OnCMSSlotMapStatusChanged OnCMSSlotMapStatusChanged
	    {
		    // Same compare-and-swap add.
		    add    { OnCMSSlotMapStatusChanged gemEvent;   do {   gemEvent = m_onCMSSlotMapStatusChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSSlotMapStatusChanged, (OnCMSSlotMapStatusChanged)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnCMSSlotMapStatusChanged gemEvent;   do {   gemEvent = m_onCMSSlotMapStatusChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSSlotMapStatusChanged, (OnCMSSlotMapStatusChanged)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }
	    
	    /// <summary>
	    /// [Host>Tool] It's a tool used with CMS. It's send when carrier Access State are changed.
	    /// </summary>
	    public event OnCMSCarrierAccessStatusChanged OnCMSCarrierAccessStatusChanged
	    {
		    // Same compare-and-swap add.
		    add    { OnCMSCarrierAccessStatusChanged gemEvent;   do {   gemEvent = m_onCMSCarrierAccessStatusChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSCarrierAccessStatusChanged, (OnCMSCarrierAccessStatusChanged)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnCMSCarrierAccessStatusChanged gemEvent;   do {   gemEvent = m_onCMSCarrierAccessStatusChanged;    }while((object)Interlocked.CompareExchange(ref m_onCMSCarrierAccessStatusChanged, (OnCMSCarrierAccessStatusChanged)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// It's a tool used with CMS.
	    /// It's send when a wafer is detected at Confirm display.
	    /// </summary>
	    public event OnCMSSlotMapVerifyDisplay OnCMSSlotMapVerifyDisplay
	    {
		    // Same compare-and-swap add.
		    add    { OnCMSSlotMapVerifyDisplay gemEvent;   do {   gemEvent = m_onCMSSlotMapVerifyDisplay;    }while((object)Interlocked.CompareExchange(ref m_onCMSSlotMapVerifyDisplay, (OnCMSSlotMapVerifyDisplay)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove.
		    remove { OnCMSSlotMapVerifyDisplay gemEvent;   do {   gemEvent = m_onCMSSlotMapVerifyDisplay;    }while((object)Interlocked.CompareExchange(ref m_onCMSSlotMapVerifyDisplay, (OnCMSSlotMapVerifyDisplay)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }

	    /// <summary>
	    /// Carries the bind response for carrier management; subscription is thread-safe, like the
	    /// other events.
	    /// </summary>
	    public event OnCMSRspBind OnCMSRspBind
	    {
		    // Same compare-and-swap add.
		    add    { OnCMSRspBind gemEvent;   do {   gemEvent = m_onCMSRspBind;    }while((object)Interlocked.CompareExchange(ref m_onCMSRspBind, (OnCMSRspBind)Delegate.Combine(gemEvent, value), gemEvent) != (object)gemEvent);   }
		    // Same compare-and-swap remove; the last removal leaves the field null.
		    remove { OnCMSRspBind gemEvent;   do {   gemEvent = m_onCMSRspBind;    }while((object)Interlocked.CompareExchange(ref m_onCMSRspBind, (OnCMSRspBind)Delegate.Remove(gemEvent, value), gemEvent) != (object)gemEvent);   }
	    }
    };
};
