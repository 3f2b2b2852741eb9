/*
 * Throttles a delegate by time: the first Apply runs it at once, and later calls run it only after
 * more than the period has passed since the last run began. Reset clears this so the next call
 * runs again.
 */
using System;
namespace Predator.Policies {
	public class OnceEvery {
		public delegate void EmptyToEmptyDelegate();
		private DateTime	m_LastSuccess;
		private bool		m_HasSucceeded;
		private bool		m_InApplyFlag;
		private bool		m_ResetInApplyFlag;
		private TimeSpan	m_PeriodToDisallow;
		public bool isSet {
			get {
				return m_HasSucceeded;
			}
		}
		public OnceEvery() {
			m_PeriodToDisallow = TimeSpan.FromDays(1);
		}
		public OnceEvery(TimeSpan periodToBlock) {
			m_PeriodToDisallow = periodToBlock;
		}
		public void Apply(EmptyToEmptyDelegate toRun) {
		    if (!m_HasSucceeded) {
		        m_HasSucceeded	= true;
				// The time is stored before toRun, so a slow delegate's own duration counts toward
				// the period.
				m_LastSuccess	= DateTime.Now;
		        toRun();
		    } else if ((m_LastSuccess + m_PeriodToDisallow) < DateTime.Now) {
				m_LastSuccess = DateTime.Now;
		        m_InApplyFlag = true;
		            toRun();
		        m_InApplyFlag = false;
		        if (m_ResetInApplyFlag) { m_ResetInApplyFlag = false; }
		    }
		}
		public void Reset() {
			Reset(m_PeriodToDisallow);
		}
		public void Reset(TimeSpan periodToBlock) {
			m_HasSucceeded				= false;
			m_LastSuccess				= DateTime.MinValue;
			m_PeriodToDisallow			= periodToBlock;
			m_ResetInApplyFlag			= m_InApplyFlag;
		}
	}
}
