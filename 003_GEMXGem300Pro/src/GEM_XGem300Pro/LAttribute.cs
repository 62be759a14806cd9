/*
 * Plain record for one attribute value of a typed object, tied to a message id and a load flag;
 * the constructor starts it with zeros, empty strings and no XValue.
 */
using System;

namespace GEM_XGem300Pro
{
    internal class LAttribute
    {
        public Int64 m_lMsgID;
        public bool m_fLoaded;
        public string m_szObjType;
        public string m_szObjID;
        public Int64 m_lAttrID;
        public string m_szAttrName;
        public XValue m_pData;
        public int m_dwTime;

        public LAttribute()
        {
            m_lMsgID = 0;
            m_fLoaded = false;
            m_lAttrID = 0;

            m_szObjType = "";
            m_szObjID = "";
            m_szAttrName = "";
            m_pData = null;
            m_dwTime = 0;
        }
    };
}
