/*
 * Exposes a set of public events whose add and remove accessors pass subscriber delegates straight
 * to private delegate fields of matching names, so handlers are held in those fields rather than
 * in compiler-generated event storage. Every event here follows the same pattern: the event and
 * its delegate type share one name, and the field is that name with an m_on prefix in camel case.
 * Outside code attaches with += on the event, which runs the add accessor, and detaches with -=,
 * which runs remove.
 */
namespace GEM_XGem300Pro
{
	public partial class XGem300ProNet
	{
		#region Events

		#region CMSEvents
		/// <summary>
		/// Each event in the CMS region declares its delegate type with the same name as the event,
		/// so inside this class that name serves as both the event and its type.
		/// </summary>
		public event OnCMSRspCancelBind OnCMSRspCancelBind
		{
			// Combining delegates appends the handler to the field's invocation list; subscribing
			// the same handler twice puts it in the list twice, so it would run twice per
			// invocation of the field.
			add { m_onCMSRspCancelBind += value; }
			// Removal takes out only the last matching occurrence, so a handler added twice needs
			// two removals; removing a handler that was never added leaves the field unchanged,
			// and removing the final handler sets the field to null.
			remove { m_onCMSRspCancelBind -= value; }
		}

		public event OnCMSReqCancelCarrier OnCMSReqCancelCarrier
		{
			// Adding a null handler is allowed by delegate combination and leaves the field as it
			// was.
			add { m_onCMSReqCancelCarrier += value; }
			remove { m_onCMSReqCancelCarrier -= value; }
		}

		public event OnCMSRspCancelCarrier OnCMSRspCancelCarrier
		{
			add { m_onCMSRspCancelCarrier += value; }
			remove { m_onCMSRspCancelCarrier -= value; }
		}

		public event OnCMSReqCancelCarrierAtPort OnCMSReqCancelCarrierAtPort
		{
			add { m_onCMSReqCancelCarrierAtPort += value; }
			remove { m_onCMSReqCancelCarrierAtPort -= value; }
		}

		public event OnCMSRspCarrierIn OnCMSRspCarrierIn
		{
			add { m_onCMSRspCarrierIn += value; }
			remove { m_onCMSRspCarrierIn -= value; }
		}

		public event OnCMSRspProceedCarrier OnCMSRspProceedCarrier
		{
			add { m_onCMSRspProceedCarrier += value; }
			remove { m_onCMSRspProceedCarrier -= value; }
		}

		public event OnCMSRspChangeServiceStatus OnCMSRspChangeServiceStatus
		{
			add { m_onCMSRspChangeServiceStatus += value; }
			remove { m_onCMSRspChangeServiceStatus -= value; }
		}

		public event OnCMSReqCarrierOut OnCMSReqCarrierOut
		{
			add { m_onCMSReqCarrierOut += value; }
			remove { m_onCMSReqCarrierOut -= value; }
		}

		public event OnCMSRspCarrierOut OnCMSRspCarrierOut
		{
			add { m_onCMSRspCarrierOut += value; }
			remove { m_onCMSRspCarrierOut -= value; }
		}

		public event OnCMSCarrierVerifySucceeded OnCMSCarrierVerifySucceeded
		{
			add { m_onCMSCarrierVerifySucceeded += value; }
			remove { m_onCMSCarrierVerifySucceeded -= value; }
		}

		public event OnCMSCarrierVerifyFailed OnCMSCarrierVerifyFailed
		{
			add { m_onCMSCarrierVerifyFailed += value; }
			remove { m_onCMSCarrierVerifyFailed -= value; }
		}

		public event OnCMSRspChangeAccess OnCMSRspChangeAccess
		{
			add { m_onCMSRspChangeAccess += value; }
			remove { m_onCMSRspChangeAccess -= value; }
		}

		public event OnCMSReqChangeAccess OnCMSReqChangeAccess
		{
			add { m_onCMSReqChangeAccess += value; }
			remove { m_onCMSReqChangeAccess -= value; }
		}

		public event OnCMSReqChangeServiceStatus OnCMSReqChangeServiceStatus
		{
			add { m_onCMSReqChangeServiceStatus += value; }
			remove { m_onCMSReqChangeServiceStatus -= value; }
		}

