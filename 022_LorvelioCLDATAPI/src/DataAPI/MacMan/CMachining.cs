namespace Lorvelio.CLDATAPI.DataAPI.MacMan
{
    /// <summary>
    /// Plain data holder for one machining history entry. It does no locking and no validation.
    /// </summary>
    public class CMachining
    {
        //'local variable(s) to hold property value(s)
 	private int m_intNumberOf;
        /// <summary>
        /// The three times are HHMMSS packed into a long. For example, 1 h 2 min 3 s is 10203, not
        /// a count of seconds.
        /// </summary>
        private long m_lngRunningTime;
        private long m_lngOperatingTime;
        private long m_lngCuttingTime;
        private string m_strMainProgramFileName;
        private string m_strMainProgramName;
        /// <summary>
        /// Text as read from the NC. The date is YY/MM/DD and the time is HH:MM:SS. Nothing here
        /// parses them.
        /// </summary>
        private string m_strStartDate;
        private string m_strStartTime;

        public CMachining()
        {
        }

        /// <summary>
        /// NumberOfWork
        ///
        /// returns the number of times the work was machined
        /// </summary>
        /// <returns>None</returns>
        /// <remarks>
        /// If this work has not been machined, the count is 0.
        /// </remarks>
        public int NumberOfWork
        {
            // Zero means the work has not been machined. Default construction also leaves it at 0.
            get
            {
                //' Number of work
                return m_intNumberOf;
            }
            set
            {
                m_intNumberOf = value;
            }
        }

        /// <summary>
        /// RunningTime
        ///
        /// Returns the amount of time spent running programs to machine the work (HHMMSS).
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public long RunningTime
        {
            // The value is packed HHMMSS, so adding two of these longs does not give a valid
            // duration.
            get
            {
                // ' Program running time (This time is in "HHMMSS" format).
                return m_lngRunningTime;
            }
            set
            {
                m_lngRunningTime = value;
            }
        }

        /// <summary>
        /// OperatingTime
        ///
        /// Returns the amount of time the machine spent operating to machine the work. (HHMMSS).
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public long OperatingTime
        {
            get
            {
                //' Processing time (This time is in "HHMMSS" format)
                return m_lngOperatingTime;
            }
            set
            {
                m_lngOperatingTime = value;
            }
        }

        /// <summary>
        /// CuttingTime
        ///
        /// Returns the amount of time the machine spent cutting the work (Added 5-5-03)
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public long CuttingTime
        {
            get
            {
                //' Cutting time (This time is in "HHMMSS" format)
                return m_lngCuttingTime;
            }
            set
            {
                m_lngCuttingTime = value;
            }
        }

        /// <summary>
        /// MainProgramFileName
        ///
        /// Returns the main program file name that machined the work.  (only program (or first on the main program list) that has M30'd, if it has finished machining.
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public string MainProgramFileName
        {
            get
            {
                return m_strMainProgramFileName;
            }
            set
            {
                m_strMainProgramFileName = value;
            }
        }

        /// <summary>
        /// MainProgramName
        ///
        /// Returns the main program name that machined the work.  (only program (or first on the main program list) that has M30'd, if it has finished machining.
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public string MainProgramName
        {
            get
            {
                return m_strMainProgramName;
            }
            set
            {
                m_strMainProgramName = value;
            }
        }

        /// <summary>
        /// StartDate
        ///
        /// Returns the date that machining started (first program starting).  This date is in YY/MM/DD format.
        /// Machining only counts for when there is a cycle start and doesnt count manual hours.
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public string StartDate
        {
            get
            {
                //' Machining start date
                return m_strStartDate;
            }
            set
            {
                m_strStartDate = value;
            }
        }

        /// <summary>
        /// StartTime
        ///
        /// Returns the time machining started (first program starting)  This time is in HH:MM:SS format.
        /// Machining only counts for when there is a cycle start and doesnt manual hours.
        /// </summary>
        /// <returns>None</returns>
        /// <remarks></remarks>
        public string StartTime
        {
            get
            {
                //' Machining start time
                return m_strStartTime;
            }
            set
            {
                m_strStartTime = value;
            }
        }
    }
}
