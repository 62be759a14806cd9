// Stand-in for the GEM engine process: what it keeps and how it answers each message the library
// sends, one table entry per message name (bodies as LEncodeManager, LEnCms, LEnhancedProcessJob,
// LEnCj, LEnCjSts, LEnSts and LEnEpt build them; answers as LRecvDataManager and the decoders read
// them). A name without an entry is only printed.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using static GemEngine.Item;

namespace GemEngine
{
    public partial class Engine
    {
        // GEM: communication state (1 disabled, 2 enabled) and control state (1 equipment offline,
        // 3 host offline, 4 online local, 5 online remote).
        private long m_commState = 1, m_controlState = 1;
        private readonly Dictionary<string, string> m_params = new Dictionary<string, string>();
        private readonly Dictionary<long, Item> m_vars = new Dictionary<long, Item>();
        private readonly Dictionary<string, string> m_varNames = new Dictionary<string, string>();
        private readonly Dictionary<long, string> m_ecvs = new Dictionary<long, string>();
        private readonly Dictionary<string, Item> m_specific = new Dictionary<string, Item>();
        private readonly Dictionary<long, long> m_eventEnable = new Dictionary<long, long>(), m_alarmEnable = new Dictionary<long, long>();
        private readonly Dictionary<long, long> m_alarms = new Dictionary<long, long>();
        // Recipes by PPID: the body (B), the formatted body (GEMReqPPFmtSend form), the enhanced one.
        private readonly Dictionary<string, Item> m_recipes = new Dictionary<string, Item>(), m_fmtRecipes = new Dictionary<string, Item>(),
                                                  m_enhancedRecipes = new Dictionary<string, Item>();
        // Load ports: transfer, access mode, reservation, association state (-1 not yet known).
        private static readonly string[] s_portEvents = { "CMSTransferStateChanged", "CMSAccessModeStateChanged", "CMSReservationStateChanged", "CMSAssociationStateChanged" };
        private readonly Dictionary<string, long[]> m_ports = new Dictionary<string, long[]>();
        // Records in the form of the GetAll replies: carriers (CMSSetCarrierInfo body), process jobs
        // L[7], control jobs (CJSetJobInfo body), substrates (STSSetSubstrateInfo body, keyed by item 1).
        private readonly List<Item> m_carriers = new List<Item>(), m_pjobs = new List<Item>(), m_cjobs = new List<Item>(), m_substs = new List<Item>();
        private readonly Dictionary<string, string> m_batchLocs = new Dictionary<string, string>();
        // Substrate ID -> ID read (STSSetSubstrateID); carrier ID -> substrate count (CMSSetSubstrateCount).
        private readonly Dictionary<string, string> m_acquiredIds = new Dictionary<string, string>();
        private readonly Dictionary<string, long> m_substCounts = new Dictionary<string, long>();
        // Messages typed on the standard input, by id, for the library's answers.
        private readonly Dictionary<int, Msg> m_pending = new Dictionary<int, Msg>();

        // Control job command (1 start, 2 pause, 3 resume, 4 cancel, 5 deselect, 6 stop, 7 abort) ->
        // state (0 queued, 1 selected, 3 executing, 4 paused, 5 completed, 6 canceled).
        private static readonly Dictionary<long, long> s_cjStates = new Dictionary<long, long> { { 1, 3 }, { 2, 4 }, { 3, 3 }, { 4, 6 }, { 5, 0 }, { 6, 5 }, { 7, 5 } };
        private static readonly string[] s_stsEvents = { "STSTransportStateChanged", "STSProcessingStateChanged", "STSReadingStateChanged" };

        private void On(string sName, Action<Msg> handler)
        {
            m_handlers[sName] = handler;
        }

        /// <summary>
        /// A request answered by the event of the same name with Rsp for Req, carrying the first
        /// nValues values of the request (U2 as U1) and the result 0; then what follows from it.
        /// </summary>
        private void Req(string sName, int nValues, Action<Msg> then = null)
        {
            On(sName, m =>
            {
                List<Item> values = (m.B.Fmt == Format.L ? m.B.Items : new List<Item> { m.B }).Take(nValues)
                                    .Select(i => i.Fmt == Format.U2 ? U1(i.N()) : i).ToList();
                values.Add(I4(0));
                Event(sName.Replace("Req", "Rsp"), values.ToArray());
                if (then != null) then(m);
            });
        }

