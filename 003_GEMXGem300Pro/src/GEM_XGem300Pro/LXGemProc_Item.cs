using System;

namespace GEM_XGem300Pro
{
    partial class LXGemProc
    {
        //-------------------------------------------
        // Item objects
        //-------------------------------------------
        #region|Item objects|

        /// <summary>
        /// Makes a new empty object and gives its id in nObjectID; the Set*Item calls then queue
        /// items on it. Returns 0, or -10008 when not executing (nObjectID is then left as it was).
        /// </summary>
        public long MakeObject(ref long nObjectID)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "MakeObject", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else {
                // The object gets the current pass stamp at once, so the timeout check counts its
                // age from now even before the first push.
                pcConQueue = m_pComplexList.CreateObject( ref nObjectID );
                pcConQueue.SetTickCount( m_nTickCount );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to make MakeObject = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to make MakeObject = {0}, ObjectID = {1}", new object[] { nErrorCode, nObjectID });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Removes nObjectID with the items it still holds. Returns 0, -10008 when not executing,
        /// or -10014 when there is no such object.
        /// </summary>
        public long CloseObject(long nObjectID)
        {
            long nErrorCode = 0;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "CloseObject", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else {
                nErrorCode = DeleteComplexListById( nObjectID );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to close CloseObject = {0}, ObjectID = {1}", new object[] { nErrorCode, nObjectID });
            }
            else {
                WriteStateLog("LXGemProc", "Success to close CloseObject = {0}, ObjectID = {1}", new object[] { nErrorCode, nObjectID });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Shared body of the array setters below: the checks and codes of SetInt2Item, then
        /// pcItem (its type and values already set by the caller) is queued for nObjectID.
        /// </summary>
        private long SetArrayItem(long nObjectID, Array pValue, LComplex pcItem, string sFunc)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { sFunc, });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, sFunc });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( pValue == null || pValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, sFunc });

                nErrorCode = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if( pValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { pValue.Length, sFunc });

                nErrorCode = Global.EHI_EXCEED_MAX_ITEM_SIZE;
            }
            else {
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( pValue.Length );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set {0} = {1}", new object[] { sFunc, nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set {0} = {1}", new object[] { sFunc, nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Queues one BINARY item for nObjectID, with the checks and codes of SetInt2Item.
        /// </summary>
        public long SetBinaryItem(long nObjectID, byte[] pnValue)
        {
            LComplex pcItem = new LComplex();
            pcItem.SetBinaryArrayValue( pnValue );
            pcItem.SetMethodType( _MethodType.BINARY );
            return SetArrayItem( nObjectID, pnValue, pcItem, "SetBinary" );
        }

        /// <summary>
        /// Queues one BOOL item for nObjectID; the flags are kept as 1 and 0 bytes.
        /// </summary>
        public long SetBoolItem(long nObjectID, bool[] pnValue)
        {
            LComplex pcItem = new LComplex();
            pcItem.SetBoolArrayValue( pnValue );
            pcItem.SetMethodType( _MethodType.BOOL );
            return SetArrayItem( nObjectID, pnValue, pcItem, "SetBool" );
        }

        public long SetInt1Item(long nObjectID, sbyte[] pnValue)
        {
            LComplex pcItem = new LComplex();
            pcItem.SetI1ArrayValue( pnValue );
            pcItem.SetMethodType( _MethodType.I1 );
            return SetArrayItem( nObjectID, pnValue, pcItem, "SetI1" );
        }

        public long SetUint1Item(long nObjectID, byte[] pnValue)
        {
            LComplex pcItem = new LComplex();
            pcItem.SetU1ArrayValue( pnValue );
            pcItem.SetMethodType( _MethodType.U1 );
            return SetArrayItem( nObjectID, pnValue, pcItem, "SetU1" );
        }

        public long SetUint2Item(long nObjectID, UInt16[] pnValue)
        {
            LComplex pcItem = new LComplex();
            pcItem.SetU2ArrayValue( pnValue );
            pcItem.SetMethodType( _MethodType.U2 );
            return SetArrayItem( nObjectID, pnValue, pcItem, "SetU2" );
        }

        public long SetUint4Item(long nObjectID, UInt32[] prValue)
        {
            LComplex pcItem = new LComplex();
            pcItem.SetU4ArrayValue( prValue );
            pcItem.SetMethodType( _MethodType.U4 );
            return SetArrayItem( nObjectID, prValue, pcItem, "SetU4" );
        }

        public long SetUint8Item(long nObjectID, UInt64[] prValue)
        {
            LComplex pcItem = new LComplex();
            pcItem.SetU8ArrayValue( prValue );
            pcItem.SetMethodType( _MethodType.U8 );
            return SetArrayItem( nObjectID, prValue, pcItem, "SetU8" );
        }

        /// <summary>
        /// Queues a LIST item announcing nItemCount items; the items that follow it in the queue
        /// are its members. Returns 0, -10008 (not executing or unknown object), -10007 for a
        /// negative count, or -10029 above 0xFFFFFF.
        /// </summary>
        public long SetListItem(long nObjectID, long nItemCount)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetList", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetList" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( nItemCount < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetList" });

                nErrorCode = Global.EHI_ARGUMENT_VALUE_INVALID;
            }
            else if( nItemCount > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { nItemCount, "SetList" });

                nErrorCode = Global.EHI_EXCEED_MAX_ITEM_SIZE;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetListCount( (int)nItemCount );
                pcItem.SetMethodType( _MethodType.LIST );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetList = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetList = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the oldest item for nObjectID, which must be a LIST, and gives its item count in
        /// pnItemCount. The codes are those of GetUint1Item; a non-LIST item is removed and
        /// reported as -10016.
        /// </summary>
        public long GetListItem(long nObjectID, ref long pnItemCount)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetList", });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetList" });

                nErrorCode = Global.EHI_NOW_NOTCONNECTED_WITH_XGEM;
            }
            else if( pcConQueue.GetCount() <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetList" });

                nErrorCode = Global.EHI_ITEMS_NOT_FOUND;
            }
            else {
                pcItem = new LComplex();
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.LIST ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetList" });

                    nErrorCode = Global.EHI_ITEMTYPE_MISMATCH;
                }
                else {
                    pnItemCount = pcItem.GetListCount();
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetList = {0}", new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetList = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Queues sValue whole as one STRING item (an empty string too), as SetStringItem does.
        /// </summary>
        public long SetAllStringItem(long nObjectID, string sValue)
        {
            return SetStringItem( nObjectID, sValue );
        }

        /// <summary>
        /// Pops the next STRING item of nObjectID whole into psValue, as GetStringItem does.
        /// </summary>
        public long GetAllStringItem(long nObjectID, ref string psValue)
        {
            return GetStringItem( nObjectID, ref psValue );
        }

        #endregion
    }
}
