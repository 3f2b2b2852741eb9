/*
 * Holds one alarm read from the controller. CMachine.GetCurrentAlarm builds it, and each property
 * reads or writes its own backing field.
 */
using Lorvelio.CMDATAPI.Enumerations;

namespace Lorvelio.CMDATAPI.DataAPI
{
	public class CCurrentAlarm
	{
		/// <summary>
		/// string.Copy throws ArgumentNullException on a null argument, so all four texts must be
		/// non-null. The number, level and object are stored as given.
		/// </summary>
		public CCurrentAlarm(int intAlarmNumber, OSPAlarmLevelEnum enAlarmLevel, int intAlarmObject, string strAlarmCode, string strAlarmMessage, string strObjectMessage, string strAlarmCharacterString)
		{
			this.m_intAlarmNumber = intAlarmNumber;
			this.m_enAlarmLevel = enAlarmLevel;
			this.m_intAlarmObject = intAlarmObject;
			this.m_strAlarmCode = string.Copy(strAlarmCode);
			this.m_strAlarmMessage = string.Copy(strAlarmMessage);
			this.m_strObjectMessage = string.Copy(strObjectMessage);
			this.m_strAlarmCharacterString = string.Copy(strAlarmCharacterString);
		}

		public int AlarmNumber
		{
			get
			{
				return this.m_intAlarmNumber;
			}
			set
			{
				this.m_intAlarmNumber = value;
			}
		}

		public OSPAlarmLevelEnum AlarmLevel
		{
			get
			{
				return this.m_enAlarmLevel;
			}
			set
			{
				this.m_enAlarmLevel = value;
			}
		}

		/// <summary>
		/// Setters assign the new reference directly, without the copy the constructor makes.
		/// </summary>
		public string AlarmCode
		{
			get
			{
				return this.m_strAlarmCode;
			}
			set
			{
				this.m_strAlarmCode = value;
			}
		}

		/// <summary>
		/// ObjectNumber is backed by m_intAlarmObject, which the constructor fills from its
		/// intAlarmObject argument.
		/// </summary>
		public int ObjectNumber
		{
			get
			{
				return this.m_intAlarmObject;
			}
			set
			{
				this.m_intAlarmObject = value;
			}
		}

		public string AlarmMessage
		{
			get
			{
				return this.m_strAlarmMessage;
			}
			set
			{
				this.m_strAlarmMessage = value;
			}
		}

		public string ObjectMessage
		{
			get
			{
				return this.m_strObjectMessage;
			}
			set
			{
				this.m_strObjectMessage = value;
			}
		}

		public string AlarmCharacterString
		{
			get
			{
				return this.m_strAlarmCharacterString;
			}
			set
			{
				this.m_strAlarmCharacterString = value;
			}
		}

		private int m_intAlarmNumber;

		/// <summary>
		/// The level is whatever OSPAlarmLevelEnum value the constructor or setter was given, and
		/// nothing here checks it.
		/// </summary>
		private OSPAlarmLevelEnum m_enAlarmLevel;

		private string m_strAlarmCode;

		private int m_intAlarmObject;

		private string m_strAlarmMessage;

		private string m_strObjectMessage;

		private string m_strAlarmCharacterString;
	}
}