        private void MakeHandlers()
        {
            // Connect-time requests: the parameters, no file-memory variables, then Execute and the
            // GEM states. GEMGetLicense gets no answer.
            On("GEMGetParam", m => Reply(m, 0, L(m_params.Select(p => L(A(p.Key), A(p.Value))))));
            On("GEMGetAttributeV", m =>
            {
                Reply(m, 0, L());
                Event("XGEMStateEvent", U1(4));
                Event("GEMCommStateChanged", U1(m_commState));
                Event("GEMControlStateChanged", U1(m_controlState));
            });

            // GEM
            On("GEMSetParam", m => m_params[m.B[0].Text] = m.B[1].Text);
            On("GEMGetParam2", m =>
            {
                string v;
                if (m_params.TryGetValue(m.B.Text, out v)) Reply(m, 0, L(A(v)));
                else Reply(m, FAIL);
            });
            On("GEMSetEstablish", m => SetState(ref m_commState, m.B.N() != 0 ? 2 : 1, "GEMCommStateChanged"));
            On("GEMReqControlState", m => SetState(ref m_controlState, m.B.N(), "GEMControlStateChanged"));
            On("GEMSetVariable", m => m.B.Items.ForEach(p => m_vars[p[0].N()] = p[1]));
            On("GEMSetEventEx", m => m.B[1].Items.ForEach(p => m_vars[p[0].N()] = p[1]));
            On("GEMSetVariables", m => m_vars[m.B[0].N()] = m.B[1]);
            On("GEMSetVarName", m => m.B.Items.ForEach(p => m_varNames[p[0].Text] = p[1].Text));
            On("GEMGetVariable", m => Reply(m, 0, L(L(m.B.Items.Select(i => A(m_vars.TryGetValue(i.N(), out Item v) ? v.Text : ""))))));
            On("GEMGetVarName", m => Reply(m, 0, L(L(m.B.Items.Select(i => A(m_varNames.TryGetValue(i.Text, out string v) ? v : ""))))));
            On("GEMGetVariables", m => Reply(m, 0, m_vars.TryGetValue(m.B.N(), out Item v) ? L(v.Norm()) : L()));
            On("GEMSetSpecificMessage", m => { m_specific[m.B[0].Text] = m.B[1]; Reply(m, 0); });
            On("GEMGetSpecificMessage", m => Reply(m, 0, m_specific.TryGetValue(m.B[0].Text, out Item v) ? L(v.Norm()) : L()));
            On("GEMSetEventEnable", m => { SetEnable(m_eventEnable, m.B); Reply(m, 0); });
            On("GEMSetAlarmEnable", m => { SetEnable(m_alarmEnable, m.B); Reply(m, 0); });
            On("GEMGetEventEnable", m => Reply(m, 0, L(I4(m.B.Items.Select(i => Enabled(m_eventEnable, i.N())).ToArray()))));
            On("GEMGetAlarmEnable", m => Reply(m, 0, L(I4(m.B.Items.Select(i => Enabled(m_alarmEnable, i.N())).ToArray()))));
            On("GEMSetAlarm", m => m_alarms[m.B[0].N()] = m.B[1].N());
            // ALCD: bit 8 set while the alarm is set.
            On("GEMGetAlarmInfo", m => Reply(m, 0, L(I4(m.B.Items.Select(i => m_alarms.TryGetValue(i.N(), out long s) && s != 0 ? 128L : 0L).ToArray()),
                                                     Blank(m.B.Count))));
            On("GEMGetSVInfo", m => Reply(m, 0, L(Blank(m.B.Count), Blank(m.B.Count))));
            On("GEMGetECVInfo", m => Reply(m, 0, L(Blank(m.B.Count), L(m.B.Items.Select(i => A(m_ecvs.TryGetValue(i.N(), out string v) ? v : ""))),
                                                   Blank(m.B.Count), Blank(m.B.Count), Blank(m.B.Count))));
            On("GEMSetECVChanged", m => m.B.Items.ForEach(p => m_ecvs[p[0].N()] = p[1].Text));
            On("GEMReqAllECInfo", m => Event("GEMRspAllECInfo", I4(m_ecvs.Keys.ToArray()), Blank(m_ecvs.Count), L(m_ecvs.Values.Select(A)),
                                             L(m_ecvs.Values.Select(A)), Blank(m_ecvs.Count), Blank(m_ecvs.Count), Blank(m_ecvs.Count)));
            On("GEMReqStartPolling", m => Reply(m, 0));
            On("GEMReqStopPolling", m => Reply(m, 0));
            // This stub answers at once with its own local clock, in the 16-character SECS-II time
            // form; in GEM this request is S2F17 to the host, and the date and time come from the
            // host's S2F18.
            On("GEMReqGetDateTime", m => Event("GEMRspGetDateTime", A(DateTime.Now.ToString("yyyyMMddHHmmssff"))));
            // This stub echoes the request's values back by itself; in GEM a loopback goes out to
            // the host as S2F25 and the values come back in the host's S2F26.
            On("GEMReqLoopback", m => Event("GEMRspLoopback", I4(m.B.Ns)));
            // The library's answers to host requests typed on the standard input.
            On("GEMRspOnline", m => { Msg r = Pending(m); if (r != null && m.Value == 0) SetState(ref m_controlState, r.B[1].N(), "GEMControlStateChanged"); });
            On("GEMRspOffline", m => { Msg r = Pending(m); if (r != null && m.Value == 0) SetState(ref m_controlState, r.B[1].N(), "GEMControlStateChanged"); });
            On("GEMRspChangeECV", m =>
            {
                Msg r = Pending(m);
                if (r == null || m.B.N() != 0) return;
                for (int i = 0; i < r.B[0].Count; i++) m_ecvs[r.B[0].N(i)] = r.B[1][i].Text;
                Event("GEMECVChanged", r.B[0], r.B[1]);
            });

            // Recipes
            On("GEMSetPPChanged", m => { if (m.B[0].N() == 3) m_recipes.Remove(m.B[1].Text); else m_recipes[m.B[1].Text] = m.B[2]; });
            // This stub keeps the body in its own table and reports result 0 itself; in GEM the
            // recipe goes to the host in S7F3, and the result is the acknowledge code of the
            // host's S7F4.
            On("GEMReqPPSend", m => { m_recipes[m.B[0].Text] = m.B[1]; Event("GEMRspPPSend", m.B[0], I4(0)); });
            // This stub returns its own kept copy, or an empty U1 body for an unknown PPID; in GEM
            // the program is requested from the host with S7F5, and the answer is the host's S7F6.
            On("GEMReqPP", m => Event("GEMRspPP", m.B, (m_recipes.TryGetValue(m.B.Text, out Item v) ? v : U1()).Norm()));
            // This stub grants every load inquiry with 0; in GEM the inquiry is S7F1 to the host,
            // and the grant code is the host's S7F2 answer, which can refuse.
            On("GEMReqPPLoadInquire", m => Event("GEMRspPPLoadInquire", m.B[0], I4(0)));
            On("GEMReqPPSendEx", m =>
            {
                string sPath = m.B[1].Text;
                if (File.Exists(sPath)) m_recipes[m.B[0].Text] = U1(File.ReadAllBytes(sPath).Select(b => (long)b).ToArray());
                Event("GEMRspPPSendEx", m.B[0], m.B[1], I4(0));
            });
            On("GEMReqPPEx", m =>
            {
                if (m_recipes.TryGetValue(m.B[0].Text, out Item v)) File.WriteAllBytes(m.B[1].Text, v.Raw);
                Event("GEMRspPPEx", m.B[0], m.B[1]);
            });
            // Formatted recipes are kept as GEMReqPPFmtSend sends them: L[4] { PPID, MDLN, SOFTREV,
            // L[n] { L[2] { CCODE, L[k] { L[2] { name, value } } } } }.
            On("GEMReqPPFmtSend", m => { m_fmtRecipes[m.B[0].Text] = m.B; Event("GEMRspPPFmtSend", m.B[0], I4(0)); });
            On("GEMSetPPFmtChanged", m =>
            {
                if (m.B[0].N() == 3) m_fmtRecipes.Remove(m.B[1].Text);
                else m_fmtRecipes[m.B[1].Text] = L(m.B[1], m.B[2], m.B[3], L(m.B[4].Items.Select(c => L(c[0], L(c[1].Items.Select(p => L(p, A(""))))))));
            });
            On("GEMReqPPFmt", m => PPFmt(m.B.Text));
            On("GEMReqPPFmtVerification", m => Event("GEMRspPPFmtVerification", m.B[0], I4(0)));
            On("GEMReqEnhancedPPSend", m => { m_enhancedRecipes[m.B[1].Text] = m.B; Event("GEMRspEnhancedPPSend", m.B[1], I4(0)); });
            On("GEMReqEnhancedPP", m =>
            {
                Item r;
                bool fKept = m_enhancedRecipes.TryGetValue(m.B.Text, out r);
                string sPath = fKept ? r[0].Text : "";
                Event("GEMRspEnhancedPP", I4(fKept ? 0 : 1), A(sPath), m.B, I4(File.Exists(sPath) ? new FileInfo(sPath).Length : 0), A(fKept ? r[2].Text : ""));
            });

            // CMS
            On("CMSSetCarrierInfo", m => Put(m_carriers, m.B, 0));
            On("CMSDelCarrierInfo", m => Delete(m_carriers, m.B.Text, 0, "CMSCarrierDeleted"));
            On("CMSDelAllCarrierInfo", m => DeleteAll(m_carriers, 0, "CMSCarrierDeleted"));
            On("CMSGetAllCarrierInfo", m => Reply(m, 0, L(m_carriers)));
            On("CMSSetCarrierID", m => Carrier(m.B[1].Text, m.B[0].Text));
            On("CMSSetCarrierLocationInfo", m => Carrier(m.B[1].Text, m.B[0].Text));
            On("CMSSetSlotMap", m => Carrier(m.B[2].Text, m.B[0].Text).Items[5] = m.B[1]);
            On("CMSSetCarrierIDStatus", m => CarrierState(m.B[0].Text, 2, m.B[1].N(), "CMSCarrierIDStatusChanged"));
            On("CMSSetSlotMapStatus", m => CarrierState(m.B[0].Text, 3, m.B[1].N(), "CMSSlotMapStatusChanged"));
            On("CMSSetCarrierAccessing", m => { Carrier(m.B[2].Text, m.B[0].Text); CarrierState(m.B[2].Text, 4, m.B[1].N(), "CMSCarrierAccessStatusChanged"); });
            On("CMSSetUsage", m => { Carrier(m.B[0].Text).Items[6] = m.B[1]; Event("CMSUsageChanged", m.B[0], m.B[1]); });
            On("CMSSetSubstrateCount", m => { m_substCounts[m.B[0].Text] = m.B[1].N(); Event("CMSSubstrateCountChanged", m.B[0], I4(m.B[1].N())); });
            On("CMSSetLPInfo", m => { for (int i = 0; i < 4; i++) PortState(m.B[0].Text, i, m.B[i + 1].N()); });
            On("CMSSetReadyToLoad", m => PortState(m.B.Text, 0, 2));
            On("CMSSetReadyToUnload", m => PortState(m.B.Text, 0, 3));
            On("CMSSetCarrierMovement", m => { Carrier(m.B[1].Text, m.B[0].Text); PortState(m.B[0].Text, 0, 1); });
            Req("CMSReqBind", 2, m => { Carrier(m.B[1].Text, m.B[0].Text).Items[5] = m.B[2]; PortState(m.B[0].Text, 2, 1); PortState(m.B[0].Text, 3, 1); });
            Req("CMSReqCancelBind", 2, m => { Delete(m_carriers, m.B[1].Text, 0, "CMSCarrierDeleted"); PortState(m.B[0].Text, 2, 0); PortState(m.B[0].Text, 3, 0); });
            Req("CMSReqCancelCarrier", 2);
            Req("CMSReqCarrierIn", 2);
            Req("CMSReqCarrierOut", 2);
            Req("CMSReqCarrierReCreate", 2, m => Event("CMSCarrierReCreated", m.B[0], m.B[1]));
            Req("CMSReqChangeAccess", 2, m => PortState(m.B[1].Text, 1, m.B[0].N()));
            Req("CMSReqChangeServiceStatus", 2, m => PortState(m.B[0].Text, 0, m.B[1].N() == 0 ? 0 : 100));
            On("CMSReqProceedCarrier", m =>
            {
                Item r = Carrier(m.B[1].Text, m.B[0].Text), contents = m.B[4];
                r.Items[5] = m.B[2];
                r.Items[6] = m.B[3];
                r.Items[7] = contents;
                Event("CMSRspProceedCarrier", m.B[0], m.B[1], L(contents.Items.Select(c => c[0])), L(contents.Items.Select(c => c[1])), m.B[3], I4(0));
            });

            // PJ
            On("PJSetJobInfo", m => Put(m_pjobs, PjRecord(m.B), 0));
            On("PJSetState", m => JobState(m_pjobs, m.B[0].Text, m.B[1].N(), "PJStateChanged"));
            On("PJSettingUpStart", m => JobState(m_pjobs, m.B.Text, 1, "PJStateChanged"));
            // Setting up done: processing when the job starts by itself, else waiting for start.
            On("PJSettingUpCompt", m => JobState(m_pjobs, m.B.Text, (Find(m_pjobs, m.B.Text, 0)?[3].N() ?? 0) != 0 ? 3 : 2, "PJStateChanged"));
            On("PJDelJobInfo", m => Delete(m_pjobs, m.B.Text, 0, "PJDeleted"));
            On("PJDelAllJobInfo", m => DeleteAll(m_pjobs, 0, "PJDeleted"));
            On("PJGetAllJobInfo", m => Reply(m, 0, L(m_pjobs)));
            Req("PJReqCreate", 1, m => { Item r = PjRecord(m.B); Put(m_pjobs, r, 0); Event("PJCreated", PjValues(r)); });
            Req("PJReqCommand", 2);
            On("PJReqGetJob", m => Event("PJRspGetJob", PjValues(Find(m_pjobs, m.B.Text, 0) ??
                                         PjRecord(L(m.B, U1(0), U1(0), U1(0), L(), L(U1(0), A(""), L()))))));
            On("PJReqGetAllJobID", m => Event("PJRspGetAllJobID", L(m_pjobs.Select(r => r[0]))));

            // CJ
            On("CJSetJobInfo", m => Put(m_cjobs, m.B, 0));
            On("CJDelJobInfo", m => Delete(m_cjobs, m.B.Text, 0, "CJDeleted"));
            On("CJDelAllJobInfo", m => DeleteAll(m_cjobs, 0, "CJDeleted"));
            On("CJGetAllJobInfo", m => Reply(m, 0, L(m_cjobs)));
            Req("CJReqCreate", 1, m => { Put(m_cjobs, L(m.B[0], U1(0), m.B[1], m.B[2]), 0); Event("CJCreated", m.B[0], m.B[1], m.B[2]); });
            Req("CJReqSelect", 1, m => JobState(m_cjobs, m.B.Text, 1, "CJStateChanged"));
            Req("CJReqCommand", 2, m =>
            {
                long nState;
                if (m.B[1].N() == 8) HeadOfQueue(m.B[0].Text);
                else if (s_cjStates.TryGetValue(m.B[1].N(), out nState)) JobState(m_cjobs, m.B[0].Text, nState, "CJStateChanged");
            });
            Req("CJReqHOQJob", 1, m => HeadOfQueue(m.B.Text));
            On("CJGetHOQJob", m => Event("CJGetHOQJob", A(m_cjobs.Count > 0 ? m_cjobs[0][0].Text : "")));
            On("CJReqGetJob", m =>
            {
                Item r = Find(m_cjobs, m.B.Text, 0);
                Event("CJRspGetJob", m.B, r != null ? r[2] : U1(0), r != null ? r[3] : L(), I4(r != null ? 0 : 1));
            });
            On("CJReqGetAllJobID", m => Event("CJRspGetAllJobID", L(m_cjobs.Select(r => r[0]))));

            // STS
            On("STSSetSubstrateInfo", m => Put(m_substs, m.B, 1));
            On("STSSetSubstLocationInfo", m => SubstLocation(m.B[1].Text, m.B[0].Text));
            On("STSSetBatchLocationInfo", m => { m_batchLocs[m.B[1].Text] = m.B[0].Text; Event("STSBatchLocStateChanged", m.B[0], U1(1)); });
            On("STSSetTransport", m => SubstState(m.B[0].Text, m.B[1].Text, 2, m.B[2].N()));
            On("STSSetProcessing", m => SubstState(m.B[0].Text, m.B[1].Text, 3, m.B[2].N()));
            On("STSSetBatchTransport", m => m.B[0].Items.ForEach(p => SubstState(p[0].Text, p[1].Text, 2, m.B[1].N())));
            On("STSSetBatchProcessing", m => m.B[0].Items.ForEach(p => SubstState(p[0].Text, p[1].Text, 3, m.B[1].N())));
            // Reading state: 2 confirmed when the ID read is the one kept, else 3 failed.
            On("STSSetSubstrateID", m =>
            {
                bool fOk = m.B[3].N() == 0 && m.B[2].Text == m.B[1].Text;
                m_acquiredIds[m.B[1].Text] = m.B[2].Text;
                SubstState(m.B[0].Text, m.B[1].Text, 4, fOk ? 2 : 3);
                if (fOk) Event("STSConfirmSucceeded", m.B[0], m.B[1], m.B[2]);
                else Event("STSConfirmFailed", m.B[0], m.B[1]);
            });
            On("STSDelSubstrateInfo", m => Delete(m_substs, m.B.Text, 1, "STSSubstrateDeleted"));
            On("STSDelAllSubstrateInfo", m => DeleteAll(m_substs, 1, "STSSubstrateDeleted"));
            On("STSGetAllSubstrateInfo", m => Reply(m, 0, L(m_substs)));
            Req("STSReqCreateSubstrate", 2, m => { Put(m_substs, L(m.B[0], m.B[1], U1(0), U1(0), U1(0)), 1); Event("STSSubstrateCreated", m.B[0], m.B[1], U1(0), U1(0), U1(0)); });
            Req("STSReqCancelSubstrate", 2);
            Req("STSReqDeleteSubstrate", 2, m => Delete(m_substs, m.B[1].Text, 1, "STSSubstrateDeleted"));
            Req("STSReqProceedWithSubstrate", 3);

            // EPT, GEM objects
            On("EPTSetModuleState", m => Event("EPTStateChanged", m.B[0], m.B[1], m.B[2]));
            On("EPTSetEquipmentState", m => Event("EPTStateChanged", A(""), m.B[0], A("")));
            On("GetGEMObject", m =>
            {
                Item[] attributes = Attributes(m.B[0].Text, m.B[1].Text);
                if (attributes == null) Reply(m, FAIL);
                else Reply(m, 0, L(attributes));
            });
        }

