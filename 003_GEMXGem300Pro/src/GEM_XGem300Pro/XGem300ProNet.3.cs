namespace GEM_XGem300Pro
{
	public partial class XGem300ProNet
	{
		#region Events

		#region CMSEvents
		/// <summary>
		/// Every event in this region uses explicit add and remove accessors that combine handlers
		/// into a delegate field of this class, so subscribers never touch the field directly. Each
		/// event has its own field, and handlers for one event never run for another.
		/// </summary>
		public event OnCMSRspCancelBind OnCMSRspCancelBind
		{
			// Adding the same handler twice subscribes it twice, and it then runs twice per raise.
			add { bs += value; }
			// Removing takes off the last matching subscription only. Removing a handler that was
			// never added leaves the list unchanged and throws nothing.
			remove { bs -= value; }
		}

		public event OnCMSReqCancelCarrier OnCMSReqCancelCarrier
		{
			add { bt += value; }
			remove { bt -= value; }
		}

		public event OnCMSRspCancelCarrier OnCMSRspCancelCarrier
		{
			add { bu += value; }
			remove { bu -= value; }
		}

		public event OnCMSReqCancelCarrierAtPort OnCMSReqCancelCarrierAtPort
		{
			add { bv += value; }
			remove { bv -= value; }
		}

		public event OnCMSRspCarrierIn OnCMSRspCarrierIn
		{
			add { bw += value; }
			remove { bw -= value; }
		}

		public event OnCMSRspProceedCarrier OnCMSRspProceedCarrier
		{
			add { bx += value; }
			remove { bx -= value; }
		}

		public event OnCMSRspChangeServiceStatus OnCMSRspChangeServiceStatus
		{
			add { bz += value; }
			remove { bz -= value; }
		}

		public event OnCMSReqCarrierOut OnCMSReqCarrierOut
		{
			add { ca += value; }
			remove { ca -= value; }
		}

		public event OnCMSRspCarrierOut OnCMSRspCarrierOut
		{
			add { cb += value; }
			remove { cb -= value; }
		}

		/// <summary>
		/// Verification success and failure go to two separate events, so a subscriber that wants
		/// both outcomes has to attach to each.
		/// </summary>
		public event OnCMSCarrierVerifySucceeded OnCMSCarrierVerifySucceeded
		{
			add { cc += value; }
			remove { cc -= value; }
		}

		public event OnCMSCarrierVerifyFailed OnCMSCarrierVerifyFailed
		{
			add { cd += value; }
			remove { cd -= value; }
		}

		public event OnCMSRspChangeAccess OnCMSRspChangeAccess
		{
			add { ce += value; }
			remove { ce -= value; }
		}

		public event OnCMSReqChangeAccess OnCMSReqChangeAccess
		{
			add { cf += value; }
			remove { cf -= value; }
		}

		public event OnCMSReqChangeServiceStatus OnCMSReqChangeServiceStatus
		{
			add { cg += value; }
			remove { cg -= value; }
		}

		public event OnCMSAccessModeStateChanged OnCMSAccessModeStateChanged
		{
			add { ch += value; }
			remove { ch -= value; }
		}

		public event OnCMSRspCarrierReCreate OnCMSRspCarrierReCreate
		{
			add { ci += value; }
			remove { ci -= value; }
		}

		public event OnCMSCarrierReCreated OnCMSCarrierReCreated
		{
			add { cj += value; }
			remove { cj -= value; }
		}

		public event OnCMSReqCarrierTagReadData OnCMSReqCarrierTagReadData
		{
			add { ck += value; }
			remove { ck -= value; }
		}

		public event OnCMSReqCarrierTagWriteData OnCMSReqCarrierTagWriteData
		{
			add { cl += value; }
			remove { cl -= value; }
		}

		public event OnCMSReqCarrierRelease OnCMSReqCarrierRelease
		{
			add { cm += value; }
			remove { cm -= value; }
		}

		public event OnCMSReqCarrierIn OnCMSReqCarrierIn
		{
			add { cn += value; }
			remove { cn -= value; }
		}

		public event OnCMSSubstrateCountChanged OnCMSSubstrateCountChanged
		{
			add { co += value; }
			remove { co -= value; }
		}

		public event OnCMSUsageChanged OnCMSUsageChanged
		{
			add { cp += value; }
			remove { cp -= value; }
		}

		public event OnCMSReqCancelCarrierOut OnCMSReqCancelCarrierOut
		{
			add { cq += value; }
			remove { cq -= value; }
		}

		public event OnCMSCancelAllCarrierOut OnCMSCancelAllCarrierOut
		{
			add { cr += value; }
			remove { cr -= value; }
		}

		public event OnCMSServiceReceived OnCMSServiceReceived
		{
			add { cs += value; }
			remove { cs -= value; }
		}

		public event OnCMSCarrierIDVerifyDisplay OnCMSCarrierIDVerifyDisplay
		{
			add { ct += value; }
			remove { ct -= value; }
		}
		#endregion

		#region PJEvents
		/// <summary>
		/// The process job events follow the same pattern. A handler added here stays attached
		/// until it is removed, which keeps the subscriber reachable from this object.
		/// </summary>
		public event OnPJRspCommand OnPJRspCommand
		{
			add { cu += value; }
			remove { cu -= value; }
		}

		public event OnPJRspGetJob OnPJRspGetJob
		{
			add { cv += value; }
			remove { cv -= value; }
		}

		public event OnPJRspGetAllJobID OnPJRspGetAllJobID
		{
			add { cw += value; }
			remove { cw -= value; }
		}

		public event OnPJRspCreate OnPJRspCreate
		{
			add { cx += value; }
			remove { cx -= value; }
		}

		/// <summary>
		/// Until a handler is attached, the backing field stays null.
		/// </summary>
		public event OnPJReqVerify OnPJReqVerify
		{
			add { cy += value; }
			remove { cy -= value; }
		}
		#endregion

		#endregion
	}
}
