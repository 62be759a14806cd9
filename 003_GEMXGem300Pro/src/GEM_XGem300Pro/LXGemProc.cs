using System;

namespace GEM_XGem300Pro
{
    partial class LXGemProc
    {
        //-------------------------------------------
        // SECS-II
        //-------------------------------------------
        #region|SECS-II|

        public long SetInt2Item(long nObjectID, short[] pnValue)
        {
            // Queues one I2 array item for nObjectID. Returns 0 on success, -10008 when not
            // executing or the object is unknown, -10007 for a null array, and -10029 above
            // 0xFFFFFF (16,777,215) elements.
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                // This failure and an unknown object both return -10008, so the code alone does
                // not say which one happened; the log text does.
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetI2", });

                nErrorCode = -10008;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetI2" });

                nErrorCode = -10008;
            }
            else if( pnValue == null || pnValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetI2" });

                nErrorCode = -10007;
            }
            else if( pnValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { pnValue.Length, "SetI2" });

                nErrorCode = -10029;
            }
            else {
                // A new item is built for every call, so repeated calls for the same object queue
                // several items in call order.
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( pnValue.Length );
                pcItem.SetI2ArrayValue( pnValue );
                pcItem.SetMethodType( _MethodType.I2 );

                // The queue is stamped with the object id and the current m_nTickCount before the
                // item is pushed, so the stamp reflects the latest push.
                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
                 
            }