        //------------------------------------------------------------------
        // Helpers
        //------------------------------------------------------------------

        private static Item Blank(int nCount)
        {
            return L(Enumerable.Repeat(A(""), nCount));
        }

        private void SetState(ref long nState, long nNew, string sEvent)
        {
            nState = nNew;
            Event(sEvent, U1(nNew));
        }

        /// <summary>The typed request that the library's answer m (same id) answers.</summary>
        private Msg Pending(Msg m)
        {
            Msg r;
            if (!m_pending.TryGetValue(m.Id, out r) || r.Name != m.Name.Replace("Rsp", "Req")) return null;
            m_pending.Remove(m.Id);
            return r;
        }

        /// <summary>L[2] { U1 enable, L[n] of IDs }; no IDs: all of them.</summary>
        private static void SetEnable(Dictionary<long, long> enables, Item b)
        {
            if (b[1].Count == 0) enables.Clear();
            foreach (Item id in b[1].Count == 0 ? new List<Item> { I4(-1) } : b[1].Items) enables[id.N()] = b[0].N();
        }

        private static long Enabled(Dictionary<long, long> enables, long nId)
        {
            long n;
            return enables.TryGetValue(nId, out n) || enables.TryGetValue(-1, out n) ? n : 1;
        }

        private static Item Find(List<Item> table, string sId, int nKey)
        {
            return table.FirstOrDefault(r => r[nKey].Text == sId);
        }

