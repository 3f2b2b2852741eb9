/*
 * Runs a delegate at most MaxCount times, counting each completed run until PastCount turns true
 * and further Apply calls do nothing.
 */
namespace Predator.Policies {
	public class DoOnlyCount {
		public delegate void EmptyToEmptyDelegate();
		private int m_CurrentCount;
		private int m_MaxCount = 1;
		private bool m_InApplyFlag;
		private bool m_ResetInApplyFlag;
		public DoOnlyCount(int MaxCount = 1) {
			Reset(MaxCount);
		}
		public void Apply(EmptyToEmptyDelegate toRun) {
			if (PastCount) { return; }
			m_InApplyFlag = true;
				toRun();
			m_InApplyFlag = false;
			// When toRun calls Reset, the count is already zeroed, so skipping the increment keeps
			// that run from counting toward the new limit.
			if (m_ResetInApplyFlag) {
				m_ResetInApplyFlag	= false;
				return;
			}
			m_CurrentCount++;
		}
		public void Reset(int MaxCount = 1) {
			m_MaxCount			= MaxCount;
			m_CurrentCount		= 0;
			m_ResetInApplyFlag	= m_InApplyFlag;
		}
		public bool PastCount	{
			get {
				return m_CurrentCount >= m_MaxCount;
			}
		}
	}
}