            // Every path ends with exactly one summary log line, either the failure with its code
            // or the success with 0.
            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetI2 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetI2 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }


        /// <summary>
        /// Queues one I4 array item for nObjectID. It uses the same checks, codes and 0xFFFFFF
        /// element limit as SetInt2Item.
        /// </summary>
        public long SetInt4Item(long nObjectID, int[] plValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetI4", });

                nErrorCode = -10008;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetI4" });

                nErrorCode = -10008;
            }
            else if( plValue == null || plValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetI4" });

                nErrorCode = -10007;
            }
            else if( plValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { plValue.Length, "SetI4" });

                nErrorCode = -10029;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( plValue.Length );
                pcItem.SetI4ArrayValue( plValue );
                pcItem.SetMethodType( _MethodType.I4 );

                // The id and tick stamp are refreshed on the queue before each push.
                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetI4 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetI4 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }


        /// <summary>
        /// Queues one I8 array item for nObjectID. It uses the same checks, codes and 0xFFFFFF
        /// element limit as SetInt2Item.
        /// </summary>
        public long SetInt8Item(long nObjectID, long[] plValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetI8", });

                nErrorCode = -10008;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetI8" });

                nErrorCode = -10008;
            }
            else if( plValue == null || plValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetI8" });

                nErrorCode = -10007;
            }
            else if( plValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { plValue.Length, "SetI8" });

                nErrorCode = -10029;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( plValue.Length );
                pcItem.SetI8ArrayValue( plValue );
                pcItem.SetMethodType( _MethodType.I8 );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetI8 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetI8 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }


        /// <summary>
        /// Queues one F4 array item for nObjectID. It uses the same checks, codes and element limit
        /// as the integer setters.
        /// </summary>
        public long SetFloat4Item(long nObjectID, float[] prValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetF4", });

                nErrorCode = -10008;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetF4" });

                nErrorCode = -10008;
            }
            else if( prValue == null || prValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetF4" });

                nErrorCode = -10007;
            }
            else if( prValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { prValue.Length, "SetF4" });

                nErrorCode = -10029;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( prValue.Length );
                pcItem.SetF4ArrayValue( prValue );
                pcItem.SetMethodType( _MethodType.F4 );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetF4 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetF4 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Queues one F8 array item for nObjectID. It uses the same checks, codes and element limit
        /// as the integer setters.
        /// </summary>
        public long SetFloat8Item(long nObjectID, double[] prValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetF8", });

                nErrorCode = -10008;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetF8" });

                nErrorCode = -10008;
            }
            else if( prValue == null || prValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetF8" });

                nErrorCode = -10007;
            }
            else if( prValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { prValue.Length, "SetF8" });

                nErrorCode = -10029;
            }
            else {
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetArrayCount( prValue.Length );
                pcItem.SetF8ArrayValue( prValue );
                pcItem.SetMethodType( _MethodType.F8 );

                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetF8 = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetF8 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Queues one STRING item for nObjectID. The codes match the array setters, and the limit
        /// applies to pszValue.Length.
        /// </summary>
        public long SetStringItem(long nObjectID, string pszValue)
        {
            long nErrorCode = 0;
            LComplexQueue pcConQueue;
            LComplex pcItem;

            // Get Current  State
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "SetAscii", });

                nErrorCode = -10008;
            }
            else if( ( pcConQueue = m_pComplexList.GetObjectById( nObjectID ) ) == null) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "SetAscii" });

                nErrorCode = -10008;
            }
            else if( pszValue == null || pszValue.Length < 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] Item Count of ObjectID({0}) < 0.(Func:{1}).", new object[] { nObjectID, "SetAscii" });

                nErrorCode = -10007;
            }
            else if( pszValue.Length > 0xFFFFFF ) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "[Error] max item size(0xffffff) is exceeded({0}).(Func:{1}).", new object[] { pszValue.Length,"SetAscii" });

                nErrorCode = -10029;
            }
            else {
                // Unlike the array setters, no array count is set on a string item; only the
                // string value and type are stored.
                pcItem = new LComplex();
                pcItem.SetObjectId( nObjectID );
                pcItem.SetStringValue( pszValue );
                pcItem.SetMethodType( _MethodType.STRING );

                // The id and tick stamp are refreshed on the queue before the push, as in the
                // array setters.
                pcConQueue.SetId(nObjectID);
                pcConQueue.SetTickCount( m_nTickCount );
                pcConQueue.Push( pcItem );
            }

            if(nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to set SetAscii = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to set SetAscii = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }


        /// <summary>
        /// Pops the oldest item queued for nObjectID and hands back its binary bytes. Returns 0 on
        /// success, -10008 when not executing or the object is unknown, -10015 when nothing is
        /// queued, and -10016 when the popped item is not BINARY.
        /// </summary>
        public long GetBinaryItem(long nObjectID, ref byte[] pnValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            byte[] pnData;

            // The state check comes first, so the object list is never searched while the link is
            // not executing.
            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetBinary", });

                nErrorCode = -10008;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetBinary" });

                nErrorCode = -10008;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetBinary" });

                nErrorCode = -10015;
            }
            else {
                pcItem = new LComplex();
                // The item is popped before its type is checked, so a type mismatch still removes
                // it from the queue. A retry reads the next item, not this one.
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.BINARY ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetBinary" });

                    nErrorCode = -10016;
                }
                else {
                    pnData = pcItem.GetBinaryArrayValue();
                    // A null or empty payload still returns 0 but leaves pnValue exactly as the
                    // caller passed it. Callers cannot tell "no data" from "data" by the return
                    // code alone.
                    if (pnData != null && pnData.Length > 0) {
                        // Clone gives the caller its own array, so writing into pnValue does not
                        // change the array held by the popped item.
                        pnValue = (byte[])pnData.Clone();                        
                    }
                }
            }
            if (nErrorCode != 0) {
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetBinary = {0}", new object[] { nErrorCode });
            }
            else {
                WriteStateLog("LXGemProc", "Success to get GetBinary = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the oldest item for nObjectID and converts its byte flags to bools. The error codes
        /// are the same as for GetBinaryItem, with BOOL as the expected type.
        /// </summary>
        public long GetBoolItem(long nObjectID, ref bool[] pnValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            byte[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetBool", });

                nErrorCode = -10008;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetBool" });

                nErrorCode = -10008;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Items of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetBool" });

                nErrorCode = -10015;
            }
            else {
                pcItem = new LComplex();
                // As in the other getters, a mismatched item is consumed by this Pop.
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.BOOL ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetBool" });

                    nErrorCode = -10016;
                }
                else {
                    pnData = pcItem.GetBoolArrayValue();
                    // An empty or null flag array returns 0 and leaves pnValue unchanged,
                    // including a null pnValue.
                    if (pnData != null && pnData.Length > 0) {
                        // The caller's array is reused when it is at least as long as the data.
                        // Slots past pnData.Length keep their previous values. For example, a
                        // caller array of 5 with 3 flags leaves elements 3 and 4 untouched.
                        if (pnValue == null || pnValue.Length < pnData.Length) {
                            pnValue = new bool[pnData.Length];
                        }
                        for( int i = 0; i < pnData.Length; i++ ) {
                            // Any nonzero byte counts as true. For example, bytes {0, 1, 2} become
                            // {false, true, true}.
                            pnValue[i] = pnData[i] > 0 ? true : false;
                        }
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog( (int)nErrorCode, "LXGemProc","Fail to get GetBool = {0}", new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetBool = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the oldest item for nObjectID and returns its U1 bytes as a copy. It uses the same
        /// checks and codes as the other getters, with U1 as the expected type.
        /// </summary>
        public long GetUint1Item(long nObjectID, ref byte[] pnValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            byte[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetU1", });

                nErrorCode = -10008;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU1" });

                nErrorCode = -10008;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU1" });

                nErrorCode = -10015;
            }
            else {
                pcItem = new LComplex();
                // A mismatched item is consumed by this Pop, not left for another getter.
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.U1 ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetU1" });

                    nErrorCode = -10016;
                }
                else 
                {
                    pnData = pcItem.GetU1ArrayValue();
                    // An empty or null payload still returns 0 and leaves pnValue unchanged.
                    if( pnData != null && pnData.Length > 0) {
                        pnValue = (byte[])pnData.Clone();                        
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetU1 = {0}", new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetU1 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the oldest item for nObjectID and returns a copy of its U2 values. A non-U2 item is
        /// removed and reported as -10016.
        /// </summary>
        public long GetUint2Item(long nObjectID, ref UInt16[] pnValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            ushort[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetU2", });

                nErrorCode = -10008;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU2" });

                nErrorCode = -10008;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU2" });

                nErrorCode = -10015;
            }
            else {
                pcItem = new LComplex();
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.U2 ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetU2" });

                    nErrorCode = -10016;
                }
                else {
                    pnData = pcItem.GetU2ArrayValue();
                    // An empty or null payload leaves pnValue unchanged while still returning 0.
                    if (pnData != null && pnData.Length > 0) {
                        pnValue = (ushort[])pnData.Clone();                        
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetU2 = {0}",  new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetU2 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the oldest item for nObjectID and returns a copy of its U4 values. A non-U4 item is
        /// removed and reported as -10016.
        /// </summary>
        public long GetUint4Item(long nObjectID, ref UInt32[] prValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            uint[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetU4", });

                nErrorCode = -10008;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU4" });

                nErrorCode = -10008;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU4" });

                nErrorCode = -10015;
            }
            else {
                pcItem = new LComplex();
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.U4 ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetU4" });

                    nErrorCode = -10016;
                }
                else {
                    pnData = pcItem.GetU4ArrayValue();
                    // An empty or null payload leaves prValue unchanged while still returning 0.
                    if (pnData != null && pnData.Length > 0) {
                        prValue = (uint[])pnData.Clone();
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetU4 = {0}", new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetU4 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

        /// <summary>
        /// Pops the oldest item for nObjectID and returns a copy of its U8 values. A non-U8 item is
        /// removed and reported as -10016.
        /// </summary>
        public long GetUint8Item(long nObjectID, ref UInt64[] prValue)
        {
            long nErrorCode = 0;
            int nCount = 0;
            LComplexQueue pcConQueue = null;
            LComplex pcItem = null;
            ulong[] pnData;

            if( GetXGemState() != _eXGemState.XGemState_Execute ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Now disconnected with XGem.(Func:{0}).", new object[] { "GetU8", });

                nErrorCode = -10008;
            }
            else if( (pcConQueue = m_pComplexList.GetObjectById( nObjectID )) == null ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU8" });

                nErrorCode = -10008;
            }
            else if( ( nCount = pcConQueue.GetCount() ) <= 0 ) {
                WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] ItemArray of ObjectID({0}) can't founded.(Func:{1}).", new object[] { nObjectID, "GetU8" });

                nErrorCode = -10015;
            }
            else {
                pcItem = new LComplex();
                pcConQueue.Pop( ref pcItem );

                if( pcItem.GetMethodType() != _MethodType.U8 ) {
                    WriteErrorLog( (int)nErrorCode, "LXGemProc","[Error] Item Type of ObjectID({0}) is mismatch.(Func:{1}).", new object[] { nObjectID, "GetU8" });

                    nErrorCode = -10016;
                }
                else {
                    pnData = pcItem.GetU8ArrayValue();
                    // An empty or null payload leaves prValue unchanged while still returning 0.
                    if (pnData != null && pnData.Length > 0) {
                        prValue = (ulong[])pnData.Clone();                        
                    }
                }
            }
            if( nErrorCode != 0){
                WriteErrorLog((int)nErrorCode, "LXGemProc", "Fail to get GetU8 = {0}", new object[] { nErrorCode });
            }
            else{
                WriteStateLog( "LXGemProc","Success to get GetU8 = {0}", new object[] { nErrorCode });
            }
            return nErrorCode;
        }

#endregion
    }
}