        private static void Put(List<Item> table, Item record, int nKey)
        {
            int i = table.FindIndex(r => r[nKey].Text == record[nKey].Text);
            if (i < 0) table.Add(record);
            else table[i] = record;
        }

        private void Delete(List<Item> table, string sId, int nKey, string sEvent)
        {
            // A substrate's batch location and read ID go with it.
            if (table == m_substs) { m_batchLocs.Remove(sId); m_acquiredIds.Remove(sId); }
            if (table.RemoveAll(r => r[nKey].Text == sId) == 0) return;
            // The decoder of STSSubstrateDeleted reads a bare ASCII item.
            if (sEvent == "STSSubstrateDeleted") Send(sEvent, XSecsMsg_C40_02.XSecsMsgType.XSMTYPE_NOTIFY, 0, 0, A(sId));
            else Event(sEvent, A(sId));
        }

        private void DeleteAll(List<Item> table, int nKey, string sEvent)
        {
            foreach (string sId in table.Select(r => r[nKey].Text).ToList()) Delete(table, sId, nKey, sEvent);
        }

        private void JobState(List<Item> table, string sId, long nState, string sEvent)
        {
            Item r = Find(table, sId, 0);
            if (r != null) r.Items[1] = U1(nState);
            Event(sEvent, A(sId), U1(nState));
        }