		public event OnCMSAccessModeStateChanged OnCMSAccessModeStateChanged
		{
			add { m_onCMSAccessModeStateChanged += value; }
			remove { m_onCMSAccessModeStateChanged -= value; }
		}

		public event OnCMSRspCarrierReCreate OnCMSRspCarrierReCreate
		{
			add { m_onCMSRspCarrierReCreate += value; }
			remove { m_onCMSRspCarrierReCreate -= value; }
		}

		public event OnCMSCarrierReCreated OnCMSCarrierReCreated
		{
			add { m_onCMSCarrierReCreated += value; }
			remove { m_onCMSCarrierReCreated -= value; }
		}

		public event OnCMSReqCarrierTagReadData OnCMSReqCarrierTagReadData
		{
			add { m_onCMSReqCarrierTagReadData += value; }
			remove { m_onCMSReqCarrierTagReadData -= value; }
		}

		public event OnCMSReqCarrierTagWriteData OnCMSReqCarrierTagWriteData
		{
			add { m_onCMSReqCarrierTagWriteData += value; }
			remove { m_onCMSReqCarrierTagWriteData -= value; }
		}

		public event OnCMSReqCarrierRelease OnCMSReqCarrierRelease
		{
			add { m_onCMSReqCarrierRelease += value; }
			remove { m_onCMSReqCarrierRelease -= value; }
		}

		public event OnCMSReqCarrierIn OnCMSReqCarrierIn
		{
			add { m_onCMSReqCarrierIn += value; }
			remove { m_onCMSReqCarrierIn -= value; }
		}

		public event OnCMSSubstrateCountChanged OnCMSSubstrateCountChanged
		{
			add { m_onCMSSubstrateCountChanged += value; }
			remove { m_onCMSSubstrateCountChanged -= value; }
		}

		public event OnCMSUsageChanged OnCMSUsageChanged
		{
			add { m_onCMSUsageChanged += value; }
			remove { m_onCMSUsageChanged -= value; }
		}

		public event OnCMSReqCancelCarrierOut OnCMSReqCancelCarrierOut
		{
			add { m_onCMSReqCancelCarrierOut += value; }
			remove { m_onCMSReqCancelCarrierOut -= value; }
		}

		public event OnCMSCancelAllCarrierOut OnCMSCancelAllCarrierOut
		{
			add { m_onCMSCancelAllCarrierOut += value; }
			remove { m_onCMSCancelAllCarrierOut -= value; }
		}

		public event OnCMSServiceReceived OnCMSServiceReceived
		{
			add { m_onCMSServiceReceived += value; }
			remove { m_onCMSServiceReceived -= value; }
		}

		public event OnCMSCarrierIDVerifyDisplay OnCMSCarrierIDVerifyDisplay
		{
			add { m_onCMSCarrierIDVerifyDisplay += value; }
			remove { m_onCMSCarrierIDVerifyDisplay -= value; }
		}
		#endregion

		#region PJEvents
		/// <summary>
		/// The PJ region repeats the same forwarding pattern for its five events, each with its own
		/// backing field, so subscribing to a PJ event does not change any CMS field, nor the
		/// reverse.
		/// </summary>
		public event OnPJRspCommand OnPJRspCommand
		{
			add { m_onPJRspCommand += value; }
			remove { m_onPJRspCommand -= value; }
		}

		public event OnPJRspGetJob OnPJRspGetJob
		{
			add { m_onPJRspGetJob += value; }
			remove { m_onPJRspGetJob -= value; }
		}

		public event OnPJRspGetAllJobID OnPJRspGetAllJobID
		{
			add { m_onPJRspGetAllJobID += value; }
			remove { m_onPJRspGetAllJobID -= value; }
		}

		public event OnPJRspCreate OnPJRspCreate
		{
			add { m_onPJRspCreate += value; }
			remove { m_onPJRspCreate -= value; }
		}

		public event OnPJReqVerify OnPJReqVerify
		{
			add { m_onPJReqVerify += value; }
			// Because delegates are immutable, each add or remove stores a new delegate instance
			// in the field; code that already holds the old instance keeps the old handler list.
			remove { m_onPJReqVerify -= value; }
		}
		#endregion

		#endregion
	}
}
