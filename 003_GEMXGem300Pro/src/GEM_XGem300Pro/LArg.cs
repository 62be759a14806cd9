/*
 * LArg keeps an attribute name and an ordered list of values stored as strings: Int64 values go in
 * through ToString and come back through Global.Convert_long, and reads at or past the end give
 * null or 0. LDeEpt picks a handler by the message name in the header, reads the EPTStateChanged
 * items in order and passes them to XGem300ProNet.FireeEPTStateChanged.
 */
using System;
using System.Collections.Generic;

namespace GEM_XGem300Pro
{
	class LArg
	{
		// Summary:
		//     Creates an instance of this class.
		public LArg() { }

		List<string> m_vtData = new List<string>();
		string m_szAttriName;

		public void SetData(LArg o)
		{
			this.m_szAttriName = o.m_szAttriName;
			this.m_vtData.Clear();
			foreach (string str in o.m_vtData)
			{
				this.m_vtData.Add(str);
			}
		}

		public Int64 GetCountValues()
		{
			return (Int64)(m_vtData.Count);
		}

		public string GetAsciiByIn(Int64 nIndex)
		{
			string retVal = null;
			// Any index at or past Count returns null, so an empty list always yields null.
			int index = (int)nIndex;
			if (m_vtData.Count > 0 && m_vtData.Count > index)
			{
				retVal = m_vtData[index];
			}

			return retVal;
		}

		public Int64 GetValueByIn(Int64 nIndex)
		{
			Int64 retVal = 0;
			int index = (int)nIndex;
			if (m_vtData.Count > 0 && m_vtData.Count > index)
			{
				string val = m_vtData[index];
				retVal = Global.Convert_long(val, 0);
			}

			return retVal;
		}

		public void SetCountValues(Int64 nCount)
		{

		}

		public void SetAsciiBySingle(string sVal)
		{
			m_vtData.Add(sVal);
		}

		public void SetValueBySingle(Int64 nVal)
		{
			m_vtData.Add(nVal.ToString());
		}

		/// <summary>
		/// Inserts rather than overwrites: with [a, b], SetAsciiByIn(1, x) gives [a, x, b], and
		/// SetAsciiByIn(5, y) then appends, giving [a, x, b, y]. SetValueByIn behaves the same.
		/// </summary>
		public void SetAsciiByIn(Int64 nIndex, string sVal)
		{
			int index = (int)nIndex;
			if (m_vtData.Count > 0 && m_vtData.Count > index)
			{
				m_vtData.Insert(index, sVal);
			}
			else
			{
				m_vtData.Add(sVal);
			}
		}

		public void SetValueByIn(Int64 nIndex, Int64 nVal)
		{
			int index = (int)nIndex;
			if (m_vtData.Count > 0 && m_vtData.Count > index)
			{
				m_vtData.Insert(index, nVal.ToString());
			}
			else
			{
				m_vtData.Add(nVal.ToString());
			}
		}

		public string GetAttriName()
		{
			return m_szAttriName;
		}

		public void SetAttriName(string sVal)
		{
			m_szAttriName = sVal;
		}

		public Int64 GetSizeByIn(Int64 nIndex)
		{
			Int64 retVal = 0;
      int index = (int)nIndex;
      if (m_vtData.Count > 0 && m_vtData.Count > index)
      {
		  // Size is the stored string's length, so SetValueBySingle(123) reports 3; a null entry
		  // reports 0.
		  retVal = (m_vtData[index] == null) ? 0 : m_vtData[index].Length;
      }

      return retVal;
		}

		public static LArg operator +(LArg a, LArg b)
		{
			LArg terminal = new LArg();

			return terminal;
		}
	}

	class LDeEpt
	{
		public LDeEpt(XGem300ProNet pXGemCtrl, LXGemProc pXGemProc)
		{
			m_pXGemCtrl = pXGemCtrl;
			m_pXGemProc = pXGemProc;
		}
		public int RecvData(XSecsMsg_C40_02.XSecsMsg rcv_msg)
		{
			int RetSts = 0;
			string sMsgName;

			// Only EPTStateChanged is handled; any other name returns Global.EHI_INVALID_COMMAND
			// and the body is left unread.
			sMsgName = rcv_msg.GetMsgName4Header();
			if (sMsgName == "EPTStateChanged") RetSts = Recv_EPTStateChanged(rcv_msg);
			else RetSts = Global.EHI_INVALID_COMMAND;

			return RetSts;
		}
		public int Recv_EPTStateChanged(XSecsMsg_C40_02.XSecsMsg XSecsMsg)
		{
			int nRet = 0;

			int SecsItemLength = 0;
			byte[] DataArray = new byte[1];

			XSecsMsg.GetMsgId4Header();
			XSecsMsg.GetListItem(ref SecsItemLength);

			// Item 1 EPTTrackerID <ASCII>*
			string strPoint = "";
			string sout_EPTLocID = "";
			XSecsMsg.GetAsciiItem(ref strPoint, ref SecsItemLength);
			sout_EPTLocID = strPoint;

			// Item 2 State <U1>
			Int64 out_State = 0;
			// Only DataArray[0] is used, so the state is 0 to 255 once widened to Int64.
			XSecsMsg.GetU1Item(DataArray, ref SecsItemLength);
			out_State = DataArray[0];

			// Item 3 TaskName <ASCII>*
			string sout_TaskName = "";
			XSecsMsg.GetAsciiItem(ref strPoint, ref SecsItemLength);
			sout_TaskName = strPoint;

			m_pXGemCtrl.FireeEPTStateChanged(sout_EPTLocID, out_State, sout_TaskName);

			return nRet;
		}

		LXGemProc m_pXGemProc;
		XGem300ProNet m_pXGemCtrl;
	}
}