        private void HeadOfQueue(string sId)
        {
            Item r = Find(m_cjobs, sId, 0);
            if (r == null) return;
            m_cjobs.Remove(r);
            m_cjobs.Insert(0, r);
            Event("CJHOQJobChanged", A(sId));
        }

        /// <summary>The kept carrier sId (made when new), moved to sLocID when given.</summary>
        private Item Carrier(string sId, string sLocID = null)
        {
            Item r = Find(m_carriers, sId, 0);
            if (r == null) m_carriers.Add(r = L(A(sId), A(""), U1(0), U1(0), U1(0), A(""), A(""), L()));
            if (sLocID != null) r.Items[1] = A(sLocID);
            return r;
        }

        private void CarrierState(string sId, int nField, long nState, string sEvent)
        {
            Item r = Carrier(sId);
            r.Items[nField] = U1(nState);
            Event(sEvent, r[1], U1(nState), A(sId));
        }

        private void PortState(string sLocID, int nField, long nState)
        {
            long[] port;
            if (!m_ports.TryGetValue(sLocID, out port)) m_ports[sLocID] = port = new long[] { -1, -1, -1, -1 };
            if (port[nField] == nState) return;
            port[nField] = nState;
            Event(s_portEvents[nField], A(sLocID), U1(nState));
        }

