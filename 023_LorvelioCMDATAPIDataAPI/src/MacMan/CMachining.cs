/*
 * Holds one machining record as plain properties: a work count, three long time values, the main
 * program's file name and name, and the start date and time as text. Each property is read and
 * written through its own field, with no checks or conversion.
 */
namespace Lorvelio.CMDATAPI.DataAPI.MacMan
{
	public class CMachining
	{
		public CMachining()
		{
		}

		public int NumberOfWork
		{
			get
			{
				return this.m_intNumberOfWork;
			}
			set
			{
				this.m_intNumberOfWork = value;
			}
		}

		public long RunningTime
		{
			get
			{
				return this.m_intRunningTime;
			}
			set
			{
				this.m_intRunningTime = value;
			}
		}

		public long OperatingTime
		{
			get
			{
				return this.m_intOperatingTime;
			}
			set
			{
				this.m_intOperatingTime = value;
			}
		}

		public long CuttingTime
		{
			get
			{
				return this.m_intCuttingTime;
			}
			set
			{
				this.m_intCuttingTime = value;
			}
		}

		public string MainProgramFileName
		{
			get
			{
				return this.m_strMainProgramFileName;
			}
			set
			{
				this.m_strMainProgramFileName = value;
			}
		}

		public string MainProgramName
		{
			get
			{
				return this.m_strMainProgramName;
			}
			set
			{
				this.m_strMainProgramName = value;
			}
		}

		/// <summary>
		/// StartDate and StartTime keep whatever text the setter was given, in that same format.
		/// </summary>
		public string StartDate
		{
			get
			{
				return this.m_strStartDate;
			}
			set
			{
				this.m_strStartDate = value;
			}
		}

		public string StartTime
		{
			get
			{
				return this.m_strStartTime;
			}
			set
			{
				this.m_strStartTime = value;
			}
		}

		private int m_intNumberOfWork;

		private long m_intRunningTime;

		private long m_intOperatingTime;

		private long m_intCuttingTime;

		private string m_strMainProgramFileName;

		private string m_strMainProgramName;

		private string m_strStartDate;

		private string m_strStartTime;
	}
}
