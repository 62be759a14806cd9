/*
 * Declares the public events that subscribers attach to, grouped by the prefixes PJ, CJ and STS.
 * Each event takes a delegate type of the same name, which fixes the handler's signature; only
 * this class can raise them.
 */
using System.Windows.Forms;

namespace GEM_XGem300Pro
{
    public partial class XGem300ProNet
    {
        #region event handling
        /// <summary>
        /// Field-like events stay null until a handler is attached, so code raising one must test
        /// for null or use ?.Invoke.
        /// </summary>
        public event OnPJCreated OnPJCreated;
        public event OnPJStateChanged OnPJStateChanged;
        public event OnPJReqCommand OnPJReqCommand;
        public event OnPJManualStartDisplay OnPJManualStartDisplay;
        public event OnPJSettingUpStart OnPJSettingUpStart;
        public event OnPJDeleted OnPJDeleted;
        public event OnPJReqSetRecipeVariable OnPJReqSetRecipeVariable;
        public event OnPJReqSetStartMethod OnPJReqSetStartMethod;
        public event OnPJReqSetMtrlOrder OnPJReqSetMtrlOrder;

        /// <summary>
        /// Several CJ events differ only by Req or Rsp in their names, yet each needs its own
        /// subscription.
        /// </summary>
        public event OnCJRspCommand OnCJRspCommand;
        public event OnCJRspGetJob OnCJRspGetJob;
        public event OnCJRspGetAllJobID OnCJRspGetAllJobID;
        public event OnCJRspCreate OnCJRspCreate;
        public event OnCJCreated OnCJCreated;
        public event OnCJStateChanged OnCJStateChanged;
        public event OnCJManualStartDisplay OnCJManualStartDisplay;
        public event OnCJRspSelect OnCJRspSelect;
        public event OnCJDeleted OnCJDeleted;
        public event OnCJRspHOQJob OnCJRspHOQJob;
        public event OnCJGetHOQJob OnCJGetHOQJob;
        public event OnCJHOQJobChanged OnCJHOQJobChanged;
        public event OnCJReqVerify OnCJReqVerify;
        public event OnCJReqCommand OnCJReqCommand;

        /// <summary>
        /// STS events work the same way: a handler on one receives nothing from the others.
        /// </summary>
        public event OnSTSSubstLocStateChanged OnSTSSubstLocStateChanged;
        public event OnSTSBatchLocStateChanged OnSTSBatchLocStateChanged;
        public event OnSTSTransportChanged OnSTSTransportChanged;
        public event OnSTSProcessingChanged OnSTSProcessingChanged;
        public event OnSTSReadingChanged OnSTSReadingChanged;
        public event OnSTSReqCreateSubstrate OnSTSReqCreateSubstrate;
        public event OnSTSRspCreateSubstrate OnSTSRspCreateSubstrate;
        public event OnSTSReqCancelSubstrate OnSTSReqCancelSubstrate;
        public event OnSTSRspCancelSubstrate OnSTSRspCancelSubstrate;
        public event OnSTSReqUpdateSubstrate OnSTSReqUpdateSubstrate;
        public event OnSTSReqDeleteSubstrate OnSTSReqDeleteSubstrate;
        #endregion
    }
}