        /// <summary>
        /// The PJGetAllJobInfo record of a PJSetJobInfo / PJReqCreate body: L[7] { ID, U1 state (the
        /// kept one, else 0), U1 format, U1 auto start, U1 order, materials, L[3] { U1 method,
        /// recipe, parameters } }.
        /// </summary>
        private Item PjRecord(Item b)
        {
            Item kept = Find(m_pjobs, b[0].Text, 0);
            return L(b[0], U1(kept != null ? kept[1].N() : 0), U1(b[1].N()), U1(b[2].N()), U1(b[3].N()), b[4],
                     L(U1(b[5][0].N()), b[5][1], b[5][2].Norm()));
        }

        /// <summary>The ten values of PJCreated / PJRspGetJob.</summary>
        private static Item[] PjValues(Item r)
        {
            Item materials = r[5], parameters = r[6][2];
            return new[] { r[0], r[2], r[3], r[4], L(materials.Items.Select(x => x[0])), L(materials.Items.Select(x => x[1])), r[6][0], r[6][1],
                           L(parameters.Items.Select(x => x[0])), L(parameters.Items.Select(x => A(x[1].Text))) };
        }

        private void PPFmt(string sPpid)
        {
            Item r;
            if (!m_fmtRecipes.TryGetValue(sPpid, out r)) r = L(A(sPpid), A(""), A(""), L());
            List<Item> parameters = r[3].Items.SelectMany(c => c[1].Items).ToList();
            Item[] values = { r[0], r[1], r[2], L(r[3].Items.Select(c => c[0])), I4(r[3].Items.Select(c => (long)c[1].Count).ToArray()),
                              L(parameters.Select(p => p[0])) };
            // With values: the event that carries them.
            if (parameters.Any(p => p[1].Text != "")) Event("GEMRspPPFmt2", values.Concat(new[] { L(parameters.Select(p => A(p[1].Text))) }).ToArray());
            else Event("GEMRspPPFmt", values);
        }

