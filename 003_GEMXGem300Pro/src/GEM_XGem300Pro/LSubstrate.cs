/*
 * Plain record for one substrate, holding a message id, an ordering value, its id and location,
 * and three state codes. GetMsgId and GetOrder return the two numeric keys, and Operator copies
 * another instance into this one.
 */
using System;

namespace GEM_XGem300Pro
{
    internal class LSubstrate
    {
        public Int64 m_nMsgId;				// Message ID
        public Int64 m_nOrder;
        public string m_sSubstId;			// Substrate ID
        public string m_sSubstLocId;		// Substrate Location ID
        public Int64 m_nTransportState;	// Transport State
        public Int64 m_nProcessingState;	// Processing State
        public Int64 m_nReadingState;      // Reading State
        public LSubstrate()
        {
            m_nMsgId = 0;
            m_nOrder = 0;
            m_sSubstId = "";
            m_sSubstLocId = "";
            m_nTransportState = 0;
            m_nProcessingState = 0;
            m_nReadingState = 0;
        }

        public Int64 GetMsgId()
        {
            return (m_nMsgId);
        }

        public Int64 GetOrder()
        {
            return (m_nOrder);
        }
        /// <summary>
        /// Copies all seven fields from Value and returns this same instance, so the call can be
        /// chained; Value must not be null. The strings are shared by reference, which is harmless
        /// because .NET strings are immutable.
        /// </summary>
        public LSubstrate Operator(LSubstrate Value)
        {
            m_nMsgId = Value.m_nMsgId;
            m_nOrder = Value.m_nOrder;
            m_sSubstId = Value.m_sSubstId;
            m_sSubstLocId = Value.m_sSubstLocId;
            m_nTransportState = Value.m_nTransportState;
            m_nProcessingState = Value.m_nProcessingState;
            m_nReadingState = Value.m_nReadingState;
            return this;
        }
    }
}