        private Item Subst(string sId, string sLocID)
        {
            Item r = Find(m_substs, sId, 1);
            if (r == null) m_substs.Add(r = L(A(sLocID), A(sId), U1(0), U1(0), U1(0)));
            return r;
        }

        private void SubstLocation(string sId, string sLocID)
        {
            Item r = Subst(sId, "");
            string sOld = r[0].Text;
            r.Items[0] = A(sLocID);
            if (sOld == sLocID) return;
            if (sOld != "") Event("STSSubstLocStateChanged", A(sOld), U1(0));
            Event("STSSubstLocStateChanged", A(sLocID), U1(1));
        }

        private void SubstState(string sLocID, string sId, int nField, long nState)
        {
            Item r = Subst(sId, sLocID);
            r.Items[0] = A(sLocID);
            r.Items[nField] = U1(nState);
            // The decoders of these three read the substrate ID first.
            Event(s_stsEvents[nField - 2], A(sId), A(sLocID), U1(nState));
        }

        /// <summary>GetGEMObject: the attributes of a kept object (null when there is none).</summary>
        private Item[] Attributes(string sType, string sId)
        {
            Func<string, Item, Item> at = (sName, value) => L(A(sName), value);
            Item r;
            if (sType == "Carrier" && (r = Find(m_carriers, sId, 0)) != null)
                return new[] { at("ObjID", r[0]), at("Capacity", U1(r[5].Text.Length)), at("CarrierIDStatus", r[2]), at("SlotMapStatus", r[3]),
                               at("CarrierAccessingStatus", r[4]), at("ContentMap", r[7]), at("LocationID", r[1]),
                               at("SlotMap", L(r[5].Text.Select(c => U1(c - '0')))),
                               at("SubstrateCount", U1(m_substCounts.TryGetValue(sId, out long nCount) ? nCount : r[7].Items.Count(c => c[1].Text != ""))),
                               at("Usage", r[6]) };
            if (sType == "ProcessJob" && (r = Find(m_pjobs, sId, 0)) != null)
                return new[] { at("ObjID", r[0]), at("PRJobState", r[1]), at("PRMtlType", r[2]), at("PRProcessStart", r[3]),
                               at("PRMtlNameList", L(r[5].Items.Select(x => L(x[0], L(Regex.Matches(x[1].Text, @"\d+").Cast<Match>().Select(d => U1(long.Parse(d.Value)))))))),
                               at("PRRecipeMethod", r[6][0]), at("RecID", r[6][1]),
                               at("RecVariableList", L(r[6][2].Items.Select(x => L(x[0], A(x[1].Text))))), at("PauseEvent", L()) };
            if (sType == "ControlJob" && (r = Find(m_cjobs, sId, 0)) != null)
                return new[] { at("ObjID", r[0]), at("State", r[1]), at("StartMethod", r[2]), at("CurrentPRJob", r[3]),
                               at("PRJobStatusList", L(r[3].Items.Select(p => L(p, U1(Find(m_pjobs, p.Text, 0)?[1].N() ?? 0))))),
                               // What no call sets: no plan, input carriers, output specs or pause events.
                               at("DataCollectionPlan", A("")), at("CarrierInputSpec", L()), at("MtrlOutSpec", L()), at("MtrlOutByStatus", L()),
                               at("PauseEvent", L()), at("ProcessingCtrlSpec", L(r[3].Items.Select(p => L(p, L(), L())))), at("ProcessOrderMgmt", U1(0)) };
            if (sType == "Substrate" && (r = Find(m_substs, sId, 1)) != null)
                return new[] { at("ObjID", r[1]), at("SubstLocID", r[0]), at("SubstState", r[2]), at("SubstProcState", r[3]), at("SubstIDStatus", r[4]),
                               at("BatchLocID", A(m_batchLocs.TryGetValue(sId, out string sBatch) ? sBatch : "")),
                               at("AcquiredID", A(m_acquiredIds.TryGetValue(sId, out string sRead) ? sRead : "")),
                               // What no call sets: lot, source and destination, history, position, type and usage.
                               at("LotID", A("")), at("MaterialStatus", U1(0)), at("SubstSource", A("")), at("SubstDestination", A("")),
                               at("SubstHistory", L()), at("SubstPosInBatch", U1(0)), at("SubstType", U1(0)), at("SubstUsage", U1(0)) };
            return null;
        }
    }
}
